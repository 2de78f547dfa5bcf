' Turns imported service invoices (NFS-e), stored as billing notes, into financial records.
' GerarFinanceiroParaNotasImportadas walks the note codes and picks a path by payment-method type.
' Cash-type notes go to GeraCaixa, which writes current-account daily entries, either one per note
' or one per item. Every other type goes to GerarContasAReceber, which first rebuilds the note's
' installments through GerarParcelas, then creates or reuses the receivable title and stamps the
' cash register code on it. All steps share ConexaoBd.CnBanco, the frm_Principal status bar and
' the company, branch and user values in Variaveis; most report their own errors and return False,
' so callers must check the Boolean.
Imports ADODB
Imports Mivorio.Empresarial.Entities.Compras.ImportacaoArquivo
Imports Mivorio.Empresarial.BD.Enumeradores
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Financeiro.Cadastro.FormaPagamento
Imports Mivorio.Empresarial.Dominio.Entidades.ImportacaoNfseFaturamento
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Negocios.Financeiro
Imports Mivorio.Empresarial.Entities.Faturamento.NotaFiscal
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Financeiro.Faturamento
Imports TituloReceberParcela = Mivorio.Empresarial.BD.Tabelas.TituloReceberParcela
Imports TipoPagamento = Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento

Partial Public Class frm_Importar_NFSe
    Inherits System.Windows.Forms.Form

