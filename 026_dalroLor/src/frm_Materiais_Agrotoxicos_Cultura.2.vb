' Gives the form two setup routines that each route any exception to Trata_Erros, passing the
' message and current method name. One looks up the signed-in user's permissions for this form by
' form name and user code, and marks the window title read-only when the include, delete and alter
' flags are all false. The other takes the toolbar icons from the main form's shared image list.
Imports ADODB

Partial Public Class frm_Materiais_Agrotoxicos_Cultura
    Inherits System.Windows.Forms.Form

    Private Function Get_Permissao_User_OLD() As Byte
        Try

            ' DoEvents lets the status text repaint before the query runs.
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Quotes in the form name are doubled so they stay inside the SQL literal.
                Dim sSql_Permissoes As String = "SELECT * " &
                                                "FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
                                                "WHERE (DS_NOMEFORM = '" & Name.Replace("'", "''") & "') AND (CD_CODUSUARIO = " & Variaveis.Codigo_Usuario & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, sSql_Permissoes)

                sSql_Permissoes = String.Empty
                ' Only when all three flags are False is the form treated as read-only.
                If .Fields("X_INCLUIR").Value = False _
                    And .Fields("X_EXCLUIR").Value = False _
                    And .Fields("X_ALTERAR").Value = False Then

                    ' Appends with &=, so each extra call adds the suffix again.
                    Text &= " - SOMENTE LEITURA"

                End If

            End With

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try

            bar_Menu.ImageList = frm_Principal.img_Menus

            ' Icons are picked by fixed index, so the shared list's order must match these
            ' buttons.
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
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

End Class
