' Two form helpers: one reads the current user's permissions for this form and marks the title
' read-only when inserting, deleting and altering are all denied, and the other copies toolbar
' images from the main form's image list.
Imports System
Imports System.Drawing.Printing
Imports ADODB
Imports System.Data.SqlClient

Partial Public Class frm_Financeiro_Renegociacao
    Inherits System.Windows.Forms.Form

    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status message paint before the query blocks the UI thread.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                ' ADO fixes cursor location when a recordset opens, so it is set first.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim strSql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, 0, TbPermissoes, strSql)

            strSql = String.Empty

            ' The title changes only when all three flags are False; any one allowed action leaves
            ' it untouched.
            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            ' Errors are reported with the method name rather than rethrown.
            Trata_Erros((ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name()), Me.Name, Nothing)
        End Try

    End Function

    Private Sub Carrega_Imagens()
        Try

            bar_Menu.ImageList = frm_Principal.img_Menus

            ' An index beyond the image list's count throws and is reported by the catch below.
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)
            btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            btn_Abrir.Image = frm_Principal.img_Menus.Images(78)

        Catch ex As Exception
            Trata_Erros((ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name()), Me.Name, Nothing)
        End Try
    End Sub

End Class
