' Handles the pick step of a chart-of-accounts search grid. It takes the row under the cursor in
' dgv_Pesquisa, checks it, and copies its account into whichever screen the shared key
' Variaveis.frm_Chamou names. The checks run in a fixed order: empty grid, inactive account, then
' synthetic account. Each check can stop the method before anything is written, and the key
' decides which callers each check applies to. The pick is then dispatched by one Select Case on
' that same key. Most branches write CD_CONTA and DS_CONTA into a text box and label pair on
' another form, call Provider_Erro on the text box, and queue a Tab keystroke. Every completed
' branch reaches the Fim label and closes this form, while a rejected row or an exception leaves
' it open.
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_PesqContabil_Plano_Contas
    Inherits Form

    ''' <summary>
    ''' Takes no parameters and returns nothing. Its only input is dgv_Pesquisa.CurrentRow together
    ''' with the shared Variaveis.frm_Chamou key, which this method only reads. Its only output is
    ''' what it writes into other forms' controls or into Variaveis fields.
    ''' </summary>
    Private Sub Selecionar()
        ' The Try covers the checks, the message boxes and every Select Case branch. An exception
        ' from a missing grid column name, a null cell or a failed implicit conversion therefore
        ' skips Me.Close and goes to Trata_Erros, and this search form stays open.
        Try
            ' With zero rows there is no row to read, so the method leaves at once. The status
            ' text is not changed and the form is not closed.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
            ' This status text is set before any check and is never restored. On success the form
            ' closes right after; on a rejected row the text stays as set while the user picks
            ' again.
            st_Pesquisa.Text = "Aguarde... Selecionando Dados."
            ' DoEvents processes pending window messages so the status strip can repaint with the
            ' new text before the synchronous work below. It also lets any other queued input run
            ' at this point.
            Application.DoEvents()
            ' The active-account rule applies to every key except exactly frm_Plano_Contas and any
            ' key whose first seven characters are frm_Rel. For example, frm_Rel_Contabil gives
            ' Mid(...,1,7) = frm_Rel, so a deactivated account can still be chosen by the report
            ' callers. A key such as frm_Fornecedor_Juros must pass this check. VB And evaluates
            ' both comparisons, which are cheap string tests.
            If Variaveis.frm_Chamou <> "frm_Plano_Contas" And Mid(Variaveis.frm_Chamou, 1, 7) <> "frm_Rel" Then
                ' DS_ATIVO_EXTENSO is uppercased before the comparison, so Sim, sim and SIM all
                ' count as active and any other text rejects the row. If the cell Value were
                ' Nothing, the ToString call would throw and control would go to the Catch.
                If dgv_Pesquisa.CurrentRow.Cells("DS_ATIVO_EXTENSO").Value.ToString.ToUpper <> "SIM" Then
                    ' This only warns the user. The grid and its selection are left as they are,
                    ' so the user can pick a different row in the same search.
                    MsgBox("Conta Selecionada está Desativada!" & vbNewLine &
                           "Para Reativá-lo Verifique as Configurações do Plano de Contas." & vbNewLine &
                           "[Menu / Contabilidade / Plano de Contas].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    ' Leaving here skips both the synthetic check and the dispatch. Nothing is
                    ' written to the caller, and Fim with its Me.Close is not reached.
                    Exit Sub
                End If
            End If
            ' The synthetic-account rule exempts the same exact key frm_Plano_Contas. Its report
            ' exemption below, however, tests an eight-character prefix rather than the seven
            ' characters used by the active-account rule.
            If Not Variaveis.frm_Chamou = "frm_Plano_Contas" Then
                ' Mid(...,1,8) takes the first eight characters of the key. frm_Rel_Financeiro,
                ' frm_Rel_Contabil, frm_Rel_Contabil_Credito and frm_Rel_Contabil_Debito all begin
                ' with frm_Rel_, so every report branch below may receive a synthetic account.
                If Mid(Variaveis.frm_Chamou, 1, 8) <> "frm_Rel_" Then
                    ' A cell value of S blocks the row; any other value lets it through. The cell
                    ' Value is an Object, so this comparison with a string is resolved at run time
                    ' rather than at compile time.
                    If dgv_Pesquisa.CurrentRow.Cells("X_TIPO_CONTA").Value = "S" Then
                        ' Like the inactive warning, this only informs the user and leaves the
                        ' search open, so a row whose X_TIPO_CONTA is not S can still be chosen.
                        MsgBox("Não é Possível Selecionar Conta do Tipo Sintética!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        ' Exits before the Select Case. The caller's fields keep their previous
                        ' contents, and the form is not closed.
                        Exit Sub
                    End If
                End If
            End If
            ' Dispatches on the whole key string. Each Case Is = is an exact equality test, and
            ' every key string appears only once, so the order of the branches does not change
            ' which one runs. A key matching no branch reaches Case Else instead of failing. The
            ' key picks the destination form, the field pair, and whether X_Pesquisa_Nome_Digitado
            ' can suppress the Tab.
            Select Case Variaveis.frm_Chamou
                Case Is = "frm_Plano_Contas"
                    ' For the frm_Plano_Contas key, only the code is handed back, through
                    ' Variaveis.Codigo_Pesquisado. No control is written and no Tab is sent. Both
                    ' checks above were skipped for this key, so inactive and synthetic accounts
                    ' are returned as well.
                    Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                ' The two configuration keys are the only ones that copy DS_CLASSIFICACAO instead
                ' of CD_CONTA. They write a single text box, with no label, no Provider_Erro call
                ' and no Tab keystroke.
                Case Is = "frm_Plano_Contas_Configuracao_Conta_Cliente"
                    frm_Plano_Contas_Configuracao.txt_Classificacao_Cliente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CLASSIFICACAO").Value
                ' Same single-field write as the branch above, but into
                ' txt_Classificacao_Fornecedor.
                Case Is = "frm_Plano_Contas_Configuracao_Conta_Fornecedor"
                    frm_Plano_Contas_Configuracao.txt_Classificacao_Fornecedor.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CLASSIFICACAO").Value
                ' The key frm_Empresa_Tarifa_TEF writes the txt_Conta_CTB/lbl_Conta_CTB pair of
                ' frm_Financeiro_Baixa_Titulos_Baixa_Multipla, the same pair as the next branch.
                ' It has no X_Pesquisa_Nome_Digitado test, so the Tab is always sent.
                Case Is = "frm_Empresa_Tarifa_TEF"
                    ' This is the common pattern: CD_CONTA goes into the text box and DS_CONTA
                    ' into the label beside it. Both cell values are Objects converted implicitly
                    ' to String, and a conversion failure ends in the Catch.
                    frm_Financeiro_Baixa_Titulos_Baixa_Multipla.txt_Conta_CTB.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Financeiro_Baixa_Titulos_Baixa_Multipla.lbl_Conta_CTB.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    ' Provider_Erro is given frm_Principal.ErrorProvider, the text box just
                    ' filled, an empty message and MiddleLeft alignment. Every branch that calls
                    ' it does so right after the text and label are set.
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Baixa_Titulos_Baixa_Multipla.txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)
                    ' SendKeys.Send queues the Tab keystroke and returns without waiting for it to
                    ' be processed. The keystroke therefore goes to whichever window is active
                    ' when the input is handled, which is after this method has finished.
                    SendKeys.Send("{TAB}")
                ' On frm_Financeiro_Baixa_Titulos_Baixa_Multipla's own key, a True
                ' X_Pesquisa_Nome_Digitado sends control straight to Fim. Only the Tab is skipped;
                ' the fields are already written and the form still closes.
                Case Is = "frm_Financeiro_Baixa_Titulos_Baixa_Multipla"
                    frm_Financeiro_Baixa_Titulos_Baixa_Multipla.txt_Conta_CTB.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Financeiro_Baixa_Titulos_Baixa_Multipla.lbl_Conta_CTB.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Baixa_Titulos_Baixa_Multipla.txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)
                    ' GoTo Fim leaves the Select Case directly. Because Fim is inside the Try,
                    ' Me.Close still runs under the same error handling.
                    If X_Pesquisa_Nome_Digitado = True Then GoTo Fim
                    SendKeys.Send("{TAB}")
                ' frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento receives the account in its
                ' txt_Conta_CTB/lbl_Conta_CTB pair, with the same optional Tab suppression.
                Case Is = "frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento"
                    frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento.txt_Conta_CTB.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento.lbl_Conta_CTB.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento.txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)
                    ' Same early jump as in the Baixa_Multipla branch: when
                    ' X_Pesquisa_Nome_Digitado is True the Tab is not queued.
                    If X_Pesquisa_Nome_Digitado = True Then GoTo Fim
                    SendKeys.Send("{TAB}")
                ' frm_EmpresaPesq_Tarifa_TEF is a different key from frm_Empresa_Tarifa_TEF above.
                ' This one writes frm_Empresa's
                ' txt_Conta_Contabil_Tarifa_TEF/lbl_Conta_Contabil_Tarifa_TEF pair and always
                ' sends Tab.
                Case Is = "frm_EmpresaPesq_Tarifa_TEF"
                    frm_Empresa.txt_Conta_Contabil_Tarifa_TEF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Empresa.lbl_Conta_Contabil_Tarifa_TEF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Empresa.txt_Conta_Contabil_Tarifa_TEF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' The frm_Plano_Contas_AFI_OT key is not exactly frm_Plano_Contas, so both checks
                ' applied to it. It fills txt_Conta_Contabil/lbl_Conta_Contabil and always sends
                ' Tab.
                Case Is = "frm_Plano_Contas_AFI_OT"
                    frm_Plano_Contas_AFI_OT.txt_Conta_Contabil.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Plano_Contas_AFI_OT.lbl_Conta_Contabil.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Plano_Contas_AFI_OT.txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' Three keys feed separate pairs on frm_Financeiro_Configuracoes: _Adiantamento,
                ' _Adiantamento_Fornecedor and _CTB_Exterior. The suffix after the form name, not
                ' the form itself, selects the destination field.
                Case Is = "frm_Financeiro_Configuracoes_Adiantamento"
                    frm_Financeiro_Configuracoes.txt_Conta_CTB_Adiantamento.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Financeiro_Configuracoes.lbl_Conta_CTB_Adiantamento.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Configuracoes.txt_Conta_CTB_Adiantamento, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' Suffix _Adiantamento_Fornecedor selects the
                ' txt_Conta_CTB_Adiantamento_Fornecedor pair. This is a separate exact key, not a
                ' prefix match of the branch above.
                Case Is = "frm_Financeiro_Configuracoes_Adiantamento_Fornecedor"
                    frm_Financeiro_Configuracoes.txt_Conta_CTB_Adiantamento_Fornecedor.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Financeiro_Configuracoes.lbl_Conta_CTB_Adiantamento_Fornecedor.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Configuracoes.txt_Conta_CTB_Adiantamento_Fornecedor, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' Suffix _CTB_Exterior selects the txt_Conta_CTB_Exterior pair and always sends
                ' Tab.
                Case Is = "frm_Financeiro_Configuracoes_CTB_Exterior"
                    frm_Financeiro_Configuracoes.txt_Conta_CTB_Exterior.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Financeiro_Configuracoes.lbl_Conta_CTB_Exterior.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Configuracoes.txt_Conta_CTB_Exterior, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' This key is identical to its form name,
                ' frm_Empresa_Configuracao_Imposto_Retido_CP, and fills that form's txt_Conta_CTB
                ' pair.
                Case Is = "frm_Empresa_Configuracao_Imposto_Retido_CP"
                    frm_Empresa_Configuracao_Imposto_Retido_CP.txt_Conta_CTB.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Empresa_Configuracao_Imposto_Retido_CP.lbl_Conta_CTB.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Empresa_Configuracao_Imposto_Retido_CP.txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' The credit and debit keys for frm_Tabela_Contabil share one form and differ only
                ' in their suffix, which picks txt_Conta_Credito or txt_Conta_Debito.
                Case Is = "frm_Tabela_Contabil_Credito"
                    frm_Tabela_Contabil.txt_Conta_Credito.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Tabela_Contabil.lbl_Conta_Credito.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Tabela_Contabil.txt_Conta_Credito, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' Debit side of frm_Tabela_Contabil: txt_Conta_Debito/lbl_Conta_Debito, with Tab
                ' always sent.
                Case Is = "frm_Tabela_Contabil_Debito"
                    frm_Tabela_Contabil.txt_Conta_Debito.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Tabela_Contabil.lbl_Conta_Debito.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Tabela_Contabil.txt_Conta_Debito, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' Five frm_Fornecedor keys follow. _Despesas writes
                ' txt_ContaCtb_Depesas/lbl_ContaCtb_Depesas, spelled as in the control names.
                ' _Juros, _Multa, _Desconto and _Variacao use the
                ' txtContaContabil.../lblContaContabil... controls. None of them can skip the Tab.
                Case Is = "frm_Fornecedor_Despesas"
                    frm_Fornecedor.txt_ContaCtb_Depesas.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Fornecedor.lbl_ContaCtb_Depesas.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Fornecedor.txt_ContaCtb_Depesas, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' _Juros: txtContaContabilJuros and lblContaContabilJuros, whose names use no
                ' underscore after the txt and lbl prefixes.
                Case Is = "frm_Fornecedor_Juros"
                    frm_Fornecedor.txtContaContabilJuros.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Fornecedor.lblContaContabilJuros.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Fornecedor.txtContaContabilJuros, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' _Multa: txtContaContabilMulta/lblContaContabilMulta.
                Case Is = "frm_Fornecedor_Multa"
                    frm_Fornecedor.txtContaContabilMulta.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Fornecedor.lblContaContabilMulta.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Fornecedor.txtContaContabilMulta, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' _Desconto: txtContaContabilDesconto/lblContaContabilDesconto.
                Case Is = "frm_Fornecedor_Desconto"
                    frm_Fornecedor.txtContaContabilDesconto.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Fornecedor.lblContaContabilDesconto.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Fornecedor.txtContaContabilDesconto, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' _Variacao: txtContaContabilVariacao/lblContaContabilVariacao.
                Case Is = "frm_Fornecedor_Variacao"
                    frm_Fornecedor.txtContaContabilVariacao.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Fornecedor.lblContaContabilVariacao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Fornecedor.txtContaContabilVariacao, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' The two frm_Empresa keys, _Adto_Cliente and _Adto_Fornecedor, write the matching
                ' txt_Conta_CTB_Adto_... pairs and always send Tab.
                Case Is = "frm_Empresa_Adto_Cliente"
                    frm_Empresa.txt_Conta_CTB_Adto_Cliente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Empresa.lbl_Conta_CTB_Adto_Cliente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Empresa.txt_Conta_CTB_Adto_Cliente, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case Is = "frm_Empresa_Adto_Fornecedor"
                    frm_Empresa.txt_Conta_CTB_Adto_Fornecedor.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Empresa.lbl_Conta_CTB_Adto_Fornecedor.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Empresa.txt_Conta_CTB_Adto_Fornecedor, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

#Region "TÍTULOS A PAGAR"

                ' Both the credit and the debit branch of frm_Financeiro_Titulos_APagar let a True
                ' X_Pesquisa_Nome_Digitado skip the Tab.
                Case Is = "frm_Financeiro_Titulos_APagar_Credito"
                    frm_Financeiro_Titulos_APagar.txt_Conta_Credito.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Financeiro_Titulos_APagar.lbl_Conta_Credito.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Titulos_APagar.txt_Conta_Credito, "", ErrorIconAlignment.MiddleLeft)
                    ' When the jump is taken, Provider_Erro has already run, so the field state is
                    ' the same as on the path that sends Tab.
                    If X_Pesquisa_Nome_Digitado = True Then GoTo Fim
                    SendKeys.Send("{TAB}")
                ' Debit side of frm_Financeiro_Titulos_APagar, with the same optional suppression.
                Case Is = "frm_Financeiro_Titulos_APagar_Debito"
                    frm_Financeiro_Titulos_APagar.txt_Conta_Debito.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Financeiro_Titulos_APagar.lbl_Conta_Debito.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Titulos_APagar.txt_Conta_Debito, "", ErrorIconAlignment.MiddleLeft)
                    If X_Pesquisa_Nome_Digitado = True Then GoTo Fim
                    SendKeys.Send("{TAB}")

#End Region

                ' Only the debit key of frm_Consulta_Lancamentos_Contabeis appears here, and it
                ' tests X_Pesquisa_Nome_Digitado. Its credit key sits further down and always
                ' sends Tab.
                Case Is = "frm_Consulta_Lancamentos_Contabeis_Debito"
                    frm_Consulta_Lancamentos_Contabeis.txt_Conta_Debito.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Consulta_Lancamentos_Contabeis.lbl_Conta_Debito.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Consulta_Lancamentos_Contabeis.txt_Conta_Debito, "", ErrorIconAlignment.MiddleLeft)
                    If X_Pesquisa_Nome_Digitado = True Then GoTo Fim
                    SendKeys.Send("{TAB}")

#Region "FOLHA DE PAGAMENTO"

                ' The frm_Filial_Configuracoes_Importar_Folha_Pagamento credit and debit keys
                ' always send Tab. The frm_Importar_Folha_Pagamento keys further down can skip it.
                Case Is = "frm_Filial_Configuracoes_Importar_Folha_Pagamento_Credito"
                    frm_Filial_Configuracoes_Importar_Folha_Pagamento.txt_Conta_Credito.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Filial_Configuracoes_Importar_Folha_Pagamento.lbl_Conta_Credito.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Filial_Configuracoes_Importar_Folha_Pagamento.txt_Conta_Credito, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' Debit side of the same configuration form: txt_Conta_Debito/lbl_Conta_Debito.
                Case Is = "frm_Filial_Configuracoes_Importar_Folha_Pagamento_Debito"
                    frm_Filial_Configuracoes_Importar_Folha_Pagamento.txt_Conta_Debito.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Filial_Configuracoes_Importar_Folha_Pagamento.lbl_Conta_Debito.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Filial_Configuracoes_Importar_Folha_Pagamento.txt_Conta_Debito, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

#End Region

#Region "TÍTULOS A RECEBER"

                ' frm_Financeiro_Titulos_AReceber mirrors the APagar pair, with credit and debit
                ' fields that each allow Tab suppression.
                Case Is = "frm_Financeiro_Titulos_AReceber_Credito"
                    frm_Financeiro_Titulos_AReceber.txt_Conta_Credito.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Financeiro_Titulos_AReceber.lbl_Conta_Credito.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Titulos_AReceber.txt_Conta_Credito, "", ErrorIconAlignment.MiddleLeft)
                    If X_Pesquisa_Nome_Digitado = True Then GoTo Fim
                    SendKeys.Send("{TAB}")
                ' Debit side of frm_Financeiro_Titulos_AReceber, with the same early jump to Fim.
                Case Is = "frm_Financeiro_Titulos_AReceber_Debito"
                    frm_Financeiro_Titulos_AReceber.txt_Conta_Debito.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Financeiro_Titulos_AReceber.lbl_Conta_Debito.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Titulos_AReceber.txt_Conta_Debito, "", ErrorIconAlignment.MiddleLeft)
                    If X_Pesquisa_Nome_Digitado = True Then GoTo Fim
                    SendKeys.Send("{TAB}")

#End Region

                ' frm_Financeiro_Conta_Corrente takes a single txt_Conta_CTB/lbl_Conta_CTB pair,
                ' and the Tab is always sent.
                Case Is = "frm_Financeiro_Conta_Corrente"
                    frm_Financeiro_Conta_Corrente.txt_Conta_CTB.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Financeiro_Conta_Corrente.lbl_Conta_CTB.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Conta_Corrente.txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' The key equal to the form name frm_Financeiro_Configuracoes fills its base
                ' txt_Conta_CTB pair. The _CP key right after fills txt_Conta_CTB_CP on the same
                ' form.
                Case Is = "frm_Financeiro_Configuracoes"
                    frm_Financeiro_Configuracoes.txt_Conta_CTB.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Financeiro_Configuracoes.lbl_Conta_CTB.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Configuracoes.txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' _CP suffix: txt_Conta_CTB_CP/lbl_Conta_CTB_CP, with an unconditional Tab.
                Case Is = "frm_Financeiro_Configuracoes_CP"
                    frm_Financeiro_Configuracoes.txt_Conta_CTB_CP.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Financeiro_Configuracoes.lbl_Conta_CTB_CP.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Configuracoes.txt_Conta_CTB_CP, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' The keys frm_NotaFiscal_Entrada_Itens, frm_Importar_NFe_NotaFiscal_Entrada and
                ' frm_Importar_CTe each equal their form's name. Each fills one
                ' txt_Conta_Contabil/lbl_Conta_Contabil pair and sends Tab unconditionally.
                Case Is = "frm_NotaFiscal_Entrada_Itens"
                    frm_NotaFiscal_Entrada_Itens.txt_Conta_Contabil.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_NotaFiscal_Entrada_Itens.lbl_Conta_Contabil.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_NotaFiscal_Entrada_Itens.txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' Same single-pair write on frm_Importar_NFe_NotaFiscal_Entrada.
                Case Is = "frm_Importar_NFe_NotaFiscal_Entrada"
                    frm_Importar_NFe_NotaFiscal_Entrada.txt_Conta_Contabil.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Importar_NFe_NotaFiscal_Entrada.lbl_Conta_Contabil.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFe_NotaFiscal_Entrada.txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' Same single-pair write on frm_Importar_CTe.
                Case Is = "frm_Importar_CTe"
                    frm_Importar_CTe.txt_Conta_Contabil.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Importar_CTe.lbl_Conta_Contabil.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_CTe.txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' frm_Financeiro_Pagamento_Maior uses the same single-pair write, with no
                ' suppression test.
                Case Is = "frm_Financeiro_Pagamento_Maior"
                    frm_Financeiro_Pagamento_Maior.txt_Conta_Contabil.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Financeiro_Pagamento_Maior.lbl_Conta_Contabil.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Pagamento_Maior.txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' frm_Financeiro_Lancamentos_Diarios has separate _Entrada and _Saida keys. Each
                ' writes its own txt_Conta_Contabil_... pair, and each can skip the Tab.
                Case Is = "frm_Financeiro_Lancamentos_Diarios_Entrada"
                    frm_Financeiro_Lancamentos_Diarios.txt_Conta_Contabil_Entrada.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Financeiro_Lancamentos_Diarios.lbl_Conta_Contabil_Entrada.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Lancamentos_Diarios.txt_Conta_Contabil_Entrada, "", ErrorIconAlignment.MiddleLeft)
                    If X_Pesquisa_Nome_Digitado = True Then GoTo Fim
                    SendKeys.Send("{TAB}")
                ' _Saida fills txt_Conta_Contabil_Saida/lbl_Conta_Contabil_Saida.
                Case Is = "frm_Financeiro_Lancamentos_Diarios_Saida"
                    frm_Financeiro_Lancamentos_Diarios.txt_Conta_Contabil_Saida.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Financeiro_Lancamentos_Diarios.lbl_Conta_Contabil_Saida.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Lancamentos_Diarios.txt_Conta_Contabil_Saida, "", ErrorIconAlignment.MiddleLeft)
                    If X_Pesquisa_Nome_Digitado = True Then GoTo Fim
                    SendKeys.Send("{TAB}")
                ' The frm_Filial keys start here. Each suffix picks one txt_Conta_CTB_... pair on
                ' frm_Filial: JurosRec, MultaRec, DescontosRec, VariacaoRec, the Pag equivalents
                ' and the AVista entries. None of them tests X_Pesquisa_Nome_Digitado.
                Case Is = "frm_Filial_JurosRec"
                    frm_Filial.txt_Conta_CTB_Juros_Rec.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Filial.lbl_Conta_CTB_Juros_Rec.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Filial.txt_Conta_CTB_Juros_Rec, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' MultaRec: txt_Conta_CTB_Multa_Rec pair.
                Case Is = "frm_Filial_MultaRec"
                    frm_Filial.txt_Conta_CTB_Multa_Rec.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Filial.lbl_Conta_CTB_Multa_Rec.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Filial.txt_Conta_CTB_Multa_Rec, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' DescontosRec: txt_Conta_CTB_Descontos_Rec pair.
                Case Is = "frm_Filial_DescontosRec"
                    frm_Filial.txt_Conta_CTB_Descontos_Rec.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Filial.lbl_Conta_CTB_Descontos_Rec.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Filial.txt_Conta_CTB_Descontos_Rec, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' VariacaoRec: txt_Conta_CTB_Variacao_Rec pair.
                Case Is = "frm_Filial_VariacaoRec"
                    frm_Filial.txt_Conta_CTB_Variacao_Rec.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Filial.lbl_Conta_CTB_Variacao_Rec.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Filial.txt_Conta_CTB_Variacao_Rec, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' These are the Pag counterparts. frm_Filial_Pagamentos_AVista sits between
                ' DescontosPag and VariacaoPag, which does not affect matching because each key is
                ' tested exactly.
                Case Is = "frm_Filial_JurosPag"
                    frm_Filial.txt_Conta_CTB_Juros_Pag.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Filial.lbl_Conta_CTB_Juros_Pag.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Filial.txt_Conta_CTB_Juros_Pag, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case Is = "frm_Filial_MultaPag"
                    frm_Filial.txt_Conta_CTB_Multa_Pag.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Filial.lbl_Conta_CTB_Multa_Pag.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Filial.txt_Conta_CTB_Multa_Pag, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case Is = "frm_Filial_DescontosPag"
                    frm_Filial.txt_Conta_CTB_Descontos_Pag.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Filial.lbl_Conta_CTB_Descontos_Pag.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Filial.txt_Conta_CTB_Descontos_Pag, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' Pagamentos_AVista writes txt_Conta_CTB_PagamentosAVista, whose name has no
                ' underscore between the two words.
                Case Is = "frm_Filial_Pagamentos_AVista"
                    frm_Filial.txt_Conta_CTB_PagamentosAVista.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Filial.lbl_Conta_CTB_PagamentosAVista.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Filial.txt_Conta_CTB_PagamentosAVista, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case Is = "frm_Filial_VariacaoPag"
                    frm_Filial.txt_Conta_CTB_Variacao_Pag.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Filial.lbl_Conta_CTB_Variacao_Pag.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Filial.txt_Conta_CTB_Variacao_Pag, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' Recebimento_AVista and Recebimento_Servicos_AVista fill two separate frm_Filial
                ' pairs, and both always send Tab.
                Case Is = "frm_Filial_Recebimento_AVista"
                    frm_Filial.txt_Conta_CTB_RecebimentoAVista.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Filial.lbl_Conta_CTB_RecebimentoAVista.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Filial.txt_Conta_CTB_RecebimentoAVista, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case Is = "frm_Filial_Recebimento_Servicos_AVista"
                    frm_Filial.txt_Conta_CTB_Recebimento_Servicos_AVista.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Filial.lbl_Conta_CTB_Recebimento_Servicos_AVista.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Filial.txt_Conta_CTB_Recebimento_Servicos_AVista, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' frm_Financeiro_Baixa_Titulos_Baixa has three keys. The base key fills
                ' txt_Conta_CTB and can skip the Tab.
                Case Is = "frm_Financeiro_Baixa_Titulos_Baixa"
                    frm_Financeiro_Baixa_Titulos_Baixa.txt_Conta_CTB.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Financeiro_Baixa_Titulos_Baixa.lbl_Conta_CTB.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Baixa_Titulos_Baixa.txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)
                    If X_Pesquisa_Nome_Digitado = True Then GoTo Fim
                    SendKeys.Send("{TAB}")
                ' _Outros_Acrescimos pairs a txt_Conta_Contabil_OutrosAcrescimos text box with an
                ' lbl_Conta_CTB_OutrosAcrescimos label, and always sends Tab.
                Case Is = "frm_Financeiro_Baixa_Titulos_Baixa_Outros_Acrescimos"
                    frm_Financeiro_Baixa_Titulos_Baixa.txt_Conta_Contabil_OutrosAcrescimos.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Financeiro_Baixa_Titulos_Baixa.lbl_Conta_CTB_OutrosAcrescimos.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Baixa_Titulos_Baixa.txt_Conta_Contabil_OutrosAcrescimos, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' _Outras_Deducoes follows the same naming mix: a txt_Conta_Contabil_ text box
                ' with an lbl_Conta_CTB_ label.
                Case Is = "frm_Financeiro_Baixa_Titulos_Baixa_Outras_Deducoes"
                    frm_Financeiro_Baixa_Titulos_Baixa.txt_Conta_Contabil_OutrasDeducoes.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Financeiro_Baixa_Titulos_Baixa.lbl_Conta_CTB_OutrasDeducoes.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Baixa_Titulos_Baixa.txt_Conta_Contabil_OutrasDeducoes, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' Four frm_PDV_Impressoras keys select the PDV, Suprimento, Sangria and
                ' Recebimento_TEF pairs. The last uses txt_Conta_CTB_Recebimento_TEF, while the
                ' first three use txt_Conta_Contabil_... names.
                Case Is = "frm_PDV_Impressoras_Conta_Contabil_PDV"
                    frm_PDV_Impressoras.txt_Conta_Contabil_PDV.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_PDV_Impressoras.lbl_Conta_Contabil_PDV.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_PDV_Impressoras.txt_Conta_Contabil_PDV, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' Suprimento pair on frm_PDV_Impressoras.
                Case Is = "frm_PDV_Impressoras_Conta_Contabil_Suprimento_PDV"
                    frm_PDV_Impressoras.txt_Conta_Contabil_Suprimento_PDV.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_PDV_Impressoras.lbl_Conta_Contabil_Suprimento_PDV.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_PDV_Impressoras.txt_Conta_Contabil_Suprimento_PDV, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' Sangria pair on frm_PDV_Impressoras.
                Case Is = "frm_PDV_Impressoras_Conta_Contabil_Sangria_PDV"
                    frm_PDV_Impressoras.txt_Conta_Contabil_Sangria_PDV.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_PDV_Impressoras.lbl_Conta_Contabil_Sangria_PDV.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_PDV_Impressoras.txt_Conta_Contabil_Sangria_PDV, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' This key ends in Conta_Contabil_Recebimento_TEF, but the controls it writes are
                ' named txt_Conta_CTB_Recebimento_TEF/lbl_Conta_CTB_Recebimento_TEF.
                Case Is = "frm_PDV_Impressoras_Conta_Contabil_Recebimento_TEF"
                    frm_PDV_Impressoras.txt_Conta_CTB_Recebimento_TEF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_PDV_Impressoras.lbl_Conta_CTB_Recebimento_TEF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_PDV_Impressoras.txt_Conta_CTB_Recebimento_TEF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' The frm_Entidades_Conta_Contabil keys _Cliente and _Fornecedor write the _Cli
                ' and _For pairs respectively.
                Case Is = "frm_Entidades_Conta_Contabil_Cliente"
                    frm_Entidades_Conta_Contabil.txt_Conta_CTB_Cli.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Entidades_Conta_Contabil.lbl_Conta_CTB_Cli.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Entidades_Conta_Contabil.txt_Conta_CTB_Cli, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case Is = "frm_Entidades_Conta_Contabil_Fornecedor"
                    frm_Entidades_Conta_Contabil.txt_Conta_CTB_For.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Entidades_Conta_Contabil.lbl_Conta_CTB_For.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Entidades_Conta_Contabil.txt_Conta_CTB_For, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' frm_Requisicao_Contabilizacao has a credit and a debit pair, and the Tab is
                ' always sent.
                Case Is = "frm_Requisicao_Contabilizacao_Credito"
                    frm_Requisicao_Contabilizacao.txt_Conta_Credito.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Requisicao_Contabilizacao.lbl_Conta_Credito.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Requisicao_Contabilizacao.txt_Conta_Credito, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case Is = "frm_Requisicao_Contabilizacao_Debito"
                    frm_Requisicao_Contabilizacao.txt_Conta_Debito.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Requisicao_Contabilizacao.lbl_Conta_Debito.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Requisicao_Contabilizacao.txt_Conta_Debito, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' The frm_Financeiro_Boletos_Arquivo_Retorno and
                ' frm_Financeiro_DDA_Arquivo_Retorno branches each fill txt_Conta_CTB and can skip
                ' the Tab.
                Case Is = "frm_Financeiro_Boletos_Arquivo_Retorno"
                    frm_Financeiro_Boletos_Arquivo_Retorno.txt_Conta_CTB.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Financeiro_Boletos_Arquivo_Retorno.lbl_Conta_CTB.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Boletos_Arquivo_Retorno.txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)
                    If X_Pesquisa_Nome_Digitado = True Then GoTo Fim
                    SendKeys.Send("{TAB}")
                ' DDA counterpart of the branch above, with the identical field names on its own
                ' form.
                Case Is = "frm_Financeiro_DDA_Arquivo_Retorno"
                    frm_Financeiro_DDA_Arquivo_Retorno.txt_Conta_CTB.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Financeiro_DDA_Arquivo_Retorno.lbl_Conta_CTB.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_DDA_Arquivo_Retorno.txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)
                    If X_Pesquisa_Nome_Digitado = True Then GoTo Fim
                    SendKeys.Send("{TAB}")
                ' frm_Modelo_Baixa_Titulos_Itens fills txt_Conta_Contabil and honours
                ' X_Pesquisa_Nome_Digitado.
                Case Is = "frm_Modelo_Baixa_Titulos_Itens"
                    frm_Modelo_Baixa_Titulos_Itens.txt_Conta_Contabil.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Modelo_Baixa_Titulos_Itens.lbl_Conta_Contabil.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Modelo_Baixa_Titulos_Itens.txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
                    If X_Pesquisa_Nome_Digitado = True Then GoTo Fim
                    SendKeys.Send("{TAB}")
                ' The key frm_Importacao_Financeira_Conta_Contabil writes to
                ' frm_Importacao_Financeira's txt_Conta_Contabil pair and can also skip the Tab.
                Case Is = "frm_Importacao_Financeira_Conta_Contabil"
                    frm_Importacao_Financeira.txt_Conta_Contabil.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Importacao_Financeira.lbl_Conta_Contabil.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importacao_Financeira.txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
                    If X_Pesquisa_Nome_Digitado = True Then GoTo Fim
                    SendKeys.Send("{TAB}")

#Region "LANÇAMENTOS CONTÁBEIS"

                ' frm_Contabil_Lancamentos_CTB has credit and debit keys, with
                ' frm_Consulta_Lancamentos_Contabeis_Credito placed between them. None of these
                ' three tests X_Pesquisa_Nome_Digitado.
                Case Is = "frm_Contabil_Lancamentos_CTB_Credito"
                    frm_Contabil_Lancamentos_CTB.txt_Conta_Credito.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Contabil_Lancamentos_CTB.lbl_Conta_Credito.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Contabil_Lancamentos_CTB.txt_Conta_Credito, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' The credit field of frm_Consulta_Lancamentos_Contabeis always gets the Tab,
                ' unlike its debit key above.
                Case Is = "frm_Consulta_Lancamentos_Contabeis_Credito"
                    frm_Consulta_Lancamentos_Contabeis.txt_Conta_Credito.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Consulta_Lancamentos_Contabeis.lbl_Conta_Credito.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Consulta_Lancamentos_Contabeis.txt_Conta_Credito, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' Debit pair of frm_Contabil_Lancamentos_CTB.
                Case Is = "frm_Contabil_Lancamentos_CTB_Debito"
                    frm_Contabil_Lancamentos_CTB.txt_Conta_Debito.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Contabil_Lancamentos_CTB.lbl_Conta_Debito.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Contabil_Lancamentos_CTB.txt_Conta_Debito, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

#End Region

                ' Four frm_Materiais keys. The bare key fills
                ' txt_Conta_Contabil_Despesa_NFEntrada. _SPED fills txt_ContaCTB_SPED. _AVista
                ' fills txt_Conta_Ctb with lbl_ContaCtb. _APrazo fills txt_Conta_Ctb_APrazo.
                Case Is = "frm_Materiais"
                    frm_Materiais.txt_Conta_Contabil_Despesa_NFEntrada.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Materiais.lbl_Conta_Contabil_Despesa_NFEntrada.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais.txt_Conta_Contabil_Despesa_NFEntrada, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case Is = "frm_Materiais_SPED"
                    frm_Materiais.txt_ContaCTB_SPED.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Materiais.lbl_ContaCTB_SPED.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais.txt_ContaCTB_SPED, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' Here the text box is txt_Conta_Ctb, but the label name lbl_ContaCtb has no
                ' underscore between its two parts.
                Case Is = "frm_Materiais_AVista"
                    frm_Materiais.txt_Conta_Ctb.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Materiais.lbl_ContaCtb.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais.txt_Conta_Ctb, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case Is = "frm_Materiais_APrazo"
                    frm_Materiais.txt_Conta_Ctb_APrazo.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Materiais.lbl_Conta_Ctb_APrazo.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais.txt_Conta_Ctb_APrazo, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' The frm_Materiais_SubGrupo keys (bare, _APrazo and _Debito) each write their own
                ' pair and send Tab unconditionally.
                Case Is = "frm_Materiais_SubGrupo"
                    frm_Materiais_SubGrupo.txt_Conta_Ctb.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Materiais_SubGrupo.lbl_Conta_Ctb.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_SubGrupo.txt_Conta_Ctb, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case Is = "frm_Materiais_SubGrupo_APrazo"
                    frm_Materiais_SubGrupo.txt_Conta_Ctb_APrazo.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Materiais_SubGrupo.lbl_Conta_Ctb_APrazo.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_SubGrupo.txt_Conta_Ctb_APrazo, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case Is = "frm_Materiais_SubGrupo_Debito"
                    frm_Materiais_SubGrupo.txt_ContaContabilDebito.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Materiais_SubGrupo.lbl_ContaContabilDebito.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_SubGrupo.txt_ContaContabilDebito, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' The frm_Plano_Contas_Gerencial bare key fills txt_Conta_CTB, while _Debito and
                ' _Credito fill txt_Cta_Ctb_... pairs. These keys are not exactly
                ' frm_Plano_Contas, so the inactive and synthetic checks did apply to them.
                Case Is = "frm_Plano_Contas_Gerencial"
                    frm_Plano_Contas_Gerencial.txt_Conta_CTB.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Plano_Contas_Gerencial.lbl_Conta_CTB.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Plano_Contas_Gerencial.txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case Is = "frm_Plano_Contas_Gerencial_Debito"
                    frm_Plano_Contas_Gerencial.txt_Cta_Ctb_Debito.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Plano_Contas_Gerencial.lbl_Cta_Ctb_Debito.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Plano_Contas_Gerencial.txt_Cta_Ctb_Debito, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case Is = "frm_Plano_Contas_Gerencial_Credito"
                    frm_Plano_Contas_Gerencial.txt_Cta_Ctb_Credito.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Plano_Contas_Gerencial.lbl_Cta_Ctb_Credito.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Plano_Contas_Gerencial.txt_Cta_Ctb_Credito, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' The frm_Importar_Folha_Pagamento debit and credit keys both allow Tab
                ' suppression.
                Case Is = "frm_Importar_Folha_Pagamento_Debito"
                    frm_Importar_Folha_Pagamento.txt_Conta_Debito.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Importar_Folha_Pagamento.lbl_Conta_Debito.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_Folha_Pagamento.txt_Conta_Debito, "", ErrorIconAlignment.MiddleLeft)
                    If X_Pesquisa_Nome_Digitado = True Then GoTo Fim
                    SendKeys.Send("{TAB}")
                Case Is = "frm_Importar_Folha_Pagamento_Credito"
                    frm_Importar_Folha_Pagamento.txt_Conta_Credito.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Importar_Folha_Pagamento.lbl_Conta_Credito.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_Folha_Pagamento.txt_Conta_Credito, "", ErrorIconAlignment.MiddleLeft)
                    If X_Pesquisa_Nome_Digitado = True Then GoTo Fim
                    SendKeys.Send("{TAB}")
                ' The last four frm_Filial keys cover OutrosAcrescimos and OutrasDeducoes on the
                ' _CR and _CP sides. Each pairs a txt_Conta_Contabil_... text box with an
                ' lbl_Conta_CTB_... label.
                Case Is = "frm_Filial_OutrosAcrescimos_CR"
                    frm_Filial.txt_Conta_Contabil_OutrosAcrescimos_CR.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Filial.lbl_Conta_CTB_OutrosAcrescimos_CR.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Filial.txt_Conta_Contabil_OutrosAcrescimos_CR, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case Is = "frm_Filial_OutrasDeducoes_CR"
                    frm_Filial.txt_Conta_Contabil_OutrasDeducoes_CR.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Filial.lbl_Conta_CTB_OutrasDeducoes_CR.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Filial.txt_Conta_Contabil_OutrasDeducoes_CR, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case Is = "frm_Filial_OutrosAcrescimos_CP"
                    frm_Filial.txt_Conta_Contabil_OutrosAcrescimos_CP.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Filial.lbl_Conta_CTB_OutrosAcrescimos_CP.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Filial.txt_Conta_Contabil_OutrosAcrescimos_CP, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case Is = "frm_Filial_OutrasDeducoes_CP"
                    frm_Filial.txt_Conta_Contabil_OutrasDeducoes_CP.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Filial.lbl_Conta_CTB_OutrasDeducoes_CP.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Filial.txt_Conta_Contabil_OutrasDeducoes_CP, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

#Region "RELATÓRIOS"

                ' These report keys are the ones exempted from both checks above, so inactive and
                ' synthetic accounts can reach them. txt_Relatorio and lbl_Relatorio are set to
                ' control names as plain strings before the row count is tested, so they are
                ' already set on either branch.
                Case Is = "frm_Rel_Financeiro"
                    txt_Relatorio = "txt_Conta_Contabil"
                    lbl_Relatorio = "lbl_Conta_Contabil"
                    ' More than one selected row (for example, three highlighted rows) goes to
                    ' Multi_Selecao and then Multi_Selecao_Relatorios, in that order. One selected
                    ' row, or none, falls to the single-row path, which reads CurrentRow only.
                    If dgv_Pesquisa.SelectedRows.Count > 1 Then
                        Multi_Selecao()
                        Multi_Selecao_Relatorios()
                    Else
                        ' The single-row path writes directly to frm_Rel_Financeiro's
                        ' txt_Conta_Contabil pair, the controls whose names were just stored. It
                        ' then calls Selecionar_Relatorios before queuing the Tab.
                        frm_Rel_Financeiro.txt_Conta_Contabil.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                        frm_Rel_Financeiro.lbl_Conta_Contabil.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Financeiro.txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
                        Selecionar_Relatorios()
                        SendKeys.Send("{TAB}")
                    End If
                ' For frm_Rel_Contabil, the single-row path writes frm_Rel_Contabil's
                ' txt_Conta_Credito/lbl_Conta_Credito, the same destination as the
                ' frm_Rel_Contabil_Credito key.
                Case Is = "frm_Rel_Contabil"
                    txt_Relatorio = "txt_Conta_Contabil"
                    lbl_Relatorio = "lbl_Conta_Contabil"
                    If dgv_Pesquisa.SelectedRows.Count > 1 Then
                        Multi_Selecao()
                        Multi_Selecao_Relatorios()
                    Else
                        frm_Rel_Contabil.txt_Conta_Credito.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                        frm_Rel_Contabil.lbl_Conta_Credito.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Contabil.txt_Conta_Credito, "", ErrorIconAlignment.MiddleLeft)
                        Selecionar_Relatorios()
                        SendKeys.Send("{TAB}")
                    End If
                ' frm_Rel_Contabil_Credito stores the credit control names and, for a single row,
                ' fills that same credit pair.
                Case Is = "frm_Rel_Contabil_Credito"
                    txt_Relatorio = "txt_Conta_Credito"
                    lbl_Relatorio = "lbl_Conta_Credito"
                    If dgv_Pesquisa.SelectedRows.Count > 1 Then
                        Multi_Selecao()
                        Multi_Selecao_Relatorios()
                    Else
                        frm_Rel_Contabil.txt_Conta_Credito.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                        frm_Rel_Contabil.lbl_Conta_Credito.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Contabil.txt_Conta_Credito, "", ErrorIconAlignment.MiddleLeft)
                        Selecionar_Relatorios()
                        SendKeys.Send("{TAB}")
                    End If
                ' frm_Rel_Contabil_Debito stores the debit control names and, for a single row,
                ' fills txt_Conta_Debito/lbl_Conta_Debito on frm_Rel_Contabil.
                Case Is = "frm_Rel_Contabil_Debito"
                    txt_Relatorio = "txt_Conta_Debito"
                    lbl_Relatorio = "lbl_Conta_Debito"
                    If dgv_Pesquisa.SelectedRows.Count > 1 Then
                        Multi_Selecao()
                        Multi_Selecao_Relatorios()
                    Else
                        frm_Rel_Contabil.txt_Conta_Debito.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                        frm_Rel_Contabil.lbl_Conta_Debito.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Contabil.txt_Conta_Debito, "", ErrorIconAlignment.MiddleLeft)
                        Selecionar_Relatorios()
                        SendKeys.Send("{TAB}")
                    End If

#End Region

                ' The frm_Servicos credit and debit keys write the txt_ContaContabilCredito and
                ' txt_ContaContabilDebito pairs.
                Case Is = "frm_Servicos_Credito"
                    frm_Servicos.txt_ContaContabilCredito.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Servicos.lbl_ContaContabilCredito.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Servicos.txt_ContaContabilCredito, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case Is = "frm_Servicos_Debito"
                    frm_Servicos.txt_ContaContabilDebito.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Servicos.lbl_ContaContabilDebito.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Servicos.txt_ContaContabilDebito, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' The key frmAcertoFinanceiroRecebimentos writes to a differently named form,
                ' frmAcertoFinanceiroContaCaixa. Among the branches from frm_Servicos onward, it
                ' is the only one that can skip the Tab.
                Case Is = "frmAcertoFinanceiroRecebimentos"
                    frmAcertoFinanceiroContaCaixa.txt_Conta_CTB.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frmAcertoFinanceiroContaCaixa.lbl_Conta_CTB.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frmAcertoFinanceiroContaCaixa.txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)
                    If X_Pesquisa_Nome_Digitado = True Then GoTo Fim
                    SendKeys.Send("{TAB}")
                ' frmAcertoFinanceiroTitulosTerceiros has credit and debit keys, and the Tab is
                ' always sent.
                Case Is = "frmAcertoFinanceiroTitulosTerceirosCredito"
                    frmAcertoFinanceiroTitulosTerceiros.txt_Conta_Credito.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frmAcertoFinanceiroTitulosTerceiros.lbl_Conta_Credito.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frmAcertoFinanceiroTitulosTerceiros.txt_Conta_Credito, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case Is = "frmAcertoFinanceiroTitulosTerceirosDebito"
                    frmAcertoFinanceiroTitulosTerceiros.txt_Conta_Debito.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frmAcertoFinanceiroTitulosTerceiros.lbl_Conta_Debito.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frmAcertoFinanceiroTitulosTerceiros.txt_Conta_Debito, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' The key frmSituacaoTitulosContaContabilTaxa fills frmSituacaoTitulos's
                ' txtContaContabilTaxa/lblContaContabilTaxa pair.
                Case Is = "frmSituacaoTitulosContaContabilTaxa"
                    frmSituacaoTitulos.txtContaContabilTaxa.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frmSituacaoTitulos.lblContaContabilTaxa.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frmSituacaoTitulos.txtContaContabilTaxa, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' The frm_Ordem_Producao_Custos_Agregados debit and credit keys write
                ' txtCodigoContabil... text boxes next to lbl_Conta_... labels.
                Case Is = "frm_Ordem_Producao_Custos_Agregados_Debito"
                    frm_Ordem_Producao_Custos_Agregados.txtCodigoContabilDebito.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Ordem_Producao_Custos_Agregados.lbl_Conta_Debito.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Ordem_Producao_Custos_Agregados.txtCodigoContabilDebito, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case Is = "frm_Ordem_Producao_Custos_Agregados_Credito"
                    frm_Ordem_Producao_Custos_Agregados.txtCodigoContabilCredito.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Ordem_Producao_Custos_Agregados.lbl_Conta_Credito.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Ordem_Producao_Custos_Agregados.txtCodigoContabilCredito, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' frm_Importar_NFCom and frm_Importar_NFCom_NotaFiscal_Entrada each fill their own
                ' txt_Conta_Contabil pair.
                Case Is = "frm_Importar_NFCom"
                    frm_Importar_NFCom.txt_Conta_Contabil.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Importar_NFCom.lbl_Conta_Contabil.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFCom.txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case Is = "frm_Importar_NFCom_NotaFiscal_Entrada"
                    frm_Importar_NFCom_NotaFiscal_Entrada.txt_Conta_Contabil.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    frm_Importar_NFCom_NotaFiscal_Entrada.lbl_Conta_Contabil.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_NFCom_NotaFiscal_Entrada.txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                ' Apart from the two classification branches, frm_CME is the only destination with
                ' no label. Only CD_CONTA goes into txt_ContaContabilEDF, and DS_CONTA is not read
                ' here.
                Case Is = "frm_CME"
                    frm_CME.txt_ContaContabilEDF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_CME.txt_ContaContabilEDF, "", ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")

                ' This is the fallback for any unlisted key. The code goes to
                ' Variaveis.Codigo_Pesquisado and SelecionouRegistroPesquisa is set True. Unlike
                ' the frm_Plano_Contas branch, this path also sends Tab.
                Case Else
                    ' This method only ever sets the flag to True; nothing here sets it back to
                    ' False.
                    Variaveis.SelecionouRegistroPesquisa = True
                    Variaveis.Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA").Value
                    SendKeys.Send("{TAB}")

            End Select
' Every Select Case branch and every GoTo Fim ends here. Only the three Exit Sub guards above and
' an exception avoid closing the form.
Fim:
            ' Closing is the last step on success. The values already written to the other form's
            ' controls and to Variaveis remain after this form closes.
            Me.Close()
        Catch ex As Exception
            ' Trata_Erros receives the exception message plus a line naming the current method,
            ' obtained by reflection (Selecionar here), along with this form's Name and Nothing.
            ' The exception jumps past Fim, so any field written before the failure stays written
            ' while this form remains open.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
