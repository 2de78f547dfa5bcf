' Part of the client history form: loads navigation-bar and button icons from the main form's
' shared image list, and checks the current user's permissions for this form, marking the caption
' read-only when no change rights exist. Both routines pass exceptions to Trata_Erros with the
' method name.
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Atualiza_Base_Via_XML
Imports ADODB

Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.IntegracaoTalroLix


Partial Public Class frm_Historico_Clientes
    Inherits System.Windows.Forms.Form


    Private Sub Carrega_Imagens()
        Try
            ' Icons are picked by fixed position in frm_Principal.img_Menus, so reordering that
            ' list changes which image each button gets.
            nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub


    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the query runs.
            Application.DoEvents()

            Dim Sql As String

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Rows are matched by this form's Name and the logged-in user's code, so renaming the
            ' form changes which permissions apply.
            Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & CStr(Variaveis.Codigo_Usuario) & ")"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0,
                                TbPermissoes, Sql)
            Sql = "" ' Limpar a variável após utilização

            ' Only the current row is read; the suffix is added just when all three change rights
            ' are False.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And
                (TbPermissoes.Fields("X_EXCLUIR").Value = False) And
                (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

End Class
