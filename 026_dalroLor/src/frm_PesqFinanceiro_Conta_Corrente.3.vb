' Returns the current-account row the user picked in the dgv_Pesquisa grid to whichever screen
' opened this search form. Selecionar switches on the frm_Chamou string. For most keys it writes
' the row's CD_CONTA_CORRENTE into a text box and its DS_CONTA_CORRENTE into a label on the
' matching form's default instance. Two keys instead only leave the code in Codigo_Pesquisado.
' Most single-row branches then call Provider_Erro with an empty message for the filled text box
' and queue a Tab keystroke, which X_Pesquisa_Nome_Digitado can suppress in some branches. A few
' keys accept several selected rows and hand them to Multi_Selecao, and report keys also set
' txt_Relatorio and lbl_Relatorio for the report helpers. Every path past the empty-grid check
' ends in Me.Close unless an exception reaches Trata_Erros.
Imports System.Data.Linq.SqlClient

Partial Public Class frm_PesqFinanceiro_Conta_Corrente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Single-row branches read only CurrentRow, the row holding focus, even if other rows are
    ''' highlighted. Several selected rows are handled only by the four cases that test
    ''' SelectedRows.Count and by the report cases. Adding a new caller means adding a Case whose
    ''' literal matches exactly the text that caller puts in frm_Chamou; otherwise the row falls
    ''' into Case Else.
    ''' </summary>
    Private Sub Selecionar()

        ' Me.Close is inside the Try. A failure in any branch therefore skips the close, and the
        ' search form stays open after Trata_Erros has reported the error. One such failure is a
        ' column name the grid does not have, because Cells(name) throws for an unknown column.
        Try
            ' With no rows there is nothing to return. The method leaves before the status text is
            ' set and before frm_Chamou is read. This is the only normal path that does not close
            ' the form, so the user stays in the search.
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
            ' The status text is set before the Select runs and is never reset here. Only the
            ' close at the end, or the error handler, ends its display.
            st_Pesquisa.Text = "Aguarde... Selecionando Dados."

            ' Each key usually names the target form, sometimes with a suffix (such as "_Saida",
            ' "_Entrada", "_CP" or "_Desconto") that picks which of that form's account fields to
            ' fill. Several keys can therefore point at the same form. The literals are matched as
            ' plain strings, so renaming a form does not update its key.
            Select Case frm_Chamou
                Case "frm_Financeiro_Conta_Corrente"
                    ' This caller gets the code only through the shared Codigo_Pesquisado; no
                    ' control is written. Unlike Case Else it does not set
                    ' SelecionouRegistroPesquisa, so a check of that flag sees no change from this
                    ' branch.
                    Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                Case "frm_Empresa_Tarifa_TEF"
                    ' This is the pattern most branches follow: code into the caller's text box,
                    ' description into the label beside it. Writing through the form class name
                    ' uses VB's default instance of that form, so a separately created instance of
                    ' the same form class would not receive these values.
                    frm_Empresa.txt_Conta_Corrente_Tarifa_TEF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Empresa.lbl_Conta_Corrente_Tarifa_TEF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    ' Provider_Erro is given the main form's ErrorProvider, the text box just
                    ' filled, an empty message and a left-middle icon position. Most single-row
                    ' branches below make a call of this same shape right after writing the
                    ' values.
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Empresa.txt_Conta_Corrente_Tarifa_TEF, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    ' SendKeys.Send does not wait for the keystroke to be processed, as SendWait
                    ' would. The Tab is handled by whichever window is active when messages are
                    ' next pumped, which is after Me.Close unless something pumps them earlier.
                    SendKeys.Send("{TAB}")
                Case "frm_Carteira_DDA"
                    ' The key "frm_Carteira_DDA" fills frm_Carteira. Key and target form name
                    ' differ, so the key can only be found by its literal text, not by the form's
                    ' name.
                    frm_Carteira.txt_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Carteira.lbl_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Carteira.txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Financeiro_Baixa_Titulos_Baixa_Multipla"
                    frm_Financeiro_Baixa_Titulos_Baixa_Multipla.txt_Conta_Corrente_Baixa.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Financeiro_Baixa_Titulos_Baixa_Multipla.lbl_Conta_Corrente_Baixa.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Baixa_Titulos_Baixa_Multipla.txt_Conta_Corrente_Baixa, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    ' Exit Select jumps past End Select. When X_Pesquisa_Nome_Digitado is True,
                    ' the values and the Provider_Erro call have already happened and Me.Close
                    ' still runs; only the Tab keystroke is skipped.
                    If X_Pesquisa_Nome_Digitado = True Then Exit Select
                    SendKeys.Send("{TAB}")
                Case "frm_Financeiro_Renegociacao"
                    ' Ds_Campo_Origem on the caller chooses between its two account field pairs.
                    ' Only the exact text "Conta_Corrente_Renegociacao" targets
                    ' txtContaCorrenteRenegociacao; any other value, including an unset one,
                    ' targets txt_Conta_Corrente.
                    If frm_Financeiro_Renegociacao.Ds_Campo_Origem = "Conta_Corrente_Renegociacao" Then
                        frm_Financeiro_Renegociacao.txtContaCorrenteRenegociacao.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                        frm_Financeiro_Renegociacao.lblContaCorrenteRenegociacao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                        ' The marker is reset only in this branch, and before the Tab is queued. A
                        ' later search from the same form then goes to txt_Conta_Corrente unless
                        ' Ds_Campo_Origem is set again. The Else branch leaves the marker
                        ' untouched.
                        frm_Financeiro_Renegociacao.Ds_Campo_Origem = ""
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Renegociacao.txtContaCorrenteRenegociacao, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")
                    Else
                        ' Neither branch of this case looks at X_Pesquisa_Nome_Digitado, so a Tab
                        ' is queued on both paths.
                        frm_Financeiro_Renegociacao.txt_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                        frm_Financeiro_Renegociacao.lbl_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Renegociacao.txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")
                    End If
                Case "frm_Financeiro_Boletos_Convenio"
                    ' frm_Financeiro_Boletos_Convenio is served by two keys. This plain key fills
                    ' txt_Conta_Corrente; the "_Desconto" key further down fills
                    ' txt_Conta_Corrente_Desconto on the same form.
                    frm_Financeiro_Boletos_Convenio.txt_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Financeiro_Boletos_Convenio.lbl_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Boletos_Convenio.txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Financeiro_Cheques_Emitidos_Baixas"
                    ' Like the other cases that test X_Pesquisa_Nome_Digitado, this one writes
                    ' values and calls Provider_Erro before the test, so the flag only decides the
                    ' Tab.
                    frm_Financeiro_Cheques_Emitidos_Baixas.txt_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Financeiro_Cheques_Emitidos_Baixas.lbl_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Cheques_Emitidos_Baixas.txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    If X_Pesquisa_Nome_Digitado = True Then Exit Select
                    SendKeys.Send("{TAB}")
                Case "frm_Financeiro_Boletos_Convenio_Desconto"
                    ' This is the second key for the Boletos_Convenio form. It writes the
                    ' _Desconto field pair, and its Tab is queued whatever
                    ' X_Pesquisa_Nome_Digitado holds.
                    frm_Financeiro_Boletos_Convenio.txt_Conta_Corrente_Desconto.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Financeiro_Boletos_Convenio.lbl_Conta_Corrente_Desconto.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Boletos_Convenio.txt_Conta_Corrente_Desconto, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Financeiro_Pagamento_Maior_Saida"
                    ' The key ends in "_Saida" but fills the unsuffixed txt_Conta_Corrente on
                    ' frm_Financeiro_Pagamento_Maior. The "_Entrada" key below fills
                    ' txt_Conta_Corrente_Entrada.
                    frm_Financeiro_Pagamento_Maior.txt_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Financeiro_Pagamento_Maior.lbl_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Pagamento_Maior.txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Financeiro_Pagamento_Maior_Entrada"
                    ' This is the second field pair on frm_Financeiro_Pagamento_Maior, reached
                    ' only through the "_Entrada" key.
                    frm_Financeiro_Pagamento_Maior.txt_Conta_Corrente_Entrada.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Financeiro_Pagamento_Maior.lbl_Conta_Corrente_Entrada.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Pagamento_Maior.txt_Conta_Corrente_Entrada, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Financeiro_Cheques_Impressao_Coletiva"
                    ' This case follows the same write, Provider_Erro, then optional Tab sequence
                    ' as the other flag-checking cases.
                    frm_Financeiro_Cheques_Impressao_Coletiva.txt_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Financeiro_Cheques_Impressao_Coletiva.lbl_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Cheques_Impressao_Coletiva.txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    If X_Pesquisa_Nome_Digitado = True Then Exit Select
                    SendKeys.Send("{TAB}")
                Case "frm_Financeiro_Conta_Corrente_Transferencias_Saida"
                    ' frm_Financeiro_Conta_Corrente_Transferencias has two keys. This one writes
                    ' the _Saida controls; the "_Entrada" key further down writes the _Entrada
                    ' controls of the same form.
                    frm_Financeiro_Conta_Corrente_Transferencias.txt_Conta_Corrente_Saida.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Financeiro_Conta_Corrente_Transferencias.lbl_Conta_Corrente_Saida.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Conta_Corrente_Transferencias.txt_Conta_Corrente_Saida, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    ' This inverts the usual test: instead of Exit Select, the Tab is sent only
                    ' when the flag is False. The two forms have the same effect on whether a Tab
                    ' is queued.
                    If X_Pesquisa_Nome_Digitado = False Then SendKeys.Send("{TAB}")
                    ' Application.DoEvents runs whether or not a Tab was queued. It processes
                    ' pending window messages while this search form is still open, before
                    ' Me.Close. The "_Entrada" key of the same form has no such call.
                    Application.DoEvents()
                Case "frm_Financeiro_Cheques_Recebidos"
                    ' On frm_Financeiro_Cheques_Recebidos this key fills the _Transferencia field
                    ' pair and always queues a Tab.
                    frm_Financeiro_Cheques_Recebidos.txt_Conta_Corrente_Transferencia.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Financeiro_Cheques_Recebidos.lbl_Conta_Corrente_Transferencia.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Cheques_Recebidos.txt_Conta_Corrente_Transferencia, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Financeiro_Cheques_Recebidos_Baixas"
                    ' frm_Financeiro_Cheques_Recebidos_Baixas has two keys. This plain one writes
                    ' txt_Conta_Corrente; "_Entrada" further down writes
                    ' txt_Conta_Corrente_Entrada.
                    frm_Financeiro_Cheques_Recebidos_Baixas.txt_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Financeiro_Cheques_Recebidos_Baixas.lbl_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Cheques_Recebidos_Baixas.txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    If X_Pesquisa_Nome_Digitado = True Then Exit Select
                    SendKeys.Send("{TAB}")
                Case "frm_Financeiro_Configuracoes"
                    ' frm_Financeiro_Configuracoes has two keys. The plain key fills
                    ' txt_Conta_Corrente_Baixa; the "_CP" key below fills
                    ' txt_Conta_Corrente_Baixa_CP.
                    frm_Financeiro_Configuracoes.txt_Conta_Corrente_Baixa.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Financeiro_Configuracoes.lbl_Conta_Corrente_Baixa.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Configuracoes.txt_Conta_Corrente_Baixa, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Financeiro_Configuracoes_CP"
                    ' This is the "_CP" counterpart of the case above: same form, the _Baixa_CP
                    ' field pair.
                    frm_Financeiro_Configuracoes.txt_Conta_Corrente_Baixa_CP.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Financeiro_Configuracoes.lbl_Conta_Corrente_Baixa_CP.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Configuracoes.txt_Conta_Corrente_Baixa_CP, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Financeiro_Manutencao_ContaCorrente"
                    ' With more than one selected row, all work goes to Multi_Selecao, and no text
                    ' box, Provider_Erro call or Tab happens here. For example, three selected
                    ' rows take that path and one selected row takes the single path. SelectedRows
                    ' counts only whole-row selections, so under a cell selection mode it stays at
                    ' zero and the single path runs.
                    If dgv_Pesquisa.SelectedRows.Count > 1 Then
                        Multi_Selecao()
                    Else
                        ' This single-row path ignores X_Pesquisa_Nome_Digitado and always queues
                        ' a Tab, unlike the Saldos and Baixa_Titulos cases with the same multi-row
                        ' test.
                        frm_Financeiro_Manutencao.txt_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                        frm_Financeiro_Manutencao.lbl_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Manutencao.txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        SendKeys.Send("{TAB}")
                    End If
                Case "frm_Modelo_Baixa_Titulos_Itens"
                    ' This case is a plain single-row fill with an unconditional Tab.
                    frm_Modelo_Baixa_Titulos_Itens.txt_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Modelo_Baixa_Titulos_Itens.lbl_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Modelo_Baixa_Titulos_Itens.txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Importacao_Financeira_Conta_Corrente"
                    ' The key carries a "_Conta_Corrente" suffix, but the target is
                    ' frm_Importacao_Financeira.
                    frm_Importacao_Financeira.txt_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Importacao_Financeira.lbl_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importacao_Financeira.txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Financeiro_Conta_Corrente_Transferencias_Entrada"
                    ' This is the second key for the transfers form. It uses Exit Select for the
                    ' flag and has no DoEvents call, unlike its "_Saida" counterpart.
                    frm_Financeiro_Conta_Corrente_Transferencias.txt_Conta_Corrente_Entrada.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Financeiro_Conta_Corrente_Transferencias.lbl_Conta_Corrente_Entrada.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Conta_Corrente_Transferencias.txt_Conta_Corrente_Entrada, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    If X_Pesquisa_Nome_Digitado = True Then Exit Select
                    SendKeys.Send("{TAB}")
                Case "frm_Financeiro_Lancamentos_Diarios"
                    frm_Financeiro_Lancamentos_Diarios.txt_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Financeiro_Lancamentos_Diarios.lbl_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    ' The label is extended only when CD_CONTA_CTB is not DBNull. It becomes
                    ' description, " - ", CD_CONTA_CTB, ": " and DS_CONTA. For example, "Caixa"
                    ' with 1101 and "Bancos" gives "Caixa - 1101: Bancos". The grid must contain
                    ' both columns; otherwise Cells(name) throws and the Catch keeps the form
                    ' open.
                    If Not IsDBNull(dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CTB").Value) Then
                        frm_Financeiro_Lancamentos_Diarios.lbl_Conta_Corrente.Text = frm_Financeiro_Lancamentos_Diarios.lbl_Conta_Corrente.Text & " - " & dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CTB").Value
                        ' The second append reads the label text produced by the first one.
                        ' Keeping these two steps in this order is what places " - " before ": ".
                        frm_Financeiro_Lancamentos_Diarios.lbl_Conta_Corrente.Text = frm_Financeiro_Lancamentos_Diarios.lbl_Conta_Corrente.Text & ": " & dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    End If
                    ' Provider_Erro runs after the label is complete, whether or not it was
                    ' extended.
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Lancamentos_Diarios.txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    If X_Pesquisa_Nome_Digitado = True Then Exit Select
                    SendKeys.Send("{TAB}")
                Case "frm_Financeiro_Extrato_Bancario"
                    ' This case is a plain fill, with the Tab skipped when
                    ' X_Pesquisa_Nome_Digitado is True.
                    frm_Financeiro_Extrato_Bancario.txt_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Financeiro_Extrato_Bancario.lbl_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Extrato_Bancario.txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    If X_Pesquisa_Nome_Digitado = True Then Exit Select
                    SendKeys.Send("{TAB}")
                Case "frm_Financeiro_Cheques_Emitidos_Movimentacao_Entrada"
                    ' The two cheque movement forms share one pattern. The "_Entrada" key fills
                    ' the unsuffixed txt_Conta_Corrente, and the "_Saida" key fills
                    ' txt_Conta_Corrente_Saida.
                    frm_Financeiro_Cheques_Emitidos_Movimentacao.txt_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Financeiro_Cheques_Emitidos_Movimentacao.lbl_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Cheques_Emitidos_Movimentacao.txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Financeiro_Cheques_Emitidos_Movimentacao_Saida"
                    ' This is the _Saida field pair on
                    ' frm_Financeiro_Cheques_Emitidos_Movimentacao. No flag check is made, so the
                    ' Tab is unconditional.
                    frm_Financeiro_Cheques_Emitidos_Movimentacao.txt_Conta_Corrente_Saida.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Financeiro_Cheques_Emitidos_Movimentacao.lbl_Conta_Corrente_Saida.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Cheques_Emitidos_Movimentacao.txt_Conta_Corrente_Saida, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Financeiro_Cheques_Recebidos_Movimentacao_Entrada"
                    ' This applies the same Entrada-to-unsuffixed rule as above, on
                    ' frm_Financeiro_Cheques_Recebidos_Movimentacao.
                    frm_Financeiro_Cheques_Recebidos_Movimentacao.txt_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Financeiro_Cheques_Recebidos_Movimentacao.lbl_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Cheques_Recebidos_Movimentacao.txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Financeiro_Cheques_Recebidos_Movimentacao_Saida"
                    ' This is the _Saida pair on the received-cheque movement form, with an
                    ' unconditional Tab.
                    frm_Financeiro_Cheques_Recebidos_Movimentacao.txt_Conta_Corrente_Saida.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Financeiro_Cheques_Recebidos_Movimentacao.lbl_Conta_Corrente_Saida.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Cheques_Recebidos_Movimentacao.txt_Conta_Corrente_Saida, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Importar_Folha_Pagamento"
                    ' The key matches the target form name exactly; the Tab is skipped when
                    ' X_Pesquisa_Nome_Digitado is True.
                    frm_Importar_Folha_Pagamento.txt_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Importar_Folha_Pagamento.lbl_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Importar_Folha_Pagamento.txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    If X_Pesquisa_Nome_Digitado = True Then Exit Select
                    SendKeys.Send("{TAB}")
                Case "frm_Financeiro_Cheques_Emitidos"
                    ' frm_Financeiro_Cheques_Emitidos has two keys. This plain one honours the
                    ' flag; the "_Transferencia" key below does not.
                    frm_Financeiro_Cheques_Emitidos.txt_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Financeiro_Cheques_Emitidos.lbl_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Cheques_Emitidos.txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    If X_Pesquisa_Nome_Digitado = True Then Exit Select
                    SendKeys.Send("{TAB}")
                Case "frm_Financeiro_Cheques_Emitidos_Transferencia"
                    ' This writes the _Transferencia field pair on frm_Financeiro_Cheques_Emitidos
                    ' and always queues a Tab.
                    frm_Financeiro_Cheques_Emitidos.txt_Conta_Corrente_Transferencia.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Financeiro_Cheques_Emitidos.lbl_Conta_Corrente_Transferencia.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Cheques_Emitidos.txt_Conta_Corrente_Transferencia, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Filial_Recebimento_Caixa"
                    ' frm_Filial has two keys. "_Recebimento_Caixa" fills
                    ' txt_Conta_Caixa_Recebimentos; "_Devolucao" below fills
                    ' txt_Conta_Corrente_Devolucao.
                    frm_Filial.txt_Conta_Caixa_Recebimentos.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Filial.lbl_Conta_Caixa_Recebimentos.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Filial.txt_Conta_Caixa_Recebimentos, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Filial_Devolucao"
                    ' This is the second frm_Filial key, with its own field pair and an
                    ' unconditional Tab.
                    frm_Filial.txt_Conta_Corrente_Devolucao.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Filial.lbl_Conta_Corrente_Devolucao.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Filial.txt_Conta_Corrente_Devolucao, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Financeiro_Saldos_Conta_Corrente"
                    ' This multi-row test matches the one for
                    ' frm_Financeiro_Manutencao_ContaCorrente. Here the single-row path
                    ' additionally honours X_Pesquisa_Nome_Digitado.
                    If dgv_Pesquisa.SelectedRows.Count > 1 Then
                        Multi_Selecao()
                    Else
                        frm_Financeiro_Saldos_Conta_Corrente.txt_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                        frm_Financeiro_Saldos_Conta_Corrente.lbl_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Saldos_Conta_Corrente.txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        If X_Pesquisa_Nome_Digitado = True Then Exit Select
                        SendKeys.Send("{TAB}")
                    End If
                Case "frm_PDV_Impressoras_Conta_Corrente_PDV_Impressoras"
                    ' frm_PDV_Impressoras has five keys, each filling a different field pair. The
                    ' four Sangria, Suprimento, Adiantamento and Recebimento keys end with the
                    ' same suffix as their control names. This first key ends in
                    ' "_PDV_Impressoras" yet fills txt_Conta_Corrente_PDV.
                    frm_PDV_Impressoras.txt_Conta_Corrente_PDV.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_PDV_Impressoras.lbl_Conta_Corrente_PDV.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_PDV_Impressoras.txt_Conta_Corrente_PDV, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_PDV_Impressoras_Conta_Corrente_Sangria_PDV"
                    ' This is the Sangria_PDV pair of frm_PDV_Impressoras, with the key suffix
                    ' equal to the control suffix.
                    frm_PDV_Impressoras.txt_Conta_Corrente_Sangria_PDV.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_PDV_Impressoras.lbl_Conta_Corrente_Sangria_PDV.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_PDV_Impressoras.txt_Conta_Corrente_Sangria_PDV, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_PDV_Impressoras_Conta_Corrente_Suprimento_PDV"
                    ' This is the Suprimento_PDV pair of the same form.
                    frm_PDV_Impressoras.txt_Conta_Corrente_Suprimento_PDV.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_PDV_Impressoras.lbl_Conta_Corrente_Suprimento_PDV.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_PDV_Impressoras.txt_Conta_Corrente_Suprimento_PDV, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_PDV_Impressoras_Conta_Corrente_Adiantamento_TEF"
                    ' This is the Adiantamento_TEF pair of the same form.
                    frm_PDV_Impressoras.txt_Conta_Corrente_Adiantamento_TEF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_PDV_Impressoras.lbl_Conta_Corrente_Adiantamento_TEF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_PDV_Impressoras.txt_Conta_Corrente_Adiantamento_TEF, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_PDV_Impressoras_Conta_Corrente_Recebimento_TEF"
                    ' This is the Recebimento_TEF pair, the last of the five frm_PDV_Impressoras
                    ' keys; all five queue the Tab unconditionally.
                    frm_PDV_Impressoras.txt_Conta_Corrente_Recebimento_TEF.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_PDV_Impressoras.lbl_Conta_Corrente_Recebimento_TEF.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_PDV_Impressoras.txt_Conta_Corrente_Recebimento_TEF, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Financeiro_Boletos_Arquivo_Retorno"
                    ' This case is a plain fill with the flag-controlled Tab.
                    frm_Financeiro_Boletos_Arquivo_Retorno.txt_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Financeiro_Boletos_Arquivo_Retorno.lbl_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Boletos_Arquivo_Retorno.txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    If X_Pesquisa_Nome_Digitado = True Then Exit Select
                    SendKeys.Send("{TAB}")
                Case "frm_Financeiro_DDA_Arquivo_Retorno"
                    ' This follows the same sequence for the DDA return-file form.
                    frm_Financeiro_DDA_Arquivo_Retorno.txt_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Financeiro_DDA_Arquivo_Retorno.lbl_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_DDA_Arquivo_Retorno.txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    If X_Pesquisa_Nome_Digitado = True Then Exit Select
                    SendKeys.Send("{TAB}")
                Case "frm_Financeiro_Conciliacao"
                    ' frm_Financeiro_Conciliacao and the manual-statement form below follow
                    ' identical steps, each on its own txt_Conta_Corrente.
                    frm_Financeiro_Conciliacao.txt_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Financeiro_Conciliacao.lbl_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Conciliacao.txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    If X_Pesquisa_Nome_Digitado = True Then Exit Select
                    SendKeys.Send("{TAB}")
                Case "frm_Financeiro_Conciliacao_Extrato_Manual"
                    ' This is the second conciliation form, filled the same way as the one above.
                    frm_Financeiro_Conciliacao_Extrato_Manual.txt_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Financeiro_Conciliacao_Extrato_Manual.lbl_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Conciliacao_Extrato_Manual.txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    If X_Pesquisa_Nome_Digitado = True Then Exit Select
                    SendKeys.Send("{TAB}")
                Case "frm_Usuarios_Acessos"
                    ' frm_Usuarios_Acessos and frm_Usuarios_Grupo_Acessos both fill
                    ' txt_Conta_Corrente/lbl_Conta_Corrente and ignore X_Pesquisa_Nome_Digitado.
                    frm_Usuarios_Acessos.txt_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Usuarios_Acessos.lbl_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Usuarios_Acessos.txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Usuarios_Grupo_Acessos"
                    ' This case matches the one above, on the group form.
                    frm_Usuarios_Grupo_Acessos.txt_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Usuarios_Grupo_Acessos.lbl_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Usuarios_Grupo_Acessos.txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Financeiro_Baixa_Titulos"
                    ' frm_Financeiro_Baixa_Titulos accepts several rows through Multi_Selecao. Its
                    ' other two keys, "_Baixa_Coletiva" and "ContaCorrenteEntrada", fill other
                    ' fields of the same form and have no multi-row test.
                    If dgv_Pesquisa.SelectedRows.Count > 1 Then
                        Multi_Selecao()
                    Else
                        ' The single-row path writes the unsuffixed field pair and honours the
                        ' flag before the Tab.
                        frm_Financeiro_Baixa_Titulos.txt_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                        frm_Financeiro_Baixa_Titulos.lbl_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Baixa_Titulos.txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        If X_Pesquisa_Nome_Digitado = True Then Exit Select
                        SendKeys.Send("{TAB}")
                    End If
                Case "frm_Financeiro_Baixa_Titulos_Baixa"
                    ' This key reaches frm_Financeiro_Baixa_Titulos_Baixa, a separate form from
                    ' frm_Financeiro_Baixa_Titulos. It applies the same conditional CD_CONTA_CTB
                    ' and DS_CONTA label extension as the daily-entries case.
                    frm_Financeiro_Baixa_Titulos_Baixa.txt_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Financeiro_Baixa_Titulos_Baixa.lbl_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    If Not IsDBNull(dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CTB").Value) Then
                        frm_Financeiro_Baixa_Titulos_Baixa.lbl_Conta_Corrente.Text = frm_Financeiro_Baixa_Titulos_Baixa.lbl_Conta_Corrente.Text & " - " & dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CTB").Value
                        frm_Financeiro_Baixa_Titulos_Baixa.lbl_Conta_Corrente.Text = frm_Financeiro_Baixa_Titulos_Baixa.lbl_Conta_Corrente.Text & ": " & dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    End If
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Baixa_Titulos_Baixa.txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    If X_Pesquisa_Nome_Digitado = True Then Exit Select
                    SendKeys.Send("{TAB}")
                Case "frm_Financeiro_Baixa_Titulos_Baixa_Coletiva"
                    ' The "_Baixa_Coletiva" key targets frm_Financeiro_Baixa_Titulos rather than
                    ' the _Baixa form. It fills txt_Conta_Corrente_Baixa, extends the label the
                    ' same way and always queues a Tab.
                    frm_Financeiro_Baixa_Titulos.txt_Conta_Corrente_Baixa.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Financeiro_Baixa_Titulos.lbl_Conta_Corrente_Baixa.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    If Not IsDBNull(dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CTB").Value) Then
                        frm_Financeiro_Baixa_Titulos.lbl_Conta_Corrente_Baixa.Text = frm_Financeiro_Baixa_Titulos.lbl_Conta_Corrente_Baixa.Text & " - " & dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CTB").Value
                        frm_Financeiro_Baixa_Titulos.lbl_Conta_Corrente_Baixa.Text = frm_Financeiro_Baixa_Titulos.lbl_Conta_Corrente_Baixa.Text & ": " & dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    End If
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Baixa_Titulos.txt_Conta_Corrente_Baixa, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Rel_Contabil"
                    ' txt_Relatorio and lbl_Relatorio are assigned before the branch, so both
                    ' paths have them set before the report helpers are called. They hold the
                    ' names of the text box and label, as strings, that the single-row path writes
                    ' directly.
                    txt_Relatorio = "txt_Conta_Corrente"
                    lbl_Relatorio = "lbl_Conta_Corrente"
                    If dgv_Pesquisa.SelectedRows.Count > 1 Then
                        ' Multi_Selecao runs first and Multi_Selecao_Relatorios second, the same
                        ' order in all three report cases.
                        Multi_Selecao()
                        Multi_Selecao_Relatorios()
                    Else
                        frm_Rel_Contabil.txt_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                        frm_Rel_Contabil.lbl_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Contabil.txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' Selecionar_Relatorios runs after the text box and label already hold the
                        ' row, and before the Tab is queued.
                        Selecionar_Relatorios()
                        SendKeys.Send("{TAB}")
                    End If
                Case "frm_Rel_Financeiro_Saida"
                    ' frm_Rel_Financeiro has two keys. This "_Saida" one writes the _Saida
                    ' controls and sets the matching _Saida names into txt_Relatorio and
                    ' lbl_Relatorio.
                    txt_Relatorio = "txt_Conta_Corrente_Saida"
                    lbl_Relatorio = "lbl_Conta_Corrente_Saida"
                    If dgv_Pesquisa.SelectedRows.Count > 1 Then
                        Multi_Selecao()
                        Multi_Selecao_Relatorios()
                    Else
                        ' The single-row path writes exactly the controls named in txt_Relatorio
                        ' and lbl_Relatorio just above.
                        frm_Rel_Financeiro.txt_Conta_Corrente_Saida.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                        frm_Rel_Financeiro.lbl_Conta_Corrente_Saida.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Financeiro.txt_Conta_Corrente_Saida, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        Selecionar_Relatorios()
                        SendKeys.Send("{TAB}")
                    End If
                Case "frm_Rel_Financeiro"
                    ' These are the same control-name strings as the frm_Rel_Contabil case, but
                    ' this branch writes them on frm_Rel_Financeiro.
                    txt_Relatorio = "txt_Conta_Corrente"
                    lbl_Relatorio = "lbl_Conta_Corrente"
                    If dgv_Pesquisa.SelectedRows.Count > 1 Then
                        Multi_Selecao()
                        Multi_Selecao_Relatorios()
                    Else
                        ' This is the single-row path for the plain frm_Rel_Financeiro key;
                        ' Selecionar_Relatorios follows the writes as in the other report cases.
                        frm_Rel_Financeiro.txt_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                        frm_Rel_Financeiro.lbl_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, frm_Rel_Financeiro.txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        Selecionar_Relatorios()
                        SendKeys.Send("{TAB}")
                    End If
                Case "frm_Financeiro_Cheques_Recebidos_Baixas_Entrada"
                    ' This is the second key for frm_Financeiro_Cheques_Recebidos_Baixas, writing
                    ' its _Entrada field pair; the Tab depends on the flag.
                    frm_Financeiro_Cheques_Recebidos_Baixas.txt_Conta_Corrente_Entrada.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Financeiro_Cheques_Recebidos_Baixas.lbl_Conta_Corrente_Entrada.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Cheques_Recebidos_Baixas.txt_Conta_Corrente_Entrada, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    If X_Pesquisa_Nome_Digitado = True Then Exit Select
                    SendKeys.Send("{TAB}")
                Case "frmAcertoFinanceiroChequesRecebidosContaCorrenteBaixa"
                    ' This applies the conditional CD_CONTA_CTB label extension to
                    ' lblContaCorrenteBaixa, with an unconditional Tab.
                    frmAcertoFinanceiroChequesRecebidos.txtContaCorrenteBaixa.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frmAcertoFinanceiroChequesRecebidos.lblContaCorrenteBaixa.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    If Not IsDBNull(dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CTB").Value) Then
                        frmAcertoFinanceiroChequesRecebidos.lblContaCorrenteBaixa.Text = frmAcertoFinanceiroChequesRecebidos.lblContaCorrenteBaixa.Text & " - " & dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CTB").Value
                        frmAcertoFinanceiroChequesRecebidos.lblContaCorrenteBaixa.Text = frmAcertoFinanceiroChequesRecebidos.lblContaCorrenteBaixa.Text & ": " & dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    End If
                    Provider_Erro(frm_Principal.ErrorProvider, frmAcertoFinanceiroChequesRecebidos.txtContaCorrenteBaixa, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frmAcertoFinanceiroRecebimentos"
                    ' The key "frmAcertoFinanceiroRecebimentos" writes into
                    ' frmAcertoFinanceiroContaCaixa; key and target form name differ.
                    frmAcertoFinanceiroContaCaixa.txt_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frmAcertoFinanceiroContaCaixa.lbl_Conta_Corrente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    If Not IsDBNull(dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CTB").Value) Then
                        frmAcertoFinanceiroContaCaixa.lbl_Conta_Corrente.Text = frmAcertoFinanceiroContaCaixa.lbl_Conta_Corrente.Text & " - " & dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CTB").Value
                        frmAcertoFinanceiroContaCaixa.lbl_Conta_Corrente.Text = frmAcertoFinanceiroContaCaixa.lbl_Conta_Corrente.Text & ": " & dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    End If
                    Provider_Erro(frm_Principal.ErrorProvider, frmAcertoFinanceiroContaCaixa.txt_Conta_Corrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frmAcertoFinanceiroTitulosTerceiros"
                    ' This applies the same label extension as the two cases above, on
                    ' frmAcertoFinanceiroTitulosTerceiros.
                    frmAcertoFinanceiroTitulosTerceiros.txtContaCorrenteBaixa.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frmAcertoFinanceiroTitulosTerceiros.lblContaCorrenteBaixa.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    If Not IsDBNull(dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CTB").Value) Then
                        frmAcertoFinanceiroTitulosTerceiros.lblContaCorrenteBaixa.Text = frmAcertoFinanceiroTitulosTerceiros.lblContaCorrenteBaixa.Text & " - " & dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CTB").Value
                        frmAcertoFinanceiroTitulosTerceiros.lblContaCorrenteBaixa.Text = frmAcertoFinanceiroTitulosTerceiros.lblContaCorrenteBaixa.Text & ": " & dgv_Pesquisa.CurrentRow.Cells("DS_CONTA").Value
                    End If
                    Provider_Erro(frm_Principal.ErrorProvider, frmAcertoFinanceiroTitulosTerceiros.txtContaCorrenteBaixa, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frmSituacaoTitulosContaCorrenteTransferencia"
                    ' This is a plain fill of the Transferencia field pair on frmSituacaoTitulos.
                    frmSituacaoTitulos.txtContaCorrenteTransferencia.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frmSituacaoTitulos.lblContaCorrenteTransferencia.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frmSituacaoTitulos.txtContaCorrenteTransferencia, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Financeiro_Baixa_TitulosContaCorrenteEntrada"
                    ' This is the third key that targets frm_Financeiro_Baixa_Titulos. It fills
                    ' txtContaCorrenteEntrada, with no multi-row test and no flag check.
                    frm_Financeiro_Baixa_Titulos.txtContaCorrenteEntrada.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Financeiro_Baixa_Titulos.lblContaCorrenteEntrada.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Financeiro_Baixa_Titulos.txtContaCorrenteEntrada, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case "frm_Forma_Pagamento"
                    ' The controls here are named txt_ContaCorrente/lbl_ContaCorrente, without the
                    ' underscore between the two words used elsewhere.
                    frm_Forma_Pagamento.txt_ContaCorrente.Text = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
                    frm_Forma_Pagamento.lbl_ContaCorrente.Text = dgv_Pesquisa.CurrentRow.Cells("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, frm_Forma_Pagamento.txt_ContaCorrente, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    SendKeys.Send("{TAB}")
                Case Else
                    ' Any key not listed, including an empty frm_Chamou or a misspelled one, ends
                    ' here. It raises SelecionouRegistroPesquisa and stores the code in
                    ' Codigo_Pesquisado, fills no control and queues no Tab.
                    SelecionouRegistroPesquisa = True
                    Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_CONTA_CORRENTE").Value
            End Select

            ' Me.Close is reached after every branch, including those that leave through Exit
            ' Select and the multi-row paths. The search form therefore closes only after its
            ' values have been written and any Tab queued.
            Me.Close()

        Catch ex As Exception
            ' Trata_Erros receives the exception message, a line break, "Natureza do Evento: " and
            ' the method name from reflection ("Selecionar" here), plus this form's Name. Because
            ' the exception skips Me.Close, the form stays open.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
