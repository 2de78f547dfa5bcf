' Handles the payables and receivables menu actions, the e-mail button state, the toolbar images
' and the print-out of pending titles for this form. Payment authorization runs a parameterized
' ADODB UPDATE for each checked payable installment on CnBanco and then reloads the grid. The
' detail, history and agenda actions only set the shared frm_Nome or frm_Chamou value and then
' open another form through Centra_Detalhamento or Centra_Pesquisa_Sem_Maximizar, so that value
' must be assigned before the call. Every routine sends its exceptions, with the current method
' name, to Trata_Erros.
Imports ADODB

Partial Public Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts only when the selected tab's caption is exactly "Contas a Pagar"; on any other tab
    ''' nothing happens. Work proceeds only if X_Autorizou_Credito is true after the authorization
    ''' form returns and the user answers Yes, since the question defaults to No.
    ''' </summary>
    Private Sub mnu_Autorizar_Pagamento_Click(sender As System.Object,
                                              e As System.EventArgs) _
                                              Handles mnu_Autorizar_Pagamento.Click

        Try

            ' Set once any row is updated, so the payables grid is re-queried only when something
            ' changed.
            Dim X_Pesquisou As Boolean

            X_Pesquisou = False

            Select Case tab_Titulos.SelectedTab.Text

                Case "Contas a Pagar"

                    If dgv_Contas_APagar.RowCount <= 0 Then Exit Sub

                    ' Shared state read while the authorization form is open, so it is set
                    ' immediately before that form is shown.
                    frm_Chamou = Me.Name + "_CP"
                    Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                    If X_Autorizou_Credito Then
                        If MsgBox("Confirma Autorizar Pagamento dos Documentos Selecionados?",
                                  MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                                  My.Application.Info.Title) =
                            MsgBoxResult.No Then Exit Sub

                        ' Commits a pending cell edit so the checkbox the user clicked last is
                        ' read with its new value in the loop below.
                        dgv_Contas_APagar.EndEdit()

                        Ds_Contas_APagar.Tables(0).GetChanges()

                        For L As Integer = 0 To dgv_Contas_APagar.RowCount - 1

                            ' Rows whose X_BAIXAR_CP is null are skipped before the comparison
                            ' with 1. Only rows whose value equals 1 are authorized.
                            If Not IsDBNull(dgv_Contas_APagar.Rows(L).Cells("X_BAIXAR_CP").Value) Then
                                If dgv_Contas_APagar.Rows(L).Cells("X_BAIXAR_CP").Value = 1 Then

                                    ' Status text and DoEvents run on every updated row, keeping
                                    ' the window repainting during long batches.
                                    frm_Principal.st_Status.Text = "Aguarde... Autorizando Títulos."
                                    Application.DoEvents()

                                    ' A new command is built for each row. The two "?"
                                    ' placeholders are bound by position, so CD_LANCAMENTO must be
                                    ' appended before NR_PARCELA. For example, a row with
                                    ' lancamento 150 and parcela 2 marks only installment 2 of
                                    ' entry 150 as authorized.
                                    Dim Cmd_Autoriza As New ADODB.Command
                                    Cmd_Autoriza.ActiveConnection = CnBanco
                                    Cmd_Autoriza.CommandText = "UPDATE DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS" &
                                                               " SET X_AUTORIZADO = 1" &
                                                               " WHERE CD_LANCAMENTO = ? AND" &
                                                               " NR_PARCELA = ?"
                                    Cmd_Autoriza.Parameters.Append(Cmd_Autoriza.CreateParameter("CD_LANCAMENTO", DataTypeEnum.adBigInt,
                                                                   ParameterDirectionEnum.adParamInput, ,
                                                                   dgv_Contas_APagar.Rows(L).Cells("_CD_LANCAMENTO_CP").Value))
                                    Cmd_Autoriza.Parameters.Append(Cmd_Autoriza.CreateParameter("NR_PARCELA", DataTypeEnum.adBigInt,
                                                                   ParameterDirectionEnum.adParamInput, ,
                                                                   dgv_Contas_APagar.Rows(L).Cells("NR_PARCELA_CP").Value))
                                    ' Each UPDATE runs at once and on its own. If a later row
                                    ' throws, the rows already updated stay authorized, control
                                    ' jumps to Catch, and the grid reload is skipped.
                                    Call Cmd_Autoriza.Execute()

                                    X_Pesquisou = True

                                End If
                            End If

                        Next

                        If X_Pesquisou Then
                            ' Reloads the grid through Contas_APagar so the authorized state is
                            ' shown.
                            Call Contas_APagar()
                        End If
                    End If
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine +
                             "Natureza do Evento: " +
                             System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Always reads the receivables grid, whatever tab is selected.
    ''' </summary>
    Private Sub mnu_Historico_Situacoes_Click(sender As System.Object,
                                            e As System.EventArgs) _
                                            Handles mnu_Historico_Situacoes.Click

        Try

            If dgv_Contas_AReceber.RowCount <= 0 Then Exit Sub

            ' A value of 0 keeps the plain form name. Any other value, for example 1, gives
            ' Me.Name & "_Cheque" as frm_Nome for the history form opened next.
            If dgv_Contas_AReceber.CurrentRow.Cells("_X_CHEQUE").Value = 0 Then
                frm_Nome = Me.Name
            Else
                frm_Nome = Me.Name + "_Cheque"
            End If

            Call Centra_Detalhamento(frm_PesqFinanceiro_Titulos_AReceber_Parcelas_Historico, 2)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine +
                             "Natureza do Evento: " +
                             System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try


    End Sub

    Private Sub mnu_NovaAnotacaoNaAgenda_Click(sender As Object,
                                               e As System.EventArgs) _
                                               Handles mnu_NovaAnotacaoNaAgenda.Click

        Try

            Select Case tab_Titulos.SelectedTab.Text

                Case "Contas a Receber"
                    If dgv_Contas_AReceber.RowCount <= 0 Then Exit Sub

                    ' Receivables rows flagged as cheques (value 1) are refused with a warning.
                    ' Payables rows have no such check.
                    If dgv_Contas_AReceber.CurrentRow.Cells("_X_CHEQUE").Value = 1 Then
                        MsgBox("Não é Possível Gerar Observações sobre um Lançamento de Cheques Recebidos!",
                               MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    End If

                    ' The "_CR" or "_CP" suffix is the only difference between the two tab
                    ' branches. Both open the same agenda form with mode 8.
                    frm_Nome = Me.Name + "_CR"

                    Call Centra_Detalhamento(frm_Agenda_Compromissos_Itens, 8)

                Case "Contas a Pagar"

                    If dgv_Contas_APagar.RowCount <= 0 Then Exit Sub

                    frm_Nome = Me.Name + "_CP"

                    Call Centra_Detalhamento(frm_Agenda_Compromissos_Itens, 8)

            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine +
                             "Natureza do Evento: " +
                             System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Enables the e-mail button only while the receivables-titles option is checked.
    ''' </summary>
    Private Sub Habilita_Email()

        ' Placeholder sender passed to the search handler in Finally.
        Dim X_Nada As New Object

        Try

            If X_Titulos_AReceber.Checked Then
                btn_Email.Enabled = True
            Else
                btn_Email.Enabled = False
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine +
                             "Natureza do Evento: " +
                             System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            ' Being in Finally, the search reruns after every call, even when an error was
            ' reported.
            Call btn_Pesquisar_Click(X_Nada, New System.ComponentModel.CancelEventArgs())
        End Try

    End Sub

    ''' <summary>
    ''' Each image is taken by fixed index from frm_Principal.img_Menus, and the same index 39 is
    ''' shared by both cheque buttons. An index outside the list throws, and Catch then leaves every
    ''' button after the failing one without its image.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            nav_Bar.ImageList = frm_Principal.img_Menus

            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)
            btn_Baixar.Image = frm_Principal.img_Menus.Images(11)
            btn_Baixa_Coletiva.Image = frm_Principal.img_Menus.Images(38)
            btn_Gerar_Cheques.Image = frm_Principal.img_Menus.Images(39)
            btn_Gerar_Cheques_Unico.Image = frm_Principal.img_Menus.Images(39)
            btn_Abrir.Image = frm_Principal.img_Menus.Images(78)
            btn_GeraCP_Agrupado.Image = frm_Principal.img_Menus.Images(84)
            btn_GeraCR_Agrupado.Image = frm_Principal.img_Menus.Images(94)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_SituacaoTitulos.Image = frm_Principal.img_Menus.Images(86)
            btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Email.Image = frm_Principal.img_Menus.Images(153)
            btnConfigurarColunasGrid.Image = frm_Principal.img_Menus.Images(113)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine +
                             "Natureza do Evento: " +
                             System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Prints the pending titles of one side, payables when the argument is True and receivables
    ''' otherwise, and does nothing if that side's grid is empty.
    ''' </summary>
    Private Sub Espelho_Titulos(X_Contas_APagar As Boolean)

        Try

            If X_Contas_APagar = False Then
                If dgv_Contas_AReceber.RowCount <= 0 Then Exit Sub
            Else
                If dgv_Contas_APagar.RowCount <= 0 Then Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            frm_Chamou = Me.Name
            ' The print-settings form is shown before the formula and report are built.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The selection formula limits the temporary table to the current user and one side.
            ' For user 5 and payables it reads "{SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR.CD_USUARIO} =
            ' 5 AND {SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR.X_CONTAS_CP} = TRUE".
            Ds_Formula_Relatorio = "{SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR.CD_USUARIO} = " & Codigo_Usuario &
                                    IIf(X_Contas_APagar, " AND {SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR.X_CONTAS_CP} = TRUE",
                                                       " AND {SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR.X_CONTAS_CP} = FALSE")

            ' Only receivables are narrowed by origin. With X_Ambos checked no NR_ORIGEM term is
            ' added; otherwise origin 0 is used for the receivables-titles option and 1 for the
            ' other option.
            If X_Contas_APagar = False Then
                If Not X_Ambos.Checked Then
                    If X_Titulos_AReceber.Checked Then
                        Ds_Formula_Relatorio += " AND {SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR.NR_ORIGEM} = 0"
                    Else
                        Ds_Formula_Relatorio += " AND {SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR.NR_ORIGEM} = 1"
                    End If
                End If
            End If

            ' The report file is the same for both sides; only the title text depends on the flag.
            Call Centra_Relatorio("rel_Financeiro_Titulos_ABaixar.lay", "TITULOS A BAIXAR.",
                                  IIf(X_Contas_APagar, "Títulos a Baixar do Contas a Pagar",
                                                    "Títulos a Baixar do Contas a Receber"), Nothing, "", 0)

            ' Reached only on success; after an error the status bar keeps the "Aguarde..." text.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine +
                             "Natureza do Evento: " +
                             System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
