' Checks whether the current user may change data on this form and loads the toolbar icons. The
' permission check queries a permissions view for this form and user, then adds a read-only suffix
' to the window title when the user has no include, delete or alter right. Icons come by position
' from the main form's shared image list.
Imports ADODB
Partial Public Class frm_Compras_Cotacao_Itens
    Inherits System.Windows.Forms.Form

    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the query runs.
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' Single quotes in the form name are doubled so it stays a valid SQL literal, e.g.
                ' O'X becomes O''X.
                Dim wsql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name.Replace("'", "''") & "') AND (CD_CODUSUARIO = " & Variaveis.Codigo_Usuario & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, wsql)
                wsql = String.Empty
                ' Only the current row is read, and the suffix is added only when all three flags
                ' are False.
                If _
                    ((TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) _
                     And (TbPermissoes.Fields("X_ALTERAR").Value = False)) Then
                    Text = Text & " - SOMENTE LEITURA"
                End If
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            ' Icons are picked by position, so reordering img_Menus changes every button's image.
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)

            ' The list must hold at least 97 images, or the exception goes to Trata_Erros.
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

            btn_Importar_Contacao.Image = frm_Principal.img_Menus.Images(78)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

End Class
