' Posts the money side of a return note using the fields ObterDadosNf fills: _entidadeNf,
' _filialNf, _documentoFiscalNf, _dataEmissaoNf and the two freights. ObterDadosNf must therefore
' have run for the same note first, or these methods work on default values. GerarLancamentoCaixa
' sums the sale's cash entries, takes off the freights and passes the rest to
' GeraAdiantamentoDevolucao. GeraAdiantamentoDevolucao writes a current-account transfer,
' optionally an advance row pointing at it, and can start accounting for the new transfer.
' Documento_NotaFiscal is separate: it numbers a pending note from its series counter and marks it
' billed.
Imports LinqToDB.Data
Imports Mivorio.Empresarial.BD

Partial Public Class frm_Outras_Notas_Dinamico

    ''' <summary>
    ''' The accounting account of the note's entity (TBL_ENTIDADES_CONTA_CONTABEIS): CD_CONTA_CTB_FOR
    ''' for the "FORNECEDOR" channel, else CD_CONTA_CTB_CLI. Nothing when it has none.
    ''' </summary>
    Private Function BuscaContaContabil(ByVal canal As String) As String
        ' Only the exact text "FORNECEDOR" selects the supplier column; any other channel,
        ' including Nothing or another letter case, reads the client column. The column name comes
        ' only from these two literals, while entity and company go in as parameters.
        Dim coluna As String = If(canal = "FORNECEDOR", "CD_CONTA_CTB_FOR", "CD_CONTA_CTB_CLI")
        Using contexto As New BancoContexto()
            ' IS NOT NULL skips rows whose chosen column is empty, and FirstOrDefault gives
            ' Nothing when no row is left.
            Return contexto.Query(Of String)("SELECT CAST(" & coluna & " AS VARCHAR(30)) FROM DBO.TBL_ENTIDADES_CONTA_CONTABEIS WHERE CD_ENTIDADE = @entidade AND CD_EMPRESA = @empresa AND " & coluna & " IS NOT NULL",
                                             New DataParameter("entidade", _entidadeNf), New DataParameter("empresa", CLng(Codigo_Empresa))).FirstOrDefault()
        End Using
    End Function

    ''' <summary>
    ''' Returns money of the return note to its entity: a transfer from the branch's return account
    ''' (codigoContaCorrente) into the entity's account (contaBancaria, or the entity's own current
    ''' account when empty) and, when adiantamento, the advance row (TBL_ENTIDADES_ADIANTAMENTOS) that
    ''' points at it. The transfer's code is kept in _codigoUltimaTransferencia.
    ''' </summary>
    Private Sub GeraAdiantamentoDevolucao(ByVal codigoLancamento As String, ByVal valor As Object, ByVal contaBancaria As String, ByVal codigoContaCorrente As Integer?,
                                          ByVal contaContabilBanco As String, ByVal adiantamento As Boolean, ByVal devolucaoPorCliente As String)
        ' Returns with no message when the value is not numeric, is zero or negative (for example
        ' when the freights exceed the entries), or when no outgoing account was given.
        If Not IsNumeric(valor) OrElse CDbl(valor) <= 0 OrElse Not codigoContaCorrente.HasValue Then Exit Sub
        Using contexto As New BancoContexto()
            ' A blank incoming account falls back to the entity's own current account; with
            ' several rows, FirstOrDefault takes the first the query returns.
            If Trim(contaBancaria) = "" Then
                contaBancaria = contexto.Query(Of String)("SELECT CAST(CD_CONTA_CORRENTE AS VARCHAR(20)) FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE WHERE CD_ENTIDADE = @entidade",
                                                          New DataParameter("entidade", _entidadeNf)).FirstOrDefault()
            End If
            ' Catches both a lookup that found nothing and a given account that is not a number,
            ' so the CLng calls below only see numeric text.
            If Not IsNumeric(contaBancaria) Then
                MsgBox("Conta Corrente de Adiantamento não Cadastrada para Entidade Atual!" & vbNewLine & "Lançamento de Adiantamento em Transferência entre Contas Correntes não pode ser Gerado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            Dim referente As String = If(adiantamento, "Adiantamento Referente NF Devolução Nr. " & _documentoFiscalNf & " - Lancamento: " & codigoLancamento, "Devolução de Caixa Lancamento: " & codigoLancamento)
            ' The INSERT and SELECT SCOPE_IDENTITY run as one batch, so the value returned is this
            ' transfer's identity. The operation is 3 for an advance and 1 otherwise, and the
            ' transfer is dated on the note's issue date.
            _codigoUltimaTransferencia = contexto.Query(Of Integer)(
                "INSERT INTO DBO.TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS (CD_USUARIO, CD_USUARIOAT, CD_EMPRESA, CD_ENTIDADE, CD_FILIAL, CD_CONTA_CORRENTE_SAIDA, CD_CONTA_CORRENTE_ENTRADA, CD_ORIGEM_DADOS, CD_OPERACAO, DT_TRANSFERENCIA, NR_DOCUMENTO, DS_REFERENTE, DS_OBS, VL_TRANSFERENCIA, DT_ATUALIZACAO) " &
                "VALUES (@usuario, @usuario, @empresa, @entidade, @filial, @saida, @entrada, 40, @operacao, @data, @documento, @referente, @referente, @valor, GETDATE()); SELECT CAST(SCOPE_IDENTITY() AS INT)",
                New DataParameter("usuario", CLng(Codigo_Usuario)), New DataParameter("empresa", CLng(Codigo_Empresa)), New DataParameter("entidade", _entidadeNf),
                New DataParameter("filial", _filialNf), New DataParameter("saida", codigoContaCorrente.Value), New DataParameter("entrada", CLng(contaBancaria)),
                New DataParameter("operacao", If(adiantamento, 3, 1)), New DataParameter("data", _dataEmissaoNf), New DataParameter("documento", _documentoFiscalNf),
                New DataParameter("referente", referente), New DataParameter("valor", CDbl(valor))).FirstOrDefault()
            ' The advance row is written only for an advance and links back through
            ' CD_LCTO_TRANSFERENCIA. Its entrada column takes the branch account and its saida
            ' column the entity's account, the reverse of the transfer's columns.
            If adiantamento Then
                ' X_ADTO_CLIENTE is True for every devolucaoPorCliente value except exactly
                ' "FORNECEDOR".
                contexto.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS (CD_ENTIDADE, CD_CONTA_CORRENTE_ENTRADA, CD_CONTA_CORRENTE_SAIDA, CD_EMPRESA, CD_FILIAL, VL_ENTRADA, DT_LANCAMENTO, CD_LCTO_TRANSFERENCIA, DS_REFERENTE, X_ADTO_CLIENTE) " &
                                 "VALUES (@entidade, @saida, @entrada, @empresa, @filial, @valor, @data, @transferencia, @referente, @cliente)",
                                 New DataParameter("entidade", _entidadeNf), New DataParameter("saida", codigoContaCorrente.Value), New DataParameter("entrada", CLng(contaBancaria)),
                                 New DataParameter("empresa", CLng(Codigo_Empresa)), New DataParameter("filial", _filialNf), New DataParameter("valor", CDbl(valor)),
                                 New DataParameter("data", _dataEmissaoNf), New DataParameter("transferencia", _codigoUltimaTransferencia), New DataParameter("referente", referente),
                                 New DataParameter("cliente", devolucaoPorCliente <> "FORNECEDOR"))
            End If
        End Using
        ' Runs after the context is closed, on ConexaoBd.CnBanco, with the transfer code written
        ' into the command text. This point is reached only after the transfer INSERT, so
        ' _codigoUltimaTransferencia is this call's transfer.
        If X_Contabilizar Then ConexaoBd.CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & _codigoUltimaTransferencia & ", 4, " & _filialNf & ", 1, 1")
    End Sub

    ''' <summary>
    ''' The cash entries of the sale (adiantamentos) are returned to the entity: their total, less the
    ''' freight as the document type sets (CalculaSaldoADevolver), goes back as an advance.
    ''' </summary>
    Private Sub GerarLancamentoCaixa(ByVal tipoNota As String, ByVal codigoTituloReceber As Integer?, ByVal codigoContaCorrente As Integer?, ByVal adiantamentos As List(Of Long),
                                     ByVal somarFreteAdiantamento As Boolean?, ByVal codigoLancamento As Integer)
        frm_Principal.st_Status.Text = "Aguarde... Abrindo Lançameto Caixa."
        Application.DoEvents()
        Dim valorEntradas As Decimal
        Using contexto As New BancoContexto()
            ' SUM over no matching rows gives NULL, which GetValueOrDefault turns into 0.
            valorEntradas = contexto.Query(Of Decimal?)("SELECT SUM(VL_ENTRADA) FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE CD_LANCAMENTO IN (" & String.Join(",", adiantamentos) & ")").FirstOrDefault().GetValueOrDefault()
        End Using
        If valorEntradas <= 0 Then Exit Sub
        ' Example: entries 1000, FOB freight 50, note freight 30. With somarFreteAdiantamento
        ' False the amount is 1000 − 50 − 30 = 920; with True the note freight is kept and it is
        ' 950. Nothing counts as False.
        Dim valorDevolver As Double = Convert.ToDouble(valorEntradas) - Convert.ToDouble(_valorFreteFob) - If(somarFreteAdiantamento.GetValueOrDefault(), 0R, Convert.ToDouble(_valorFreteNf))
        ' Always sent as an advance with a blank incoming account, so the entity's own current
        ' account receives it; tipoNota decides X_ADTO_CLIENTE.
        GeraAdiantamentoDevolucao(CStr(codigoLancamento), valorDevolver, "", codigoContaCorrente, "", True, tipoNota)
    End Sub

    ''' <summary>
    ''' Bills a pending note of the grid: numbers it in its series (NR_ULTIMA_NOTA + 1) unless it already
    ''' has a number, and sets it billed (status 2). X_NFe / X_NFSe: the billing precedes the electronic document.
    ''' </summary>
    Private Sub Documento_NotaFiscal(ByVal X_NFe As Boolean, ByVal X_NFSe As Boolean, ByVal Cod_Lancamento As Object)
        Try
            Dim codigoNota As Long = CLng(Cod_Lancamento)
            Using contexto As New BancoContexto()
                ' The row comes back as an array in a fixed order (0 series, 1 branch, 2 document
                ' number, 3 status), and the indexes below rely on it.
                Dim nota = contexto.Query(Of Object())(Function(r) New Object() {r("CD_SERIE_NF"), r("CD_FILIAL"), r("NR_DOCUMENTO"), r("CD_STATUS")},
                                                       "SELECT CD_SERIE_NF, CD_FILIAL, NR_DOCUMENTO, CD_STATUS FROM DBO.TBL_NOTAS_EMITIDAS WHERE CD_NOTA = @nota",
                                                       New DataParameter("nota", codigoNota)).FirstOrDefault()
                ' A missing note, or one already at status 2, is left as is, so a second call for
                ' the same note does nothing; a null status reads as 0 through Val.
                If nota Is Nothing OrElse Val(nota(3).ToString()) = 2 Then Exit Sub
                ' Only a note without a numeric document number is numbered; one already numbered
                ' goes straight to the status change.
                If Not IsNumeric(nota(2)) Then
                    ' A function rather than an array, so the series read and the series update
                    ' each get new parameter objects.
                    Dim parametrosSerie = Function() {New DataParameter("serie", CLng(nota(0))), New DataParameter("empresa", CLng(Codigo_Empresa)), New DataParameter("filial", CLng(nota(1)))}
                    ' ISNULL turns a series with no last number into 0, while a missing series row
                    ' for this company and branch gives Nothing. Example: last number 41 gives
                    ' document 42, and a null last number gives 1.
                    Dim ultima = contexto.Query(Of Long?)("SELECT ISNULL(NR_ULTIMA_NOTA, 0) FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = @serie AND CD_EMPRESA = @empresa AND CD_FILIAL = @filial", parametrosSerie()).FirstOrDefault()
                    If Not ultima.HasValue Then
                        MsgBox("Série da Nota Fiscal Informada no Lançamento " & codigoNota & " não está Vinculada a Filial Atual", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    End If
                    Dim numeroDocumento As Long = ultima.Value + 1
                    ' The duplicate check comes before any write, so a clash leaves both the note
                    ' and the series counter unchanged.
                    If Busca_Duplicidade_Lancamento_Serie(nota(0), numeroDocumento, "NFO", codigoNota, Codigo_Empresa, nota(1)) Then
                        Exibe_Duplicidade_Lancamento_Serie(nota(0), numeroDocumento, "NFO", codigoNota, Codigo_Empresa, nota(1))
                        Exit Sub
                    End If
                    contexto.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET NR_DOCUMENTO = @numero WHERE CD_NOTA = @nota", New DataParameter("numero", numeroDocumento), New DataParameter("nota", codigoNota))
                    contexto.Execute("UPDATE DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS SET NR_ULTIMA_NOTA = @numero WHERE CD_SERIE = @serie AND CD_EMPRESA = @empresa AND CD_FILIAL = @filial",
                                     {New DataParameter("numero", numeroDocumento)}.Concat(parametrosSerie()).ToArray())
                    Gravar_Lancamento_Serie(nota(0), numeroDocumento, "NFO", codigoNota, Codigo_Empresa, nota(1))
                End If
                ' Reached both by a note numbered just now and by one that already had a number.
                contexto.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_STATUS = 2 WHERE CD_NOTA = @nota", New DataParameter("nota", codigoNota))
            End Using
            GravarMD5("CD_NOTA = " & codigoNota, "TBL_NOTAS_EMITIDAS", "")
        Catch ex As Exception
            ' Any exception above is reported here instead of reaching the caller; updates already
            ' executed are not undone here.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
