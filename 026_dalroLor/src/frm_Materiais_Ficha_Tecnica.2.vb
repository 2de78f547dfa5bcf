' Sets up the form's menu bar icons and marks the caption as read-only for users without edit
' rights. Permission flags come from a view queried by form name and user code through the ADO
' recordset TbPermissoes on the shared connection CnBanco. Any exception in either routine is
' passed to Trata_Erros with the current method's name.
Imports ADODB

Partial Public Class frm_Materiais_Ficha_Tecnica
    Inherits System.Windows.Forms.Form

#Region "Funções"

    Private Function Get_Permissao_User_OLD() As Byte

        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim LCmd As String = "SELECT * " &
                                     "FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
                                     "WHERE (DS_NOMEFORM = '" & Name & "') " &
                                     "AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbPermissoes, LCmd)
                LCmd = String.Empty

                ' Only the current row is read. When the insert, delete and alter flags are all
                ' False, the caption gets the suffix, and each further call appends it again.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And
                   TbPermissoes.Fields("X_EXCLUIR").Value = False And
                   TbPermissoes.Fields("X_ALTERAR").Value = False Then

                    Text = Text & " - " & "SOMENTE LEITURA"
                End If
            End With

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Function

    Private Sub Carrega_Imagens()

        Try
            ' Icons are picked by fixed position in frm_Principal's shared list, so reordering
            ' that list changes every button. An out-of-range index stops the assignments at that
            ' point, and later buttons get no image.
            bar_Menu.ImageList = frm_Principal.img_Menus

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
            btn_Excluir_Todos.Image = frm_Principal.img_Menus.Images(135)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

#End Region

End Class