#Region " FUNÇÕES MODULO DE IMPORTACAO "

    ''' <summary>
    ''' Rebuilds the installment rows of one billing note from the net value, which is the note
    ''' value minus retentions. Each row of the payment method's day-interval recordset becomes one
    ''' installment. Returns False after a user abort, a non-positive net value, a missing interval
    ''' setup or any reported error.
    ''' </summary>
    Public Function GerarParcelas(ByVal codigoLancamento As Integer, ByVal dadosImportacao As DadosImportacaoNfse) As Boolean

        Dim rst As ADODB.Recordset = Nothing

        Try

            ' Both codes are checked up front because they are later written into the payment and
            ' installment rows.
            If Not IsNumeric(dadosImportacao.CodigoCarteira) Then
                Throw New Exception("Carteira inválida para geração do pagamento da nota.")
            End If

            If Not IsNumeric(dadosImportacao.CodigoFormaPagamento) Then
                Throw New Exception("Forma de pagamento inválida para geração do pagamento da nota.")
            End If

            Dim lancamentoSaida = RepositorioBaseEmpresarial.ObterInstancia.
            BuscarPorQueryGerador(Of NotaFiscal)(codigoLancamento)

            If lancamentoSaida Is Nothing Then
                Throw New Exception($"A nota de faturamento {codigoLancamento} não foi localizada no repositório.")
            End If

            ' The purchase configuration for the current company and branch is needed only by the
            ' retention calculation below.
            Dim configCompras = RepositorioBaseEmpresarial.ObterInstancia.
            BuscarPorQueryGerador(Of Mivorio.Empresarial.Entities.Compras.ConfiguracoesCompras)($"CD_EMPRESA = {Variaveis.Codigo_Empresa} AND CD_FILIAL = {Variaveis.Codigo_Filial}")

            Dim valorFinanceiro As Double = Convert.ToDouble(lancamentoSaida.Valor)

            ' A zero-valued note is allowed only if the user confirms; answering No stops
            ' generation without an error message.
            If valorFinanceiro = 0 Then
                If MsgBox("Valor total do lançamento é zero. Continuar?", MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Return False
                End If
            End If

            Dim valorRetencao As Double = ObterValorRetencaoParaParcela(codigoLancamento, CStr(dadosImportacao.CodigoFormaPagamento), configCompras)

            ' Rounding after the subtraction keeps the net value at two decimals, so the split and
            ' the final sum check work on cents.
            valorFinanceiro -= valorRetencao
            valorFinanceiro = Math.Round(valorFinanceiro, 2)

            ' When retentions consume the whole value, there is nothing to split into
            ' installments, so generation stops here.
            If valorFinanceiro <= 0 Then
                MsgBox("Documento sem valor financeiro após retenções.", vbExclamation, My.Application.Info.Title)
                Return False
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando intervalos da Forma de Pagamento."
            Application.DoEvents()

            rst = ObterDiasFormaPagamento(CStr(dadosImportacao.CodigoFormaPagamento))

            If rst Is Nothing OrElse rst.RecordCount = 0 Then
                MsgBox("A Forma de Pagamento selecionada não possui intervalos financeiros configurados.", vbExclamation, My.Application.Info.Title)
                Return False
            End If

            ' The number of installments equals the number of configured intervals, one row per
            ' interval.
            Dim qtdParcelas As Integer = rst.RecordCount
            ' The payment record must exist first, because every installment row is linked to its
            ' code and the checks below filter by it.
            Dim codigoPagamentoNota As Long = GarantirPagamentoNotaFaturamento(codigoLancamento, dadosImportacao, valorFinanceiro)

            If codigoPagamentoNota <= 0 Then
                Throw New Exception($"Não foi possível registrar o pagamento da nota {codigoLancamento}.")
            End If

            ' Existing installments of the note are deleted so that a rerun replaces them instead
            ' of adding duplicates.
            ConexaoBd.CnBanco.Execute($"DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_PARCELAS WHERE CD_LANCAMENTO = {codigoLancamento}")

            ' The per-installment value is truncated to cents and the leftover goes to one
            ' installment. Example: 100.00 split into 3 gives 33.33 each (3333.33 truncated to
            ' 3333, then divided by 100), and diferenca = 100.00 − 99.99 = 0.01.
            Dim valorParcela = Math.Truncate((valorFinanceiro / qtdParcelas) * 100) / 100
            Dim diferenca = Math.Round(valorFinanceiro - (valorParcela * qtdParcelas), 2)
            ' This flag from the payment method decides whether the first or the last installment
            ' absorbs the leftover cents.
            Dim primeiraParcela = ObterGerarDiferencaPrimeiraParcela(CStr(dadosImportacao.CodigoFormaPagamento))

            Dim seqParcela As Integer = 1
            Dim metodoVencimento As String = ObterMetodoVencimentoFimSemana(CStr(dadosImportacao.CodigoFormaPagamento))

            Do While Not rst.EOF
                frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas."
                Application.DoEvents()

                Dim diferencaParcela As Double = 0

                ' AndAlso binds tighter than OrElse, so this means (first-flag and installment 1)
                ' or (no flag and last installment). With a single installment, either branch
                ' gives it the difference.
                If primeiraParcela AndAlso seqParcela = 1 OrElse Not primeiraParcela AndAlso seqParcela = qtdParcelas Then
                    diferencaParcela = diferenca
                End If

                Dim codigoCaixaParcela = CInt(rst.Fields("CD_ITEM").Value)
                Dim dias As Integer = CInt(rst.Fields("NR_DIAS").Value)
                ' The due date is the note's emission date plus the interval's day count, for
                ' example emission plus 30 for a 30-day interval.
                Dim dataPagamento As Date = lancamentoSaida.DataEmissao?.AddDays(dias)

                ' The weekend method read from the payment method is applied to the computed due
                ' date before it is stored.
                Procedures.Calcula_Vencimento_Titulo_Fim_Semana(Me, metodoVencimento, dadosImportacao.CodigoFormaPagamento.ToString(), dataPagamento)

                InserirParcelaNotaFaturamento(codigoLancamento, codigoPagamentoNota, dadosImportacao.CodigoCarteira, codigoCaixaParcela, dataPagamento, valorParcela + diferencaParcela)

                seqParcela += 1
                rst.MoveNext()
            Loop

            AtualizarQuantidadeParcelasNotaFaturamento(codigoLancamento, qtdParcelas)

            ' After the loop, the stored rows are counted and summed so that a partial write
            ' surfaces as an exception instead of a silent mismatch.
            Dim qtdeParcelasGeradas As Integer = CInt(Funcoes.Busca_Count("TBL_NOTAS_FATURAMENTO_PARCELAS", $"CD_LANCAMENTO = {codigoLancamento} AND CD_PAGAMENTO = {codigoPagamentoNota}"))

            If qtdeParcelasGeradas <> qtdParcelas Then
                Throw New Exception($"Foram esperadas {qtdParcelas} parcela(s), mas somente {qtdeParcelasGeradas} foram gravadas para a nota {codigoLancamento}.")
            End If

            Dim valorParcelado As Double = Funcoes.retornarValorConsulta(Of Double)($"SELECT ISNULL(SUM(VL_PARCELA), 0) FROM DBO.TBL_NOTAS_FATURAMENTO_PARCELAS WHERE CD_LANCAMENTO = {codigoLancamento} AND CD_PAGAMENTO = {codigoPagamentoNota}", 0, False)

            ' The tolerance is just under one cent, which absorbs floating-point noise but not a
            ' missing cent from the split.
            If Math.Abs(valorParcelado - valorFinanceiro) > 0.009 Then
                Throw New Exception($"O total das parcelas da nota {codigoLancamento} ({valorParcelado:N2}) não confere com o valor financeiro esperado ({valorFinanceiro:N2}).")
            End If

            frm_Principal.st_Status.Text = "Pronto."

            Return True

        Catch ex As Exception

            ' Any exception, including the validation ones above, is reported here and turned into
            ' False for the caller.
            TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod().Name)
            Return False

        Finally

            ' The interval recordset is closed on every exit path, including the early Return
            ' False branches.
            If rst IsNot Nothing AndAlso rst.State = ObjectStateEnum.adStateOpen Then
                rst.Close()
            End If

        End Try

    End Function

    ''' <summary>
    ''' Writes the cash-movement entries for a cash-type note. Returns True at once if the cash
    ''' movement was already generated, which lets a rerun skip notes that are already done.
    ''' </summary>
    Public Function GeraCaixa(ByVal codigoLancamento As Integer, ByVal dadosImportacao As DadosImportacaoNfse) As Boolean

        Dim rstConfigCaixa As ADODB.Recordset = Nothing

        Try

            Dim configCompras = RepositorioBaseEmpresarial.ObterInstancia.
            BuscarPorQueryGerador(Of Mivorio.Empresarial.Entities.Compras.ConfiguracoesCompras)($"CD_EMPRESA = {Variaveis.Codigo_Empresa} AND CD_FILIAL = {Variaveis.Codigo_Filial}")

            If CaixaJaGerado(codigoLancamento) Then Return True

            ' The variable is True when no item carries an accounting account; in that case one
            ' combined entry is written, otherwise one entry per item.
            Dim possuiMultiplasLinhasFinanceiro = Funcoes.Busca_Count("TBL_NOTAS_FATURAMENTO_ITENS", $"CD_LANCAMENTO = {codigoLancamento} AND CD_CONTA_CTB IS NOT NULL") = 0

            rstConfigCaixa = ObterConfiguracaoCaixa(codigoLancamento)

            ' A missing cash configuration returns False here without reporting an error, so the
            ' caller produces the message.
            If rstConfigCaixa Is Nothing OrElse rstConfigCaixa.RecordCount = 0 Then Return False

            Dim configCaixa = ValidarEObterConfiguracoesCaixa(rstConfigCaixa)

            If String.IsNullOrEmpty(configCaixa.ContaCorrente) Then Return False

            Dim codUsuario As Integer = CInt(Variaveis.Codigo_Usuario)
            Dim contaCorrenteUsuario = ObterContaCorrenteUsuario(codUsuario)
            ' A current account tied to the logged-in user takes precedence over the configured
            ' one.
            Dim contaCorrente As String = If(String.IsNullOrEmpty(contaCorrenteUsuario), configCaixa.ContaCorrente, contaCorrenteUsuario)

            If possuiMultiplasLinhasFinanceiro Then

                ProcessarLancamentoCaixaUnico(codigoLancamento, contaCorrente, configCaixa.ContaEntrada, configCaixa.Historico, codUsuario, dadosImportacao, configCompras)

            Else

                ProcessarLancamentoCaixaPorItem(codigoLancamento, contaCorrente, configCaixa.ContaEntrada, configCaixa.Historico, codUsuario)

            End If

            ' This explicit close sets the state to closed, so the Finally block does not close
            ' the recordset a second time.
            rstConfigCaixa.Close()

            frm_Principal.st_Status.Text = "Pronto."

            Return True

        Catch ex As Exception

            TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod().Name)

            Return False

        Finally

            If rstConfigCaixa IsNot Nothing AndAlso rstConfigCaixa.State = ObjectStateEnum.adStateOpen Then
                rstConfigCaixa.Close()
            End If

        End Try

    End Function

    ''' <summary>
    ''' Produces the receivable title for a term-type note. Installments are rebuilt first; if a
    ''' title already exists for the note, it is only checked and has its cash code restamped, so
    ''' reruns do not create a second title.
    ''' </summary>
    Public Function GerarContasAReceber(ByVal codigoLancamento As Integer, ByVal dadosImportacao As DadosImportacaoNfse) As Boolean

        Try

            ' VerificaFormaPagamento returns True when the method's payment-type code is 0, and
            ' such methods are rejected for receivables.
            If VerificaFormaPagamento(dadosImportacao.CodigoFormaPagamento) Then
                Throw New Exception("Forma de pagamento não configurada para gerar contas a receber.")
            End If

            frm_Principal.st_Status.Text = "Aguarde... Registrando pagamento e parcelas da nota de faturamento."
            Application.DoEvents()

            If Not GerarParcelas(codigoLancamento, dadosImportacao) Then
                Throw New Exception("Não foi possível registrar o pagamento e as parcelas da nota de faturamento.")
            End If

            ' The payment code is read again from the table, instead of being passed back from
            ' GerarParcelas, to confirm the row was actually persisted.
            Dim codigoPagamentoNota As Long = ObterCodigoPagamentoNotaFaturamento(codigoLancamento)

            If codigoPagamentoNota <= 0 Then
                Throw New Exception($"O pagamento da nota {codigoLancamento} não foi registrado em TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO.")
            End If

            If Funcoes.Busca_Count("TBL_NOTAS_FATURAMENTO_PARCELAS", $"CD_LANCAMENTO = {codigoLancamento} AND CD_PAGAMENTO = {codigoPagamentoNota}") <= 0 Then
                Throw New Exception($"A nota {codigoLancamento} não possui parcelas vinculadas ao pagamento {codigoPagamentoNota}.")
            End If

            ' A positive code means a title already exists, so only its installments are verified
            ' and creation is skipped.
            Dim codigoTituloReceber As Long = ObterIdTituloAReceberGerado(codigoLancamento)

            If codigoTituloReceber > 0 Then

                Dim qtdeParcelasTitulo As Long = Funcoes.Busca_Count("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", $"CD_LANCAMENTO = {codigoTituloReceber}")

                If qtdeParcelasTitulo <= 0 Then
                    Throw New Exception($"O título {codigoTituloReceber} da nota {codigoLancamento} existe, mas não possui parcelas.")
                End If

                AtualizarCodigoCaixa(codigoTituloReceber, TipoPagamento.Receber, dadosImportacao)

                Return True

            End If

            frm_Principal.st_Status.Text = "Aguarde... Gerando contas a receber."
            Application.DoEvents()

            ' Credit-limit movement is switched off for titles created from imported notes.
            If Not GerarFinanceiro(codigoLancamento, False) Then
                Throw New Exception("Falha ao gerar contas a receber.")
            End If

            ' The title is looked up again after generation because GerarFinanceiro reports only
            ' success, not the new code.
            Dim codigoTituloGerado As Long = ObterIdTituloAReceberGerado(codigoLancamento)

            If codigoTituloGerado <= 0 Then
                Throw New Exception($"O financeiro foi processado, mas nenhum título a receber foi criado para a nota {codigoLancamento}.")
            End If

            Dim qtdeParcelasTituloGerado As Integer = CInt(Funcoes.Busca_Count("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", $"CD_LANCAMENTO = {codigoTituloGerado}"))

            If qtdeParcelasTituloGerado <= 0 Then
                Throw New Exception($"O título {codigoTituloGerado} foi criado para a nota {codigoLancamento}, mas suas parcelas não foram geradas.")
            End If

            AtualizarCodigoCaixa(codigoTituloGerado, TipoPagamento.Receber, dadosImportacao)

            frm_Principal.st_Status.Text = "Pronto. Títulos Gerados com Sucesso."

            Return True

        Catch ex As Exception

            TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod().Name)

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Returns True only when the method's CD_TIPO_PAGAMENTO is 0. If no row is found, reading a
    ''' field at EOF raises an error, which is reported, and the function keeps its default of
    ''' False.
    ''' </summary>
    Public Function VerificaFormaPagamento(ByVal CodigoFormaPagamento As Long) As Boolean

        Dim Recordset As ADODB.Recordset
        Dim SQL As String
        VerificaFormaPagamento = False

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Parcelas."
            Application.DoEvents()

            Recordset = New ADODB.Recordset

            With Recordset
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            SQL = "SELECT CD_TIPO_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & CodigoFormaPagamento

            Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Recordset, SQL)

            SQL = String.Empty

            If Recordset.Fields("CD_TIPO_PAGAMENTO").Value = 0 Then
                VerificaFormaPagamento = True
            Else
                VerificaFormaPagamento = False
            End If

            Call Recordset.Close()

            Recordset = Nothing

            frm_Principal.st_Status.Text = "Pronto."

            Exit Function

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        Finally

            If Recordset IsNot Nothing AndAlso Recordset.State = ObjectStateEnum.adStateOpen Then
                Recordset.Close()
            End If

        End Try

    End Function

    ''' <summary>
    ''' Wraps the note's financial service so that its exceptions are reported through Trata_Erros
    ''' and become False instead of propagating.
    ''' </summary>
    Private Function GerarFinanceiro(ByVal codigoLancamento As Integer, movimentaLimiteCredito As Boolean) As Boolean

        Try

            Dim financeiroLancamentoFiscalServico As FinanceiroLancamentoFiscalServico = New FinanceiroNotaFiscalServico(RepositorioBaseEmpresarial.ObterInstancia, codigoLancamento)

            financeiroLancamentoFiscalServico.GerarFinanceiro(movimentaLimiteCredito)

            Return True

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

            Return False

        End Try

    End Function

    ''' <summary>
    ''' The meaning of codigoLancamento depends on the type: for ALancamento it is a daily-entry
    ''' code, otherwise it is a receivable-title code. The default cash register comes from the
    ''' logged-in user's cash history, and a missing register leaves the code Nothing.
    ''' </summary>
    Private Sub AtualizarCodigoCaixa(ByVal codigoLancamento As Long, ByVal tipoLancamento As TipoPagamento, ByVal dadosImportacao As DadosImportacaoNfse)

        Dim caixaPadrao = _repositorioFinanceiro.ObterHistoricoCaixa(_repositorioUsuario.ObterUsuario(CInt(Variaveis.Codigo_Usuario)), 0)

        If tipoLancamento = TipoPagamento.ALancamento Then

            Dim lancDiario = _repositorioFinanceiro.ObterLancamentoDiario(CInt(codigoLancamento))

            If lancDiario IsNot Nothing Then

                lancDiario.CodigoCaixa = caixaPadrao?.Codigo

                _repositorioFinanceiro.AtualizarEntidade(Of LancamentoDiario)(lancDiario, "")

            End If

        Else

            ' For titles, stamping happens only when the portfolio exists and shows cash opening
            ' and closing; otherwise the installments are left unchanged.
            If Not IsNumeric(dadosImportacao.CodigoCarteira) Then Exit Sub

            Dim carteira = _repositorioFinanceiro.ObterCarteira(dadosImportacao.CodigoCarteira)

            If carteira Is Nothing OrElse carteira.ExibirAberturaFechamentoCaixa = False Then Exit Sub

            ' Every installment of the title receives the same register code and is saved one by
            ' one.
            For Each parcela In _repositorioFinanceiro.ObterTodasParcelasTituloAReceber(CInt(codigoLancamento))

                parcela.CodigoCaixa = caixaPadrao?.Codigo

                _repositorioFinanceiro.AtualizarEntidade(Of TituloReceberParcela)(parcela, "")

            Next

        End If

    End Sub

    ''' <summary>
    ''' Processes the notes in order and stops at the first failure. Notes already processed keep
    ''' their records, and the failing note's error is reported once, here, tagged with its code.
    ''' </summary>
    Private Function GerarFinanceiroParaNotasImportadas(ByVal listaCodigosLancamento As List(Of Integer), ByVal dadosImportacao As DadosImportacaoNfse) As Boolean

        For Each codigoLancamento In listaCodigosLancamento

            Try

                frm_Principal.st_Status.Text = $"Aguarde... Gerando financeiro para a nota {codigoLancamento}."
                Application.DoEvents()

                ' The payment-method type is the same for every note because it comes from the
                ' shared import data, but it is read again on each pass.
                Dim tipoFormaPagamento = ObterTipoPagamento(CStr(dadosImportacao.CodigoFormaPagamento))

                ' Term methods are checked for day intervals before anything is written, so a bad
                ' setup fails without touching the note.
                If tipoFormaPagamento = ETipoPagamento.APrazo Then
                    Dim itensPagto = Funcoes.Busca_Count("TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS", $"CD_FORMA_PAGAMENTO = {dadosImportacao.CodigoFormaPagamento}")

                    If itensPagto <= 0 Then
                        Throw New Exception("A Forma de Pagamento selecionada não possui intervalos financeiros configurados. As parcelas não podem ser geradas.")
                    End If
                End If

                If tipoFormaPagamento = ETipoPagamento.AVista Then
                    If Not GeraCaixa(codigoLancamento, dadosImportacao) Then
                        Throw New Exception($"Não foi possível gerar o movimento de caixa para a nota {codigoLancamento}.")
                    End If
                Else
                    If Not GerarContasAReceber(codigoLancamento, dadosImportacao) Then
                        Throw New Exception($"Não foi possível concluir o contas a receber da nota {codigoLancamento}.")
                    End If
                End If

                ' Cost-center distribution runs only when the panel is shown and a numeric cost
                ' center is typed. A non-numeric account or work code is sent as 0.
                If pnlCentrodeCusto.Visible AndAlso IsNumeric(txtCentroCusto.Text) Then Procedures.Gera_Desdobramento_Custos_Automatico(2, codigoLancamento, If(IsNumeric(txtContaGerencial.Text), txtContaGerencial.Text, 0), If(IsNumeric(txtCentroCusto.Text), CInt(txtCentroCusto.Text), 0), If(IsNumeric(txtObra.Text), CInt(txtObra.Text), 0))

            Catch ex As Exception

                TratarErro(ex, $"{System.Reflection.MethodBase.GetCurrentMethod().Name} - Nota: {codigoLancamento}")

                frm_Principal.st_Status.Text = "Falha na geração do financeiro."

                Return False

            End Try

        Next

        frm_Principal.st_Status.Text = "Pronto."

        Return True

    End Function

    ''' <summary>
    ''' Turns a Nothing or empty result from the material repository into an empty string, so
    ''' callers can test with a single check.
    ''' </summary>
    Private Function ObterCodigoServicoSistema(ByVal codigoMaterialArquivo As String, ByVal CodigoCliente As String) As String

        Dim codigoServico = _materialRepositorio.ObterCodigoServicoSistema(codigoMaterialArquivo)

        If Not String.IsNullOrEmpty(codigoServico) Then Return codigoServico

        Return ""

    End Function

    ''' <summary>
    ''' Writes one daily entry per note item. An item's own history or accounting account replaces
    ''' the defaults only when the column is not DBNull.
    ''' </summary>
    Private Sub ProcessarLancamentoCaixaPorItem(ByVal codigoLancamento As Integer, ByVal contaCorrente As String, ByVal contaEntradaDefault As String, ByVal historicoDefault As String, ByVal codUsuario As Integer)

        Dim rstItens = ObterItensParaLancamentoCaixa(codigoLancamento)

        If rstItens Is Nothing OrElse rstItens.RecordCount = 0 Then Exit Sub

        Try

            Do While Not rstItens.EOF

                Dim historicoItem As String = If(IsDBNull(rstItens.Fields("CD_HISTORICO").Value), historicoDefault, rstItens.Fields("CD_HISTORICO").Value.ToString())
                Dim contaItem As String = If(IsDBNull(rstItens.Fields("CD_CONTA_CTB").Value), contaEntradaDefault, rstItens.Fields("CD_CONTA_CTB").Value.ToString())
                Dim codigoItem As Integer = CInt(rstItens.Fields("CD_ITEM").Value)

                ' The item values are copied by an INSERT ... SELECT from the items view, filtered
                ' to the single current item.
                Dim SQL = "INSERT INTO DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS(CD_ENTIDADE, " &
                           "CD_CONTA_SAIDA, " &
                           "CD_ORIGEM_DADOS, " &
                           "CD_EMPRESA, " &
                           "CD_FILIAL, " &
                           "CD_CONTA_CORRENTE, " &
                           "CD_USUARIO, " &
                           "CD_USUARIOAT, " &
                           "CD_HISTORICO, " &
                           "DT_LANCAMENTO, " &
                           "DT_CONTABIL, " &
                           "DT_CADASTRO, " &
                           "DT_ATUALIZACAO, " &
                           "DS_REFERENTE, " &
                           "DS_OBS, " &
                           "NR_DOCUMENTO, " &
                           "VL_SAIDA, " &
                           "CD_ENTRADA_COMPRA) " &
                           $"SELECT CD_CLIENTE, {contaItem}, {16}, CD_EMPRESA, CD_FILIAL, {contaCorrente}, {codUsuario}, {codUsuario}, {historicoItem}, DT_ENTRADA, DT_ENTRADA, GETDATE(), GETDATE(), 'Lancamento Automático Nota de Entrada a Vista', DS_OBS_NF, NR_DOCUMENTO, VL_TOTAL_ITEM, CD_ENTRADA FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS WHERE CD_ENTRADA = {codigoLancamento} AND CD_ITEM = {codigoItem}"

                ConexaoBd.CnBanco.Execute(SQL)

                ' The identity is read right after each insert so that accounting posts the entry
                ' just created.
                Dim codigoLanDiario = Funcoes.Busca_Identity("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS")

                If Variaveis.X_Contabilizar Then
                    ConexaoBd.CnBanco.Execute($"SP_CONTABIL_CONTABILIZAR {codigoLanDiario}, 2, {Variaveis.Codigo_Filial}, 1, 1")
                End If

                rstItens.MoveNext()

            Loop

        Finally
            ' The items recordset is closed even if an insert or the accounting procedure throws.
            rstItens.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Writes one combined daily entry for the whole note, stamps its cash register, lowers the
    ''' amount by retentions and only then posts accounting and cost distribution. This order
    ''' ensures accounting sees the net amount.
    ''' </summary>
    Private Sub ProcessarLancamentoCaixaUnico(ByVal codigoLancamento As Integer, ByVal contaCorrente As String, ByVal contaEntrada As String, ByVal historico As String, ByVal codUsuario As Integer, ByVal dadosImportacao As DadosImportacaoNfse, ByVal configCompras As Mivorio.Empresarial.Entities.Compras.ConfiguracoesCompras)

        Dim SQL = "INSERT INTO DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS(CD_ENTIDADE, " &
                       "CD_CONTA_SAIDA, " &
                       "CD_ORIGEM_DADOS, " &
                       "CD_EMPRESA, " &
                       "CD_FILIAL, " &
                       "CD_CONTA_CORRENTE, " &
                       "CD_USUARIO, " &
                       "CD_USUARIOAT, " &
                       "CD_HISTORICO, " &
                       "DT_LANCAMENTO, " &
                       "DT_CONTABIL, " &
                       "DT_CADASTRO, " &
                       "DT_ATUALIZACAO, " &
                       "DS_REFERENTE, " &
                       "DS_OBS, " &
                       "NR_DOCUMENTO, " &
                       "VL_SAIDA, " &
                       "CD_ENTRADA_COMPRA) " &
                       $"SELECT CD_FORNECEDOR, {contaEntrada}, {16}, CD_EMPRESA, CD_FILIAL, {contaCorrente}, {codUsuario}, {codUsuario}, {historico}, DT_ENTRADA, DT_ENTRADA, GETDATE(), GETDATE(), 'Lancamento Automático Nota de Entrada a Vista', DS_OBS, NR_DOCUMENTO, VL_TOTAL, CD_ENTRADA FROM DBO.SEL_GERA_CAIXA_COMPRA_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = {codigoLancamento}"

        ConexaoBd.CnBanco.Execute(SQL)

        Dim codigoLanDiario = Funcoes.Busca_Identity("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS")

        AtualizarCodigoCaixa(codigoLanDiario, TipoPagamento.ALancamento, dadosImportacao)

        ' Retention is calculated with the same helper GerarParcelas uses, so the cash and
        ' installment paths deduct the same amount.
        Dim valorRetencao As Double = ObterValorRetencaoParaParcela(codigoLancamento, CStr(dadosImportacao.CodigoFormaPagamento), configCompras)

        If valorRetencao > 0 Then
            ' Replacing the comma keeps the number valid in SQL when the culture's decimal
            ' separator is a comma. Example: 12,5 becomes 12.5.
            ConexaoBd.CnBanco.Execute($"UPDATE DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS SET VL_SAIDA = VL_SAIDA - {Replace(valorRetencao.ToString(), ",", ".")} WHERE CD_LANCAMENTO = {codigoLanDiario}")
        End If

        If Variaveis.X_Contabilizar Then
            ConexaoBd.CnBanco.Execute($"SP_CONTABIL_CONTABILIZAR {codigoLanDiario}, 2, {Variaveis.Codigo_Filial}, 1, 1")
        End If

        ' Cost distribution runs last, on the final net entry.
        Call Procedures.Gera_Desdobramento_Automatico(Me, CInt(codigoLanDiario))

    End Sub

#End Region

End Class
