' Checks the signed-in user's rights on this form and styles the toolbar from the main form's
' shared image list. The permission check queries a permissions view by form name and user code,
' then marks the title read-only when no write right is granted. Each routine sends errors to
' Trata_Erros with its own method name.
Imports dalroLor.Utilitários

Partial Public Class frm_Materiais_Conferencia_Estoque
    Inherits System.Windows.Forms.Form


#Region "FUNÇÕES PADRÕES"

    Private Function Get_Permissao_User_OLD() As Byte
        Try

            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            Dim SQl As String = ""

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' Quotes in the form name are doubled to fit the SQL literal.
                SQl = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS" &
                      " WHERE" &
                      " (DS_NOMEFORM = '" & Replace(Name, "'", "''") & "') AND " &
                      " (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbPermissoes, SQl)
                SQl = String.Empty
                ' The suffix is added only when all three flags are False, and each call appends
                ' it again.
                If (TbPermissoes.Fields("X_INCLUIR").Value = False) And
                       (TbPermissoes.Fields("X_EXCLUIR").Value = False) And
                       (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                    Me.Text += " - SOMENTE LEITURA"
                End If
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()

        Try
            bar_Menu.ImageList = frm_Principal.img_Menus

            ' An image index beyond the list throws, so the remaining buttons keep no image.
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)

            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Executar.Image = frm_Principal.img_Menus.Images.Item(20)
            btn_Limpar.Image = frm_Principal.img_Menus.Images.Item(23)
            btn_Localizar_Arquivo.Image = frm_Principal.img_Menus.Images.Item(130)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
