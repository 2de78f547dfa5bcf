' Performs the side writes of finalizing a settlement through ADODB on the shared connection
' ConexaoBd.CnBanco. It reads form state (operacaoAtual, _codigoFilial, _codigoCliente,
' txtDataRecebimento, lbl_Cod) rather than taking it as parameters. New rows are appended by
' opening an updatable recordset, calling AddNew and Update, and then reading the generated key
' with Busca_Identity right after. Statements carrying only numbers go through
' ExecutarComandoNumerico with positional markers, while lookups build their SQL by concatenating
' numeric codes. The cheque helpers return the codes of the daily entry and transfer they create,
' for GerarVinculoBaixaChequesReceber to store on the settlement's cheque row.
Imports ADODB
Imports Mivorio.Empresarial.Dominio.Entidades.AcertoFinanceiro

''' <summary>
''' What finalizing a settlement writes besides the payment rows: slip occurrences, credit limit,
''' card administrator fee, accounting, advance, cost split and the movements of redeemed cheques.
''' </summary>
Partial Public Class frmAcertoFinanceiro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs a statement whose values are all numbers, sent as parameters.
    ''' </summary>
    Private Sub ExecutarComandoNumerico(sql As String, ParamArray valores() As Double)
        ' Runs on the shared connection, so the statement takes part in whatever transaction that
        ' connection has open at the time.
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = ConexaoBd.CnBanco
        cmd.CommandType = CommandTypeEnum.adCmdText
        cmd.CommandText = sql
        ' Parameters are positional: the n-th value binds to the n-th ? marker, so a caller must
        ' pass exactly as many values as markers, in the statement's order. Integer arguments
        ' widen to Double; for example, a lancamento of 1234 is sent as 1234.0.
        For Each valor In valores
            cmd.Parameters.Append(cmd.CreateParameter("", DataTypeEnum.adDouble, ParameterDirectionEnum.adParamInput, , valor))
        Next
        cmd.Execute()
    End Sub

    ''' <summary>
    ''' When some receivable of the settlement was already sent to the bank in a remittance, asks
    ''' once whether its write-off must be sent as an occurrence too.
    ''' </summary>
    Private Function IsGerarOcorrenciaBaixaTitulosRemessaGerada(ByVal titulos As IEnumerable(Of TituloBaixa)) As Boolean
        ' Any operation other than Recebimento returns False before a single query runs.
        If operacaoAtual <> TipoOperacao.Recebimento Then Return False
        ' Any stops at the first title whose instalment has a row with X_GEROU_REMESSA = 1. With
        ' three titles where the second is flagged, only two COUNT queries run. A title with no
        ' matching row counts 0 and is passed over.
        Dim remessaGerada = titulos.Any(Function(t) retornarValorConsulta(Of Integer)(String.Format("SELECT COUNT(*) FROM TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE CD_LANCAMENTO = {0} AND NR_PARCELA = {1} AND X_GEROU_REMESSA = 1", t.CodigoLancamento, t.NumeroParcela), 0, False) > 0)
        If Not remessaGerada Then Return False
        ' One question covers the whole set: answering No returns False for every title, including
        ' any that were never sent in a remittance.
        Return MsgBox("Existem Títulos com Remessa Gerada. Gerar Ocorrência de Baixa para o Banco?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes
    End Function

    ''' <summary>
    ''' Only a title issued through a slip agreement has an occurrence to send.
    ''' </summary>
    Private Function IsGerarOcorrenciaBaixa(ByVal codigoConvenio As Integer?) As Boolean
        ' Nothing, zero and negative codes all return False; for example Nothing, 0 and -1 give
        ' False while 12 gives True.
        Return codigoConvenio.HasValue AndAlso codigoConvenio.Value > 0
    End Function

    ''' <summary>
    ''' Gives the client's credit limit back for the amount settled (SP_GERA_LIMITE_CREDITO, tipo 3
    ''' for a payment item).
    ''' </summary>
    Private Sub GerarLimiteCredito(ByVal codigoLancamento As Integer, ByVal codigoEntidade As Integer, ByVal tipo As Integer, ByVal codigoItem As Integer, ByVal numeroParcela As Integer)
        ' The status text and DoEvents let the main form repaint before the synchronous Execute
        ' holds the thread until the server answers.
        frm_Principal.st_Status.Text = "Aguarde... Gerando Limite de Crédito."
        Application.DoEvents()
        ' The procedure's argument order differs from this method's parameter order: lancamento,
        ' tipo, item and parcela, then the current user, with the entity last. Every argument
        ' travels as a Double, so reordering either list swaps values without any type error.
        ExecutarComandoNumerico("EXEC SP_GERA_LIMITE_CREDITO ?, ?, ?, ?, ?, ?", codigoLancamento, tipo, codigoItem, numeroParcela, CDbl(Codigo_Usuario), codigoEntidade)
    End Sub

    ''' <summary>
    ''' Credit limit of the clients of the redeemed cheques.
    ''' </summary>
    Private Sub AtualizarLimiteCreditoClienteCheques(ByVal cheques As IEnumerable(Of ChequeMovimentacao))
        For Each cheque In cheques
            ' Looks up each cheque's client separately. A missing row or a zero client gives 0,
            ' and that cheque touches no credit limit.
            Dim cliente = retornarValorConsulta(Of Integer)("SELECT CD_CLIENTE FROM TBL_FINANCEIRO_CHEQUES_RECEBIDOS WHERE CD_LANCAMENTO = " & cheque.CodigoLancamento, 0, False)
            ' Each cheque is passed as tipo 3, item 1, parcela 1 against its own lancamento.
            If cliente > 0 Then GerarLimiteCredito(cheque.CodigoLancamento, cliente, 3, 1, 1)
        Next
    End Sub

    ''' <summary>
    ''' For a payment form that passes the amount to a card administrator: a receivable of the net
    ''' amount against the administrator and a daily entry of the fee in the company's TEF fee
    ''' account, both linked to the settled item.
    ''' </summary>
    Private Sub GerarTarifaAdministradoraCartao(ByVal baixaTitulo As TituloBaixa, ByVal codigoItemBaixa As Integer)
        ' Without a payment form there is nothing to read, so no title or fee entry is created.
        If Not baixaTitulo.CodigoFormaPagamento.HasValue Then Exit Sub
        Dim forma As New Recordset
        forma.Open("SELECT X_GERAR_CR_ENTIDADE_TEF_NOTA_VENDA, PR_ADMINISTRADORA_TEF, CD_CARTEIRA_PDV, CD_ENTIDADE_TEF FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & baixaTitulo.CodigoFormaPagamento.Value,
                   ConexaoBd.CnBanco, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
        ' There are three ways out before anything is written: the form row is missing, its
        ' X_GERAR_CR_ENTIDADE_TEF_NOTA_VENDA flag is null or false, or CD_CARTEIRA_PDV does not
        ' hold a number. A null flag is mapped to False first because CBool cannot take DBNull.
        If forma.EOF OrElse Not CBool(If(IsDBNull(forma.Fields("X_GERAR_CR_ENTIDADE_TEF_NOTA_VENDA").Value), False, forma.Fields("X_GERAR_CR_ENTIDADE_TEF_NOTA_VENDA").Value)) OrElse Not IsNumeric(forma.Fields("CD_CARTEIRA_PDV").Value) Then
            forma.Close()
            Exit Sub
        End If
        Dim carteira = CLng(forma.Fields("CD_CARTEIRA_PDV").Value)
        Dim entidade = CLng(forma.Fields("CD_ENTIDADE_TEF").Value)
        Dim percentual = ToDouble(Convert.ToString(forma.Fields("PR_ADMINISTRADORA_TEF").Value), 0)
        forma.Close()

        ' Amount actually received: payment minus discount plus interest and fine, e.g. 100 - 5 +
        ' 2 + 1 = 98.
        Dim valorTotal = CDbl(baixaTitulo.ValorPagamento - baixaTitulo.ValorDesconto + baixaTitulo.ValorJurosMensal + baixaTitulo.ValorMultaMensal)
        ' The fee is the form's percentage rounded to cents: with 98 and 3 it is 2.94, leaving
        ' 95.06 for the administrator's title and its instalment. Math.Round uses banker's
        ' rounding by default, so 0.125 becomes 0.12.
        Dim valorTarifa = Math.Round(valorTotal * percentual / 100, 2)
        ' One server timestamp is taken once and written as DT_ATUALIZACAO on both the title and
        ' the daily entry.
        Dim dataAtual = Busca_DataHora_Servidor(4)
        ' The settled title's document number is copied to both new rows. An empty string is used
        ' when the title is not found.
        Dim documento = retornarValorConsulta(Of String)("SELECT NR_DOCUMENTO FROM TBL_FINANCEIRO_TITULOS_ARECEBER WHERE CD_LANCAMENTO = " & baixaTitulo.CodigoLancamento, "", False)

        Dim titulo As New Recordset
        ' The recordset is opened only to append one row with AddNew and Update, and its filter on
        ' CD_LANCAMENTO = 0 keeps existing rows out of the cursor.
        titulo.Open("SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER WHERE (CD_LANCAMENTO = 0)", ConexaoBd.CnBanco, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        titulo.AddNew()
        titulo.Fields("CD_USUARIO").Value = Codigo_Usuario
        titulo.Fields("CD_USUARIOAT").Value = Codigo_Usuario
        titulo.Fields("DT_ATUALIZACAO").Value = dataAtual
        titulo.Fields("CD_EMPRESA").Value = Codigo_Empresa
        titulo.Fields("CD_FILIAL").Value = _codigoFilial
        ' The title is raised against the administrator entity from the payment form, not against
        ' the settling client.
        titulo.Fields("CD_CLIENTE").Value = entidade
        titulo.Fields("CD_FORMA_PAGAMENTO").Value = baixaTitulo.CodigoFormaPagamento.Value
        titulo.Fields("CD_CARTEIRA").Value = carteira
        titulo.Fields("DT_EMISSAO").Value = CDate(txtDataRecebimento.Text)
        titulo.Fields("DT_LANCAMENTO").Value = CDate(txtDataRecebimento.Text)
        titulo.Fields("NR_DOCUMENTO").Value = documento
        titulo.Fields("VL_TITULO").Value = valorTotal - valorTarifa
        titulo.Fields("DS_ESPECIE").Value = "TEF"
        titulo.Update()
        titulo.Close()
        ' The new title's key is read straight after its insert and used for its single instalment
        ' 1, due on the server's current date and worth the same net amount.
        Dim codigoTitulo = CInt(Busca_Identity("TBL_FINANCEIRO_TITULOS_ARECEBER"))
        ExecutarComandoNumerico("INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS (CD_LANCAMENTO, CD_CARTEIRA, CD_USUARIO, CD_USUARIOAT, NR_PARCELA, DT_VENCIMENTO, VL_PARCELA) VALUES (?, ?, ?, ?, 1, CONVERT(DATE, GETDATE()), ?)",
                                codigoTitulo, carteira, CDbl(Codigo_Usuario), CDbl(Codigo_Usuario), valorTotal - valorTarifa)

        Dim contas As New Recordset
        ' The company's TEF fee account, history and ledger account are read here and copied into
        ' the daily entry. This recordset stays open until those fields are set.
        contas.Open("SELECT CD_CONTA_CORRENTE_TARIFA_TEF, CD_HISTORICO_TARIFA_TEF, CD_CONTA_CTB_TARIFA_TEF FROM TBL_EMPRESAS WHERE CD_EMPRESA = " & Codigo_Empresa,
                    ConexaoBd.CnBanco, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
        Dim diario As New Recordset
        diario.Open("SELECT * FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE (CD_LANCAMENTO = 0)", ConexaoBd.CnBanco, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        diario.AddNew()
        diario.Fields("CD_USUARIO").Value = Codigo_Usuario
        diario.Fields("CD_USUARIOAT").Value = Codigo_Usuario
        diario.Fields("DT_ATUALIZACAO").Value = dataAtual
        diario.Fields("CD_EMPRESA").Value = Codigo_Empresa
        diario.Fields("CD_FILIAL").Value = _codigoFilial
        diario.Fields("CD_ENTIDADE").Value = entidade
        diario.Fields("CD_CONTA_CORRENTE").Value = contas.Fields("CD_CONTA_CORRENTE_TARIFA_TEF").Value
        diario.Fields("CD_HISTORICO").Value = contas.Fields("CD_HISTORICO_TARIFA_TEF").Value
        diario.Fields("CD_CONTA_SAIDA").Value = contas.Fields("CD_CONTA_CTB_TARIFA_TEF").Value
        diario.Fields("DT_LANCAMENTO").Value = CDate(txtDataRecebimento.Text)
        diario.Fields("DT_CONTABIL").Value = CDate(txtDataRecebimento.Text)
        diario.Fields("NR_DOCUMENTO").Value = documento
        ' Only the fee leaves the account as VL_SAIDA; the net part is carried by the receivable
        ' created above.
        diario.Fields("VL_SAIDA").Value = valorTarifa
        diario.Fields("DS_REFERENTE").Value = "TARIFA TEF"
        diario.Update()
        diario.Close()
        contas.Close()
        Dim codigoDiario = CInt(Busca_Identity("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS"))

        ' Both new codes go to AtualizarVinculoBaixaTitulosReceber together with the settled
        ' item's code.
        AtualizarVinculoBaixaTitulosReceber(baixaTitulo, codigoItemBaixa, codigoTitulo, codigoDiario)
    End Sub

    ''' <summary>
    ''' Posts the payment item to accounting when the company accounts automatically.
    ''' </summary>
    Private Sub EfetuarContabilizacaoBaixa(ByVal baixaTitulo As TituloBaixa, ByVal codigoItemBaixa As Integer)
        ' With automatic accounting off, nothing is posted and the status bar is left unchanged.
        If Not Variaveis.X_Contabilizar Then Exit Sub
        frm_Principal.st_Status.Text = "Gerando Lançamentos Contabeis."
        Application.DoEvents()
        ' Receipts post under BaixaTitulos; every other operation posts under BaixaTitulosAPagar.
        Dim origem = If(operacaoAtual = TipoOperacao.Recebimento, jalneMex.Contabilizacao.OrigemContabilizacao.BaixaTitulos, jalneMex.Contabilizacao.OrigemContabilizacao.BaixaTitulosAPagar)
        ' The posting is keyed by lancamento, parcela and the payment item code passed in.
        Dim contabilizacao As New jalneMex.Contabilizacao.Contabilizacao(ConexaoBd.CnBanco, origem, baixaTitulo.CodigoLancamento, baixaTitulo.NumeroParcela, codigoItemBaixa)
        contabilizacao.ProcessarLancamento()
    End Sub

    ''' <summary>
    ''' The part of a payment above the title balance stays with the entity as an advance, in the
    ''' advance account of the client.
    ''' </summary>
    Private Sub GerarAdiantamentoSaidaEntidade(ByVal baixaTitulo As TituloBaixa, ByVal codigoItemBaixa As Integer)
        Dim tabela = If(operacaoAtual = TipoOperacao.Recebimento, "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS")
        ' A null balance and a missing instalment both read as 0. Only a balance below zero goes
        ' on: for example, a balance of -15 inserts an advance of 15, while 0 or 20 inserts
        ' nothing.
        Dim saldo = retornarValorConsulta(Of Double)(String.Format("SELECT ISNULL(VL_SALDO, 0) FROM {0} WHERE CD_LANCAMENTO = {1} AND NR_PARCELA = {2}", tabela, baixaTitulo.CodigoLancamento, baixaTitulo.NumeroParcela), 0, False)
        If saldo >= 0 Then Exit Sub
        Dim contaAdiantamento = ObterContaCorrenteAdiantamentoCliente()
        ' With no advance account found for _codigoCliente, nothing is inserted.
        If contaAdiantamento <= 0 Then Exit Sub
        ' The link column (CD_LCTO_CR or CD_LCTO_CP) and the flag column (X_ADTO_CLIENTE or
        ' X_ADTO_FORNECEDOR) are chosen by operation and formatted into the text. The flag is the
        ' literal 1, and VL_ENTRADA is the negated balance, so it is positive.
        ExecutarComandoNumerico(String.Format("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS (CD_CONTA_CORRENTE_ENTRADA, CD_EMPRESA, CD_ENTIDADE, CD_FILIAL, CD_ITEM, CD_LCTO_{0}, NR_PARCELA, VL_ENTRADA, DT_LANCAMENTO, {1}) VALUES (?, ?, ?, ?, ?, ?, ?, ?, CONVERT(DATE, GETDATE()), 1)",
                                              If(operacaoAtual = TipoOperacao.Recebimento, "CR", "CP"), If(operacaoAtual = TipoOperacao.Recebimento, "X_ADTO_CLIENTE", "X_ADTO_FORNECEDOR")),
                                contaAdiantamento, CDbl(Codigo_Empresa), _codigoCliente, _codigoFilial, codigoItemBaixa, baixaTitulo.CodigoLancamento, baixaTitulo.NumeroParcela, -saldo)
    End Sub

    ''' <summary>
    ''' Under a cash (2) or accrual-and-cash (3) cost regime the payment is split across the cost
    ''' centres of the instalment (origin 15 for receivables, 14 for payables).
    ''' </summary>
    Private Sub GerarDesdobramentoCustoBaixa(ByVal baixaTitulo As TituloBaixa, ByVal codigoItemBaixa As Integer, ByVal regimeApuracao As Integer)
        ' Any regime other than these two constants writes no split.
        If regimeApuracao <> REGIME_APURACAO_CUSTO_CAIXA AndAlso regimeApuracao <> REGIME_APURACAO_CUSTO_COMPETENCIA_CAIXA Then Exit Sub
        ' Numbers are passed as text through CStr and the date as the raw text box value, so
        ' Desdobra_Centro_Custo_Baixa receives them in the current culture's format.
        Dim dados As New Centro_Custo_Baixa With {
            .COD_ORIGEM = If(operacaoAtual = TipoOperacao.Recebimento, 15, 14),
            .COD_LANCAMENTO = CStr(baixaTitulo.CodigoLancamento),
            .CD_ITEM_PARCELA = CStr(codigoItemBaixa),
            .NR_PARCELA = CStr(baixaTitulo.NumeroParcela),
            .CD_FILIAL = _codigoFilial,
            .CD_CONTA_CORRENTE = CStr(baixaTitulo.CodigoContaCorrente),
            .DT_LANCAMENTO = txtDataRecebimento.Text,
            .VL_BAIXA = CStr(baixaTitulo.ValorPagamento),
            .VL_JUROS = CStr(baixaTitulo.ValorJurosMensal),
            .VL_MULTA = CStr(baixaTitulo.ValorMultaMensal),
            .VL_DESCONTO = CStr(baixaTitulo.ValorDesconto)}
        Procedures.Desdobra_Centro_Custo_Baixa(dados)
    End Sub

    ''' <summary>
    ''' The current account holding the client's advances (the entity's account flagged
    ''' X_CONTA_ADIANTAMENTO_CLIENTE), 0 when the client has none.
    ''' </summary>
    Private Function ObterContaCorrenteAdiantamentoCliente() As Integer
        ' Returns 0 when no flagged account exists. The client code comes from the form field
        ' _codigoCliente, not from a parameter.
        Return retornarValorConsulta(Of Integer)("SELECT TOP 1 CD_CONTA_CORRENTE FROM TBL_FINANCEIRO_CONTA_CORRENTE WHERE CD_ENTIDADE = " & _codigoCliente & " AND X_CONTA_ADIANTAMENTO_CLIENTE = 1", 0, False)
    End Function

    ''' <summary>
    ''' The cheque leaves the cheques-in-hand account: a daily entry (exit) of its value in the
    ''' account where the cheques are kept. Returns the entry's code.
    ''' </summary>
    Private Function GerarMovimentacaoCheque(ByVal cheque As ChequeMovimentacao, ByVal dataHora As Date) As Integer
        Dim dados As New Recordset
        dados.Open("SELECT CD_CLIENTE, NR_DOCUMENTO, VL_CHEQUE, CD_CONTA_CORRENTE FROM TBL_FINANCEIRO_CHEQUES_RECEBIDOS WHERE CD_LANCAMENTO = " & cheque.CodigoLancamento,
                   ConexaoBd.CnBanco, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
        ' A missing cheque row yields 0 and writes nothing. If that 0 is passed on to
        ' GerarVinculoBaixaChequesReceber, it is stored as the link.
        If dados.EOF Then
            dados.Close()
            Return 0
        End If
        Dim diario As New Recordset
        diario.Open("SELECT * FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE (CD_LANCAMENTO = 0)", ConexaoBd.CnBanco, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        diario.AddNew()
        diario.Fields("CD_USUARIO").Value = Codigo_Usuario
        diario.Fields("CD_USUARIOAT").Value = Codigo_Usuario
        diario.Fields("DT_ATUALIZACAO").Value = dataHora
        diario.Fields("CD_EMPRESA").Value = Codigo_Empresa
        diario.Fields("CD_FILIAL").Value = _codigoFilial
        ' Entity, account, document and value come from the cheque row, so the exit leaves the
        ' account the cheque was kept in; only the history comes from the movement object.
        diario.Fields("CD_ENTIDADE").Value = dados.Fields("CD_CLIENTE").Value
        diario.Fields("CD_CONTA_CORRENTE").Value = dados.Fields("CD_CONTA_CORRENTE").Value
        diario.Fields("CD_HISTORICO").Value = cheque.CodigoHistorico
        diario.Fields("DT_LANCAMENTO").Value = CDate(txtDataRecebimento.Text)
        diario.Fields("DT_CONTABIL").Value = CDate(txtDataRecebimento.Text)
        diario.Fields("NR_DOCUMENTO").Value = dados.Fields("NR_DOCUMENTO").Value
        diario.Fields("VL_SAIDA").Value = dados.Fields("VL_CHEQUE").Value
        ' The settlement code from lbl_Cod is appended, so the entry names the settlement that
        ' redeemed the cheque.
        diario.Fields("DS_REFERENTE").Value = "RESGATE CHEQUE - ACERTO FINANCEIRO " & lbl_Cod.Text
        diario.Update()
        diario.Close()
        dados.Close()
        ' The key is read right after the insert and returned to the caller.
        Return CInt(Busca_Identity("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS"))
    End Function

    ''' <summary>
    ''' The redeemed amount enters the settlement's receiving account: a transfer between the
    ''' cheques account and that account. Returns the transfer's code.
    ''' </summary>
    Private Function GerarTransferenciaCheque(ByVal cheque As ChequeMovimentacao, ByVal dataHora As Date) As Integer
        Dim dados As New Recordset
        dados.Open("SELECT VL_CHEQUE, CD_CONTA_CORRENTE, NR_DOCUMENTO FROM TBL_FINANCEIRO_CHEQUES_RECEBIDOS WHERE CD_LANCAMENTO = " & cheque.CodigoLancamento,
                   ConexaoBd.CnBanco, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
        If dados.EOF Then
            dados.Close()
            Return 0
        End If
        Dim transferencia As New Recordset
        transferencia.Open("SELECT * FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS WHERE (CD_LANCAMENTO = 0)", ConexaoBd.CnBanco, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        transferencia.AddNew()
        transferencia.Fields("CD_USUARIO").Value = Codigo_Usuario
        transferencia.Fields("CD_USUARIOAT").Value = Codigo_Usuario
        transferencia.Fields("DT_ATUALIZACAO").Value = dataHora
        transferencia.Fields("CD_EMPRESA").Value = Codigo_Empresa
        transferencia.Fields("CD_FILIAL").Value = _codigoFilial
        ' Money moves from the cheque's stored account to cheque.CodigoContaCorrenteEntrada for
        ' the cheque's full value.
        transferencia.Fields("CD_CONTA_CORRENTE_SAIDA").Value = dados.Fields("CD_CONTA_CORRENTE").Value
        transferencia.Fields("CD_CONTA_CORRENTE_ENTRADA").Value = cheque.CodigoContaCorrenteEntrada
        transferencia.Fields("CD_HISTORICO").Value = cheque.CodigoHistorico
        transferencia.Fields("DT_LANCAMENTO").Value = CDate(txtDataRecebimento.Text)
        transferencia.Fields("NR_DOCUMENTO").Value = dados.Fields("NR_DOCUMENTO").Value
        transferencia.Fields("VL_TRANSFERENCIA").Value = dados.Fields("VL_CHEQUE").Value
        transferencia.Fields("DS_REFERENTE").Value = "RESGATE CHEQUE - ACERTO FINANCEIRO " & lbl_Cod.Text
        transferencia.Update()
        transferencia.Close()
        dados.Close()
        ' The transfer's key is read right after its insert, just as for the daily entry.
        Return CInt(Busca_Identity("TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS"))
    End Function

    ''' <summary>
    ''' Records, on the settlement's cheque row, the movement and transfer its redemption created,
    ''' so they can be found (and undone) from the settlement.
    ''' </summary>
    Private Sub GerarVinculoBaixaChequesReceber(ByVal codigoLancamento As Integer, ByVal codigoMovimentacao As Integer, ByVal codigoTransferencia As Integer)
        ' Markers bind in order: daily entry, transfer, then the settlement code parsed from
        ' lbl_Cod, then the cheque's lancamento. CDbl on the label text throws when it is not
        ' numeric, and a 0 code from a missing cheque row is stored as is.
        ExecutarComandoNumerico("UPDATE DBO.TBL_FINANCEIRO_ACERTO_FINANCEIRO_CHEQUES SET CD_LANCAMENTO_DIARIO = ?, CD_TRANSFERENCIA = ? WHERE CD_ACERTO_FINANCEIRO = ? AND CD_LANCAMENTO = ?",
                                codigoMovimentacao, codigoTransferencia, CDbl(lbl_Cod.Text), codigoLancamento)
    End Sub

End Class
