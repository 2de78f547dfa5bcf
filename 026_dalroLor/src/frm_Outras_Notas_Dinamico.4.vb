' Records the financial side of a return note: it loads the note, finds the receivable title of
' the sale it refers to, settles that title's open installments, and writes a daily
' current-account entry and an advance when the sale has nothing left open. GerarBaixaDevolucao
' drives the whole flow. ObterDadosNf runs first, and the later steps read form fields such as
' _tipoDocumentoNf, _valorTotalNf, _dataEmissaoNf and _documentoFiscalNf. The flags
' _transferenciaFinanceiraDevolucao, _baixarFinanceiraDevolucao, _baixarParcelaDevolucao and
' _baixarParcelaDevolucaoCarteiraNotaFiscal pick the path. Accounting entries go through
' SP_CONTABIL_CONTABILIZAR only when X_Contabilizar is set.
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports Mivorio.Empresarial.Dominio.Interfaces.Integradores
Imports Mivorio.Empresarial.Dominio.Entidades
Imports Mivorio.Empresarial.Dominio.Interfaces.Faturamentos
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas
Imports ContaCorrenteLancamentoDiario = Mivorio.Empresarial.Entities.Financeiro.LancamentoDiario
Imports TituloReceber = Mivorio.Empresarial.BD.Tabelas.TituloReceber

