' Checks the current user's access to this form and assigns the toolbar icons. The permission
' check reads the user's permission row for this form and, when insert, delete and alter are all
' denied, marks the window title as read-only. The icon setup copies images from the main form's
' shared image list onto the navigation bar and buttons. Both methods send any exception to
' Trata_Erros together with the failing method's name.
Imports System.Reflection
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas.Design
Imports Mivorio.Empresarial.Entities.Models.dbo
Imports Mivorio.Empresarial.UI.Common.Permissoes

Partial Public Class frm_Contratos_Gestao_Valores_Fixos
    Inherits System.Windows.Forms.Form

    Private Function Get_Permissao_User_OLD() As Byte
        Try
            ' The status text is set and DoEvents is called so the main form repaints before the
            ' query blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' Single quotes in the form name are doubled so the name cannot end the SQL
                ' literal early; the user code is inserted as is.
                Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" + Me.Name.Replace("'", "''") + "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)
                Sql = String.Empty
                ' The title changes only when all three flags are False; if any one of them is
                ' True, the title stays as it was.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And
                    TbPermissoes.Fields("X_ALTERAR").Value = False Then 'Se as permissões forem todas negadas
                    Me.Text = Me.Text + " - SOMENTE LEITURA"
                End If
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try
            Nav_Bar.ImageList = frm_Principal.img_Menus 'nova barra
            ' The buttons take list indexes 0 through 10 in order, and the history button takes
            ' 96, so the list needs at least 97 images. A missing index throws, and every
            ' assignment after it is skipped.
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
