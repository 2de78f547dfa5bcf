' Reads the current user's permission row for this form from the database, and marks the window
' title read-only when the insert, delete and alter flags are all unset. Also assigns the toolbar
' button images from the main form's shared image list. Both routines send any exception to
' Trata_Erros with the method name and this form's Name, and do not rethrow it. The permission
' check needs ConexaoBd.CnBanco and Codigo_Usuario to be set before it runs.
Imports ADODB

Partial Public Class frm_Financeiro_Titulos_APagar
    Inherits System.Windows.Forms.Form

    Private Function Get_Permissao_User_OLD() As Byte

        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status-bar message repaint before the blocking database query
            ' starts.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' The connection and cursor location have to be set on the recordset before
                ' Abrir_RecordSet opens it.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Cmdsql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
                                   "WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, Cmdsql)

            Cmdsql = String.Empty

            ' The suffix is added only when all three flags are False, so granting any one of them
            ' leaves the title unchanged.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception 'Tratamento de excessões
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            ' Each index is a fixed position in frm_Principal.img_Menus; an index past the end of
            ' the list throws, and the buttons after it keep no image.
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
            btn_Copiar.Image = frm_Principal.img_Menus.Images(31)
            btn_Importar_Doc.Image = frm_Principal.img_Menus.Images(60)
            btn_Custos.Image = frm_Principal.img_Menus.Images(69)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception 'Tratamento de excessões
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

End Class
