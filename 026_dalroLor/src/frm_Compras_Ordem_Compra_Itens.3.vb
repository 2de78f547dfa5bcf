' Part of a form class that checks the current user's access rights to this form and assigns
' toolbar icons from the main form's shared image list. The permission check reads the user's row
' for this form from a permissions view, and only when adding, deleting and altering are all
' denied does it mark the window title as read-only. Exceptions in either routine go to
' Trata_Erros with the routine's name instead of being rethrown.
Partial Public Class frm_Compras_Ordem_Compra_Itens
    Inherits System.Windows.Forms.Form

    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            Dim Comando_Sql As String = ""

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' The value 3 is ADO's client-side cursor location.
                .CursorLocation = 3

                ' Apostrophes in the form name are doubled so it stays inside the SQL literal.
                Comando_Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name.Replace("'", "''") & "') AND (CD_CODUSUARIO = " & CStr(Codigo_Usuario) & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Comando_Sql)

                Comando_Sql = String.Empty
            End With

            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' The suffix is appended on every call, so a second call would add it twice.
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = My.Forms.frm_Principal.img_Menus

            ' A missing image index throws, and the catch below leaves the remaining buttons
            ' without icons.
            btn_Novo.Image = My.Forms.frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = My.Forms.frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = My.Forms.frm_Principal.img_Menus.Images.Item(2)
            btn_Imprimir.Image = My.Forms.frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = My.Forms.frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = My.Forms.frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = My.Forms.frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = My.Forms.frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = My.Forms.frm_Principal.img_Menus.Images.Item(9)
            btn_Historico_Alteracoes.Image = My.Forms.frm_Principal.img_Menus.Images.Item(96)
            btn_Pre_Calculo.Image = My.Forms.frm_Principal.img_Menus.Images.Item(98)
            btn_Custos.Image = My.Forms.frm_Principal.img_Menus.Images.Item(69)
            btn_ImportarItens.Image = My.Forms.frm_Principal.img_Menus.Images.Item(60)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
