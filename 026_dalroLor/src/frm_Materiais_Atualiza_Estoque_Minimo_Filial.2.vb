' Checks the current user's permissions for this form, sets toolbar icons from the main form's
' shared image list, and builds a per-user minimum/maximum stock report. Get_Permissao_User_OLD
' reads one permission row into TbPermissoes and marks the caption read-only when no write rights
' are granted. Relatorio saves each grid row's selection flag to a temporary table keyed by
' material and user, then opens the report filtered by that same user code. Status text is
' followed by DoEvents so the label repaints before the work starts, and every method sends errors
' to Trata_Erros with its own name.
Imports ADODB
Partial Public Class frm_Materiais_Atualiza_Estoque_Minimo_Filial
    Inherits System.Windows.Forms.Form

    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' The row is matched on this form's Name and the user code, so renaming the form
                ' changes which permission row is found.
                Dim Ds_Sql As String = "SELECT * " &
                                        "FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
                                        "WHERE (DS_NOMEFORM = '" & Me.Name & "') " &
                                        "AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Ds_Sql)
                Ds_Sql = String.Empty

                ' A read-only suffix is added only when all three flags are False. For example,
                ' "Estoque" becomes "Estoque - SOMENTE LEITURA". If any one flag is True, the
                ' caption stays unchanged.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And
                   TbPermissoes.Fields("X_EXCLUIR").Value = False And
                    TbPermissoes.Fields("X_ALTERAR").Value = False Then

                    Me.Text = Me.Text + " - SOMENTE LEITURA"
                End If
            End With
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            ' The numbers are positions in frm_Principal.img_Menus, so reordering that list
            ' changes these icons.
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub Relatorio()
        Try
            st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            ' With an empty grid the user only gets a warning; nothing is written and no report
            ' opens.
            If dgv_Detalhamento.RowCount <= 0 Then
                MsgBox("NENHUM PRODUTO SELECIONADO!",
                        vbExclamation + vbOKOnly,
                        My.Application.Info.Title)
            Else
                ' EndEdit commits a checkbox cell that is still being edited, so its value is read
                ' in the loop below.
                Call dgv_Detalhamento.EndEdit()
                Call Ds_Pesquisa.Tables(0).GetChanges()

                Dim I As Long
                For I = 0 To dgv_Detalhamento.RowCount - 1
                    ' Rows with a null selection or a non-numeric material code are skipped, so
                    ' their table rows keep their previous X_GERAR.
                    If Not IsDBNull(dgv_Detalhamento.Rows(I).Cells("X_GERAR").Value) Then
                        If IsNumeric(dgv_Detalhamento.Rows(I).Cells("CD_MATERIAL").Value) Then
                            ' True is stored as 1 and anything else as 0. The CD_USUARIO filter
                            ' leaves other users' rows in the shared temporary table untouched.
                            Call ConexaoBd.CnBanco.Execute(" UPDATE dbo.TMP_MATERIAIS_ESTOQUE_MINIMO_FILIAL" &
                                                           " SET X_GERAR  = " & IIf(dgv_Detalhamento.Rows(I).Cells("X_GERAR").Value = True, 1, 0) &
                                                           " WHERE CD_MATERIAL = " & dgv_Detalhamento.Rows(I).Cells("CD_MATERIAL").Value &
                                                           " AND  CD_USUARIO = " & Variaveis.Codigo_Usuario)
                        End If
                    End If
                Next

                Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
                ' The record filter limits the report to this user's rows, the same rows updated
                ' above.
                Ds_Formula_Relatorio = "{SRE_TMP_ESTOQUE_MINIMO_MAXIMO_FILIAL_USUARIO.CD_USUARIO} = " & Codigo_Usuario

                Call Centra_Relatorio("rel_Materiais_Manutencao_Estoque_Minimo_Maximo_Usuario.lay",
                                      "ESTOQUE MÍNIMO/MÁXIMO POR FILIAL.",
                                      "Relatório de Estoque Mínimo/Máximo",
                                      New Opcoes_Relatorio(True, True),
                                      "",
                                      0)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

End Class
