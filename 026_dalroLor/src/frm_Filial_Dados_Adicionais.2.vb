' Loads the current user's permission row for this form and marks the window title read-only when
' no edit rights exist, and fills the toolbar buttons with images from the main form's shared
' image list. Both methods send any exception to Trata_Erros with the method name appended.
Imports Mivorio.Empresarial.Utilitarios.Auxiliar
Imports Mivorio.Empresarial.Utilitarios.Auxiliar.Auxiliar

Partial Public Class frm_Filial_Dados_Adicionais
    Inherits System.Windows.Forms.Form

    Private Function Get_Permissao_User_OLD() As Byte
        Try
            ' DoEvents lets the status text repaint before the blocking query runs.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' ADO value 3 selects a client-side cursor.
                .CursorLocation = 3

                ' The form's own Name and the user code are formatted into the filter, so each
                ' form gets the row for its own screen.
                Dim Sql As String = String.Format("SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
                                                  "WHERE (DS_NOMEFORM = '{0}') " &
                                                  "AND (CD_CODUSUARIO = {1})", Name, CStr(Codigo_Usuario))

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, Sql)

                Sql = String.Empty

                ' The suffix is added only when insert, delete and alter are all False.
                If (TbPermissoes.Fields("X_INCLUIR").Value = False And
                    TbPermissoes.Fields("X_EXCLUIR").Value = False And
                    TbPermissoes.Fields("X_ALTERAR").Value = False) Then

                    ' Each call appends again, so calling twice doubles the suffix.
                    Text = Text & " - SOMENTE LEITURA"

                End If
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try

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
            ' Index 96 requires the shared list to hold at least 97 images; otherwise the Catch
            ' reports the failure.
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

End Class
