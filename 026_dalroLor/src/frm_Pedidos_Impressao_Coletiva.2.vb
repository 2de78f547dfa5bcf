' Belongs to the collective order-printing form. It sets the toolbar and navigation icons from the
' main form's shared image list. It also reads the current user's permission row for this form
' through an ADO recordset and marks the title read-only when no insert, delete or change right is
' granted. Exceptions in either routine are passed to Trata_Erros with the method name.
Imports ADODB
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.IntegracaoBigData.Modules
Imports Mivorio.Empresarial.Bibliotecas.Bibs

Partial Public Class frm_Pedidos_Impressao_Coletiva
    Inherits System.Windows.Forms.Form

    Private Sub Carrega_Imagens()

        Try

            ' Icons are chosen by fixed index, so reordering img_Menus changes each button's
            ' picture, and an index outside the list throws into the Catch.
            nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & Microsoft.VisualBasic.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the query runs.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The query is filtered by this form's Name and the logged-in user's code, and the
            ' fields below are read from the current row.
            Dim Txt_Select As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = " & "'" & Me.Name & "'" & ")" + " AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0L, TbPermissoes, Txt_Select)
            Txt_Select = String.Empty

            With TbPermissoes
                ' The suffix is added only when all three rights are False; for example, X_INCLUIR
                ' True alone leaves the title unchanged.
                If .Fields("X_INCLUIR").Value = False And .Fields("X_EXCLUIR").Value = False And .Fields("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text + " - " + "SOMENTE LEITURA"
                End If
            End With

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function

End Class