Partial Public Class frm_Outras_Notas_Dinamico

    ''' <summary>
    ''' Generates the settlement (baixa) for the return note with code codigoLancamento. Each stage
    ''' first writes a status-bar message and calls DoEvents so the text repaints while the database
    ''' work runs. The two _baixarParcela... flags are form fields, so a flag this call does not set
    ''' keeps the value left by earlier code.
    ''' </summary>
    Private Sub GerarBaixaDevolucao(codigoLancamento As Integer)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Gerando a baixa."
            Application.DoEvents()
            ' When no view row exists for the code, the user is told and nothing is written.
            Dim notaFiscal As NotasEmitidasView = New OutrasNotasRepositorio(_repositorio).ObterViewOutrasNotas(codigoLancamento)
            If (notaFiscal Is Nothing) Then
                MsgBox($"Não foi possível gerar baixa devolução do lançamento: {codigoLancamento}.", MsgBoxStyle.Information, My.Application.Info.Title)
                Return
            End If
            ' Runs before anything else reads the _...Nf fields, starting with _tipoDocumentoNf on
            ' the next line.
            ObterDadosNf(notaFiscal)
            ' FirstOrDefault gives Nothing for an unknown document type, which is why every later
            ' use goes through ?.
            Dim tipoDocumento As Mivorio.Empresarial.BD.Tabelas.TipoDocumento = _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.TipoDocumento)(Function(x) x.Codigo = _tipoDocumentoNf).FirstOrDefault
            ' Return types 1 to 4 take the referenced note's code and every other case takes the
            ' imported billing note's code. A missing document type makes the condition Nothing,
            ' which If treats as False, so it also takes the imported code.
            _codigoNotaFaturamento = If(tipoDocumento?.CodigoTipoDevolucao = 1 OrElse tipoDocumento?.CodigoTipoDevolucao = 2 OrElse tipoDocumento?.CodigoTipoDevolucao = 3 OrElse tipoDocumento?.CodigoTipoDevolucao = 4, notaFiscal.CodigoNotaReferencia, notaFiscal.CodigoNotaFaturamentoImportada)
            ' Without a numeric billing-note code the method ends silently, with no message and no
            ' writes.
            If Not IsNumeric(_codigoNotaFaturamento) Then
                Exit Sub
            End If
            Dim codigoTipoDevolucao As Integer? = tipoDocumento?.CodigoTipoDevolucao
            ' Types 3 and 4 label the counterpart "FORNECEDOR" and types 1 and 2 label it
            ' "CLIENTE". For example, type 4 gives tipoDevolucao = True and tipoNota =
            ' "FORNECEDOR".
            Dim tipoDevolucao As Boolean = (codigoTipoDevolucao = 3 OrElse codigoTipoDevolucao = 4)
            Dim tipoNota As String = If(tipoDevolucao = True, "FORNECEDOR", "CLIENTE")
            ' True for every type from 1 to 4, so supplier returns also enter this block. Any
            ' other type, or a missing one, skips all financial work.
            Dim devolucaoPorCliente As Boolean = (codigoTipoDevolucao = 1 OrElse codigoTipoDevolucao = 2 OrElse tipoDevolucao)
            If devolucaoPorCliente Then
                ' Takes the first receivable title tied to the billing note. It is Nothing when
                ' the sale has no title, and then the whole settlement block below is skipped.
                Dim codigoTituloReceberNf As Integer? = _contexto.BuscarTodosRegistros(Of TituloReceber)(Function(x) x.CodigoNotaFaturamento = _codigoNotaFaturamento).FirstOrDefault?.Codigo
                ' The current company and branch supply the current account and history code used
                ' for every return entry.
                Dim filialNf As Filial = _contexto.BuscarTodosRegistros(Of Filial)(Function(x) x.CodigoEmpresa = Codigo_Empresa AndAlso x.Codigo = Codigo_Filial).FirstOrDefault
                Dim codigoContaCorrenteDevolucao As Integer? = filialNf.CodigoContaCorrenteDevolucao
                Dim codigoHistoricoDevolucao As Integer? = filialNf.CodigoHistoricoDevolucao
                Dim gerouAdiantamentoDeTransf As Boolean = False
                Dim valorBaixasDevolucao As Double = 0
                If IsNumeric(codigoTituloReceberNf) Then
                    ' The ledger account is always looked up with the "CLIENTE" channel here. The
                    ' cash-entry path further down uses tipoNota instead.
                    Dim contaContabil As Integer = BuscaContaContabil(canal:="CLIENTE")
                    ' All three codes must be present. Otherwise no settlement, advance or message
                    ' is produced, and only the cash-entry path further down can still run.
                    If IsNumeric(codigoContaCorrenteDevolucao) = True And IsNumeric(codigoHistoricoDevolucao) = True And IsNumeric(contaContabil) = True Then
                        frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Saldo Financeiro - Devolução CR."
                        Application.DoEvents()
                        Dim codigosTipoDevolucaoPermitidos As New List(Of Integer)
                        codigosTipoDevolucaoPermitidos.Add(1)
                        codigosTipoDevolucaoPermitidos.Add(2)
                        ' For types 1 and 2 the wallet of the original sale note decides whether
                        ' installments may be settled. Types 3 and 4 fall to the Else branch and
                        ' only set the wallet flag, leaving _baixarParcelaDevolucao as it was.
                        If codigosTipoDevolucaoPermitidos.Contains(tipoDocumento?.CodigoTipoDevolucao) Then
                            Dim carteiraNotaFiscal = _contexto.BuscarTodosRegistros(Of NotaFiscal)(Function(x) x.Codigo = _codigoNotaFaturamento).FirstOrDefault
                            Dim objCarteiraDevolucao As Carteira = _contexto.BuscarTodosRegistros(Of Carteira)(Function(x) x.Codigo = carteiraNotaFiscal.CodigoCarteira).FirstOrDefault
                            'verificar se carteira permite baixar parcela na devolucao...
                            If objCarteiraDevolucao?.BaixarParcelaDevolucao Then
                                _baixarParcelaDevolucao = True
                                _baixarParcelaDevolucaoCarteiraNotaFiscal = True
                            Else
                                'não baixar a parcela apenas na devolução até criar uma configuração...HD DEV 97
                                _baixarParcelaDevolucao = False

                            End If
                        Else
                            'permite baixar parcela para outros tipos de devoluções...
                            _baixarParcelaDevolucaoCarteiraNotaFiscal = True
                        End If
                        If _transferenciaFinanceiraDevolucao = True Then
                            ' Reads every installment of the title with its balance, installment
                            ' value and title value. The code is interpolated into the SQL text.
                            Dim registrosTituloReceber = _repositorio.BuscarTodosPorQuery($"SELECT NR_PARCELA, VL_SALDO, VL_PARCELA, VL_TITULO FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE CD_LANCAMENTO = {codigoTituloReceberNf}")
                            Dim qtdParcelasComSaldo As Integer = 0
                            Dim parcelaComSaldoMenorQueNotaitemValorTotal = False
                            ' Counts installments that still have a balance. It also raises a flag
                            ' when any installment is fully paid or owes less than the note total.
                            ' For example, a total of 300 with balances 100 and 0 gives a count of
                            ' 1 and sets the flag.
                            For Each row In registrosTituloReceber
                                If row.VL_SALDO > 0 Then
                                    qtdParcelasComSaldo += 1
                                End If
                                If row.VL_SALDO = 0 OrElse row.VL_SALDO < Convert.ToDouble(_valorTotalNf) Then
                                    parcelaComSaldoMenorQueNotaitemValorTotal = True
                                End If
                            Next
                            ' Se não há parcelas em aberto, gerar adiantamento por transferência.....OS 81586
                            If qtdParcelasComSaldo = 0 AndAlso _baixarParcelaDevolucaoCarteiraNotaFiscal AndAlso registrosTituloReceber.Count > 0 Then
                                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Devolução - Caixa Diário."
                                Application.DoEvents()
                                Dim observacao As String = $"Devolucao de Venda Lancamento Nr.: {_codigoNotaFaturamento}. Lancamento de Devolucao Outras Notas Nr. {codigoLancamento} - Documento Nr.: {_documentoFiscalNf}"
                                ' The entry amount is the note total minus both freight values. It
                                ' is converted to text with any decimal comma replaced by a dot;
                                ' for example, 1000 - 50 - 0.5 becomes "949.5". Both dates are
                                ' passed as dd-MM-yyyy HH:mm:ss text, and the origin code is 15.
                                Dim codigoLancamentoDiario = _contexto.InserirERetornarId(Of ContaCorrenteLancamentoDiario)(New ContaCorrenteLancamentoDiario With {
                                                                                                .CodigoEntidade = _entidadeNf,
                                                                                                .DataCadastro = Now(),
                                                                                                .DataAtualizacao = Now(),
                                                                                                .CodigoNota = codigoLancamento,
                                                                                                .ContaEntrada = contaContabil,
                                                                                                .CodigoEmpresa = Codigo_Empresa,
                                                                                                .CodigoFilial = Codigo_Filial,
                                                                                                .CodigoContaCorrente = codigoContaCorrenteDevolucao,
                                                                                                .CodigoUsuario = Codigo_Usuario,
                                                                                                .CodigoUsuarioAtualizou = Codigo_Usuario,
                                                                                                .CodigoHistorico = codigoHistoricoDevolucao,
                                                                                                .CodigoOrigemDados = 15,
                                                                                                .DataLancamento = Format(_dataEmissaoNf, "dd-MM-yyyy HH:mm:ss"),
                                                                                                .DataContabil = Format(_dataEmissaoNf, "dd-MM-yyyy HH:mm:ss"),
                                                                                                .Observacao = observacao.Trim(),
                                                                                                .NumeroDocumento = _documentoFiscalNf,
                                                                                                .ValorEntrada = Replace(Convert.ToDouble(_valorTotalNf) - Convert.ToDouble(_valorFreteNf) - Convert.ToDouble(_valorFreteFob), ",", "."),
                                                                                                .CodigoStatusIntegracaoMivorio = 1})
                                If X_Contabilizar = True Then
                                    frm_Principal.st_Status.Text = "Aguarde... Gerando Lançamentos Contabeis - Devolução."
                                    Application.DoEvents()
                                    ' Posts the accounting for the new daily entry using the id
                                    ' returned by the insert.
                                    _contexto.ExecutarComando($"SP_CONTABIL_CONTABILIZAR {codigoLancamentoDiario}, 2, {_filialNf}, 1, 1")
                                End If
                                ' The integer code is converted to text to act as the advance's
                                ' message argument.
                                Dim mensagemNotaFiscal As String = codigoLancamento
                                GeraAdiantamentoDevolucao(mensagemNotaFiscal, CalculaSaldoADevolver(0, tipoDocumento?.SomarFreteAdiantamento), contaBancaria:="", codigoContaCorrente:=codigoContaCorrenteDevolucao, contaContabilBanco:="", True, devolucaoPorCliente:=tipoNota)
                                'se adiantou o valor... valor total da nota maior que o valor da parcela... gera somente 1 adiantamento....
                                gerouAdiantamentoDeTransf = True
                            Else
                                ' The amount still available for settlements starts at the note
                                ' total, or 0 when the total is not numeric. Each settled
                                ' installment reduces it.
                                Dim valorDisponivelParaAdiantamento As Decimal = If(IsNumeric(_valorTotalNf), Convert.ToDecimal(_valorTotalNf), 0)
                                Dim baixaDevolucao As Decimal = 0
                                Dim adiantamento As Decimal = 0
                                Dim somaDevolucaoTitulos As Double = 0
                                ' With _baixarFinanceiraDevolucao off, no installment is settled,
                                ' and the Else branch goes straight to an advance.
                                If _baixarFinanceiraDevolucao = True Then 'ON - 158207
                                    For Each row In registrosTituloReceber
                                        ' baixaDevolucao holds the installment value and
                                        ' adiantamento holds its open balance. After the loop,
                                        ' adiantamento still holds the last installment's balance,
                                        ' and that value is passed to CalculaSaldoADevolver below.
                                        baixaDevolucao = row.VL_PARCELA
                                        adiantamento = row.VL_SALDO
                                        somaDevolucaoTitulos += baixaDevolucao
                                        ' Only installments with an open balance are settled, and
                                        ' only while _baixarParcelaDevolucao allows it. Paid
                                        ' installments are summed at the end of the loop instead.
                                        If adiantamento > 0 AndAlso _baixarParcelaDevolucao Then
                                            Dim codigoBaixaDevolucao As Integer
                                            Dim inseriuBaixa As Boolean = False
                                            ' Once the note total is used up, later installments
                                            ' get no settlement row.
                                            If (valorDisponivelParaAdiantamento > 0) Then
                                                ' The item number comes from BuscaMaxItem, scoped to
                                                ' this title and installment.
                                                codigoBaixaDevolucao = _repositorio.BuscaMaxItem("CD_ITEM", "TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS", $"CD_LANCAMENTO = {codigoTituloReceberNf} AND NR_PARCELA = {row.NR_PARCELA}")

                                                frm_Principal.st_Status.Text = "Aguarde ... Gerando Baixa Título Devolução."
                                                Application.DoEvents()
                                                ' The row is written only when the wallet flag
                                                ' allows it. inseriuBaixa records whether it was, so
                                                ' accounting is posted only for rows that really
                                                ' exist.
                                                If _baixarParcelaDevolucaoCarteiraNotaFiscal Then 'somente se a parcela não estive baixada com os valores iguais...
                                                    inseriuBaixa = True
                                                    ' Each settlement pays the smaller of the
                                                    ' installment balance and the amount still
                                                    ' available. It uses origin 29 and currency 1, takes
                                                    ' the payment date from the note's issue date, and
                                                    ' writes the value with a dot as decimal separator.
                                                    _contexto.ExecutarComando("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS (CD_LANCAMENTO," &
                                                                        "       NR_PARCELA," &
                                                                        "           CD_ITEM," &
                                                                        "     CD_NOTA_EMITIDA," &
                                                                        "   CD_EMPRESA," &
                                                                        "      CD_HISTORICO," &
                                                                        "              CD_CONTA_CORRENTE," &
                                                                        "             CD_ORIGEM_DADOS," &
                                                                        "CD_MOEDA," &
                                                                        "CD_CONTA_CONTABIL," &
                                                                        "CD_USUARIO," &
                                                                        "      CD_USUARIOAT," &
                                                                        "    DT_PAGAMENTO," &
                                                                        "                                                                   DT_CADASTRO," &
                                                                        "DT_ATUALIZACAO," &
                                                                        "VL_PAGAMENTO)" &
                                                                        vbCrLf &
                                                                        $"VALUES                                                ({codigoTituloReceberNf},{row.NR_PARCELA},{codigoBaixaDevolucao},{codigoLancamento},{Codigo_Empresa},{codigoHistoricoDevolucao},{codigoContaCorrenteDevolucao},             29,       1, {contaContabil},{Codigo_Usuario},{Codigo_Usuario},CONVERT(DATETIME,'{Format(_dataEmissaoNf, "yyyy/MM/dd")}', 102),  GETDATE(),       GETDATE(),{Replace(If(Convert.ToDouble(valorDisponivelParaAdiantamento) >= Convert.ToDouble(adiantamento), adiantamento, valorDisponivelParaAdiantamento), ",", ".")})")
                                                End If
                                                ' Reduces the available amount by the full balance,
                                                ' with 0 as the floor, even when no row was written.
                                                ' For example, 300 available against balances 200
                                                ' and 150 settles 200 and then 100, leaving 0.
                                                valorDisponivelParaAdiantamento = If(Convert.ToDouble(valorDisponivelParaAdiantamento) >= Convert.ToDouble(adiantamento), Convert.ToDouble(valorDisponivelParaAdiantamento) - Convert.ToDouble(adiantamento), 0)
                                            End If
                                            If X_Contabilizar = True AndAlso inseriuBaixa Then
                                                frm_Principal.st_Status.Text = "Aguarde... Gerando Lançamentos Contabeis - Devolução."
                                                Application.DoEvents()
                                                ' Posts the settlement using the billing note with
                                                ' mode 9 when its code is numeric, and otherwise the
                                                ' title with mode 6, plus the branch, installment
                                                ' and item.
                                                _contexto.ExecutarComando($"SP_CONTABIL_CONTABILIZAR {If(IsNumeric(_codigoNotaFaturamento), $"{_codigoNotaFaturamento}, 9", $"{codigoTituloReceberNf}, 6")}, {_filialNf}, {row.NR_PARCELA}, {codigoBaixaDevolucao}")
                                            End If
                                        End If

                                        If adiantamento = 0 Then
                                            ' Installments already at zero balance add their value
                                            ' to the amount shown as financially settled in the
                                            ' messages below.
                                            valorBaixasDevolucao += row.VL_PARCELA
                                        End If
                                    Next
                                    ' The flag from the first pass over the installments decides
                                    ' whether an advance is still generated after settling.
                                    If parcelaComSaldoMenorQueNotaitemValorTotal = True Then
                                        Dim mensagemNotaFiscal As String = codigoLancamento
                                        GeraAdiantamentoDevolucao(mensagemNotaFiscal, CalculaSaldoADevolver(adiantamento, tipoDocumento?.SomarFreteAdiantamento), contaBancaria:="", codigoContaCorrente:=codigoContaCorrenteDevolucao, contaContabilBanco:="", True, devolucaoPorCliente:=tipoNota)
                                        gerouAdiantamentoDeTransf = True
                                    End If
                                    If gerouAdiantamentoDeTransf Then
                                        If Not _baixarParcelaDevolucao Then
                                            ' Shows the sum of all installment values, the amount
                                            ' already settled, and their difference. For example,
                                            ' installments of 500 and 500 with one paid give
                                            ' 1,000.00, 500.00 and 500.00.
                                            MsgBox($"O lançamento: {codigoLancamento} possui uma carteira configurada para não baixar parcela na devolução!{vbCrLf}Valor Nota Fiscal de Venda:  {Format(somaDevolucaoTitulos, "Standard")}{vbCrLf}Valor Financeiro Baixado:   {Format(valorBaixasDevolucao, "Standard")}{vbCrLf}Total Diferença:  {Format(somaDevolucaoTitulos - valorBaixasDevolucao, "Standard")}", MsgBoxStyle.Information, My.Application.Info.Title)
                                        Else
                                            'Adicionada mensagem de aviso - HD 80965
                                            MsgBox("Foi Gerado um Lançamento de Adiantamento em Transferência entre Contas Correntes," & vbCrLf &
                                                         "referente a Nota Fiscal de Devolução Atual!" & vbCrLf &
                                                         "Código Transferência: " & _codigoUltimaTransferencia, MsgBoxStyle.Information, My.Application.Info.Title)
                                        End If

                                    ElseIf Not _baixarParcelaDevolucao = True And parcelaComSaldoMenorQueNotaitemValorTotal = True Then
                                        MsgBox($"O lançamento: {codigoLancamento} possui uma carteira configurada para não baixar parcela na devolução!{vbCrLf}Valor Nota Fiscal de Venda:   {Format(somaDevolucaoTitulos, "Standard")}{vbCrLf}Valor Financeiro Baixado  :  {Format(valorBaixasDevolucao, "Standard")}{vbCrLf}Total Diferença:   {Format(somaDevolucaoTitulos - valorBaixasDevolucao, "Standard")}", MsgBoxStyle.Information, My.Application.Info.Title)
                                    End If
                                Else
                                    ' This path always generates an advance. It passes 0 as the
                                    ' first argument, as the no-open-installment path does.
                                    Dim mensagemNotaFiscal As String = codigoLancamento
                                    '196615 - Projeto
                                    GeraAdiantamentoDevolucao(mensagemNotaFiscal, CalculaSaldoADevolver(0, tipoDocumento?.SomarFreteAdiantamento), contaBancaria:="", codigoContaCorrente:=codigoContaCorrenteDevolucao, contaContabilBanco:="", True, devolucaoPorCliente:=tipoNota)
                                    'BEGIN - OS 151725 - Solicitação: bloco Else removido e substituído por If.
                                    If _baixarParcelaDevolucao = True Then
                                        MsgBox($"O lançamento: {codigoLancamento} possui uma carteira configurada para não baixar parcela na devolução!{vbCrLf}Valor Nota Fiscal de Venda:  {Format(somaDevolucaoTitulos, "Standard")}{vbCrLf}Valor Financeiro Baixado:   {Format(valorBaixasDevolucao, "Standard")}{vbCrLf}Total Diferença:  {Format(somaDevolucaoTitulos - valorBaixasDevolucao, "Standard")}", MsgBoxStyle.Information, My.Application.Info.Title)
                                    Else
                                        'Adicionada mensagem de aviso - HD 80965
                                        MsgBox("Foi Gerado um Lançamento de Adiantamento em Transferência entre Contas Correntes," & vbCrLf &
                                               "referente a Nota Fiscal de Devolução Atual!" & vbCrLf &
                                               "Código Transferência: " & _codigoUltimaTransferencia, MsgBoxStyle.Information, My.Application.Info.Title)
                                    End If
                                    'END - OS 151725 - Solicitação: bloco Else removido e substituído por If.
                                End If
                            End If
                        End If
                    End If
                End If
                ' Stays empty unless the return type is 1 or 2, so other types never reach
                ' GerarLancamentoCaixa.
                Dim adiantamentos As New List(Of Long)
                ' Runs only in transfer mode and only when this call produced no advance. That
                ' includes every case where the settlement block above was skipped.
                If _transferenciaFinanceiraDevolucao AndAlso Not gerouAdiantamentoDeTransf Then
                    If codigoTipoDevolucao = 1 OrElse codigoTipoDevolucao = 2 Then
                        ' Finds current-account daily entries already linked to the billing note.
                        adiantamentos = RetornarListaConsulta(Of Long)($"SELECT CD_LANCAMENTO FROM TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE CD_NOTA_FATURAMENTO IN ({_codigoNotaFaturamento})")
                    End If
                    If adiantamentos.Count > 0 Then
                        ' Unlike the settlement path, this lookup uses the counterpart label, so
                        ' the ledger account can differ between supplier and customer returns.
                        Dim contaContabil As String = BuscaContaContabil(canal:=tipoNota)
                        If IsNumeric(codigoContaCorrenteDevolucao) = True AndAlso IsNumeric(codigoHistoricoDevolucao) = True AndAlso IsNumeric(contaContabil) = True Then
                            ' Hands the found entries to GerarLancamentoCaixa together with the
                            ' title code, which may be Nothing here.
                            GerarLancamentoCaixa(tipoNota, codigoTituloReceberNf, codigoContaCorrenteDevolucao, adiantamentos, tipoDocumento?.SomarFreteAdiantamento, codigoLancamento)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception ends the method and is reported with the method name. Rows written
            ' before the error are not undone by this method.
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


End Class
