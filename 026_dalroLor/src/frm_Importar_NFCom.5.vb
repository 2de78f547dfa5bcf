' Generates the financial records for an imported purchase invoice. GerarFinanceiroParaNotasCompra
' drives the process. It reads the payment method chosen on the form and creates installment rows
' when the invoice has none. It then books either daily current-account (cash) entries for cash
' payments or a payable title with installments for other payments. Finally it can split costs by
' cost center. Withheld taxes from ObterValorRetencaoParaParcela reduce the installment base, the
' cash entry and the title value. The steps share the form's repositories and the ADO connection
' ConexaoBd.CnBanco, and each later step runs only after the earlier ones have not stopped the
' flow.
Imports Mivorio.Empresarial.Utilitarios.Extensions

Partial Public Class frm_Importar_NFCom
    Inherits System.Windows.Forms.Form

#Region "Geração de Financeiro para Notas Fiscais de Compra"

    ''' <summary>
    ''' Runs the whole financial generation for one purchase entry, stopping at the first step that
    ''' declines or fails. Errors are logged through Trata_Erros and not rethrown, so the caller
    ''' gets no failure signal.
    ''' </summary>
    Private Sub GerarFinanceiroParaNotasCompra(codigoLancamento As Integer)
        Try

            ' Codes below 1 are treated as "no invoice", and nothing is generated.
            If codigoLancamento < 1 Then Exit Sub

            AtualizarStatusProcessamento(String.Format("Aguarde... Gerando financeiro para a nota {0}.", codigoLancamento))

            ' The payment method comes from the code typed in txt_FrPagto. Non-numeric text makes
            ' CInt throw, and an unknown code leaves formaPagamento as Nothing so the next member
            ' access throws; both land in the Catch.
            Dim formaPagamento = Me._contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.FormaPagamento)(Function(x) x.Codigo = CInt(Me.txt_FrPagto.Text)).FirstOrDefault()
            ' Computed once, before any installments are generated. The same value later decides
            ' whether GerarParcelasCompra runs.
            Dim estruturaParcelaVazia As Boolean = (Busca_Count("TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS", String.Format("CD_ENTRADA = {0}", codigoLancamento)) <= 0)
            ' Only term payments with no installments yet are checked for a days configuration.
            ' The user may cancel here or go on anyway.
            If formaPagamento.TipoPagamento = Mivorio.Empresarial.BD.Enumeradores.TipoPagamento.Prazo AndAlso estruturaParcelaVazia Then
                If Busca_Count("TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS", String.Format("CD_FORMA_PAGAMENTO = {0}", formaPagamento.Codigo)) <= 0 Then
                    If Microsoft.VisualBasic.MsgBox("Atenção! A Forma de Pagamento não tem configuração de parcelas. Confirma continuar?", (MsgBoxStyle.YesNo + (MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton1)), My.Application.Info.Title) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
            End If

            ' Installments are generated only when none exist, so running this again does not
            ' duplicate them.
            If estruturaParcelaVazia Then
                If GerarParcelasCompra(codigoLancamento, formaPagamento) = False Then
                    Exit Sub
                End If
            End If

            ' Recounted after generation because GerarParcelasCompra can return True without
            ' inserting anything, for example when the value after retentions is zero or no
            ' intervals exist. A term payment then stops here.
            If formaPagamento.TipoPagamento = Mivorio.Empresarial.BD.Enumeradores.TipoPagamento.Prazo Then
                If (Busca_Count("TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS", String.Format("CD_ENTRADA = {0}", codigoLancamento)) <= 0) Then
                    Microsoft.VisualBasic.MsgBox("As parcelas financeiras não foram geradas. O processo não pode continuar para esta nota.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            ' Only Vista goes to the cash path. Every other payment type goes to accounts payable.
            If formaPagamento.TipoPagamento = Mivorio.Empresarial.BD.Enumeradores.TipoPagamento.Vista Then
                If GeraCaixa(codigoLancamento:=codigoLancamento, codigoFormaPagamento:=formaPagamento.Codigo) = False Then
                    Exit Sub
                End If
            Else
                If GerarContasAPagarCompra(codigoLancamento, formaPagamento.Codigo) = False Then
                    Exit Sub
                End If
            End If

            ' Cost splitting happens only when the panel is shown and the cost center is numeric.
            ' A non-numeric management account is passed as 0.
            If Me.pnlDesdobramentoCusto.Visible Then

                If IsNumeric(Me.txtCentroCusto.Text) Then
                    Gera_Desdobramento_Custos_Automatico(2,
                                                         codigoLancamento,
                                                         If(IsNumeric(Me.txtContaGerencial.Text), Me.txtContaGerencial.Text, 0),
                                                         If(IsNumeric(Me.txtCentroCusto.Text), CInt(Me.txtCentroCusto.Text), 0),
                                                         0)
                End If

            End If

        Catch ex As Exception
            ' The method name is appended so the logged message identifies which step failed.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Returns False only when the user declines a zero-value invoice or an exception occurs. It
    ''' returns True when installments were inserted and also when there was nothing to split.
    ''' </summary>
    Public Function GerarParcelasCompra(codigoLancamento As Integer, formaPagamento As Mivorio.Empresarial.BD.Tabelas.FormaPagamento) As Boolean

        Try

            ' An unknown code leaves notaEntrada as Nothing, and reading Valor then throws, so the
            ' method returns False.
            Dim notaEntrada = Me._contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.NotaCompra)(Function(x) x.Codigo = codigoLancamento).FirstOrDefault()

            Dim valor As Double = Convert.ToDouble(notaEntrada.Valor)
            If valor = 0 Then
                If Microsoft.VisualBasic.MsgBox("Valor total do lançamento é zero. Continuar?", (MsgBoxStyle.YesNo + (MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton1)), Nothing) = MsgBoxResult.No Then
                    Return False
                End If
            End If

            ' Retentions are subtracted before splitting, so installments add up to the net
            ' amount.
            Dim valorRetencao As Decimal = Me.ObterValorRetencaoParaParcela(codigoLancamento, formaPagamento.Codigo)
            valor = valor - Convert.ToDouble(valorRetencao)

            ' Returns True so the caller continues. For term payments the caller's recount then
            ' stops the flow because no rows exist.
            If valor <= 0 Then
                Microsoft.VisualBasic.MsgBox("Documento sem valor financeiro após retenções.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Return True
            End If

            AtualizarStatusProcessamento("Aguarde... Gerando Parcelas.")

            ' Each interval row of the payment method becomes one installment, in the order
            ' returned.
            Dim intervalo = Me._repositorioBase.BuscarTodosPorQueryGerador(Of Mivorio.Empresarial.Entities.Faturamento.IntervaloFormaPagamento)($"CD_FORMA_PAGAMENTO = {formaPagamento.Codigo}")
            If intervalo Is Nothing OrElse intervalo.Count() = 0 Then
                Return True
            End If

            Dim numeroParcelas As Integer = intervalo.Count()

            ' Rounding leftovers are spread as cents. For 100 over 3, valorParcela is 33.33, the
            ' leftover is round(100 - 99.99, 2) * 100 = 1, and the installments are 33.34, 33.33
            ' and 33.33.
            Dim valorParcela As Double = Math.Round(valor / numeroParcelas, 2)
            ' The leftover can be negative. For 200 over 3, valorParcela is 66.67, 66.67 * 3 =
            ' 200.01 gives -1, and the installments are 66.66, 66.67 and 66.67, still summing to
            ' 200.
            Dim valorRestanteAserDistribuido As Integer = CInt(Math.Round(valor - (valorParcela * numeroParcelas), 2) * 100)
            For i As Integer = 0 To intervalo.Count() - 1
                Dim valorComAcerto As Double = 0
                If (valorRestanteAserDistribuido <> 0) Then
                    ' The first |leftover| installments each get one cent, positive or negative.
                    ' The rest get no adjustment.
                    If (valorRestanteAserDistribuido > 0 AndAlso valorRestanteAserDistribuido >= CInt(i + 1)) Then
                        valorComAcerto = 0.01
                    ElseIf (valorRestanteAserDistribuido < 0 AndAlso valorRestanteAserDistribuido * -1 >= CInt(i + 1)) Then
                        valorComAcerto = -0.01
                    End If
                End If

                ' The due date is the emission date plus the interval's days. A missing
                ' DataEmissao makes .Value throw.
                Dim data = notaEntrada.DataEmissao.Value.AddDays(intervalo(i).Dias)
                ' The payment method's weekend rule is applied to data before the date is stored.
                Calcula_Vencimento_Titulo_Fim_Semana(Me, formaPagamento.MetodoTituloVencidoFimSemana, formaPagamento.Codigo.ToString, data)

                ' The interval's Item becomes the installment number.
                Me.InserirParcelaNotaCompra(codigoLancamento,
                                            intervalo(i).Item,
                                            data,
                                            valorParcela + valorComAcerto)

            Next

            AtualizarStatusProcessamento("Pronto.")

            Return True

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Books the cash-payment outflow. It returns True at once when an entry already references
    ''' this purchase, and False when no configuration row or current account is found.
    ''' </summary>
    Public Function GeraCaixa(codigoLancamento As Integer, codigoFormaPagamento As Integer) As Boolean
        Dim rsGeraCaixa As ADODB.Recordset = Nothing
        Try
            Dim lancamentoJaGerado As Boolean = (Funcoes.Busca_Count("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS", String.Format("CD_ENTRADA_COMPRA = {0}", codigoLancamento)) > 0)
            If lancamentoJaGerado Then Return True
            ' True when no item carries an accounting account. One entry then covers the whole
            ' invoice; otherwise one entry is created per item.
            Dim itensSemContaEntrada As Boolean = (Funcoes.Busca_Count("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", String.Format("CD_ENTRADA = {0} AND CD_CONTA_CONTABIL IS NOT NULL", codigoLancamento)) = 0)

            ' ObterConfiguracaoCaixa uses a client-side cursor, so RecordCount holds the real
            ' count and zero means no configuration row.
            rsGeraCaixa = Me.ObterConfiguracaoCaixa(codigoLancamento)
            If rsGeraCaixa Is Nothing OrElse rsGeraCaixa.RecordCount = 0 Then
                Return False
            End If

            Dim configuracao = Me.ValidarEObterConfiguracoesCaixa(rsGeraCaixa)
            If String.IsNullOrEmpty(configuracao.ContaCorrente) Then
                Return False
            End If

            Dim codUsuario As Integer = CInt(Variaveis.Codigo_Usuario)

            ' A current account linked to the logged-in user overrides the configured one.
            Dim contaEspecifica As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                                         Me.Name,
                                                                         "CD_CONTA_CORRENTE",
                                                                         "TBL_USUARIOS",
                                                                         String.Format("CD_CODUSUARIO = {0}", Variaveis.Codigo_Usuario),
                                                                         "",
                                                                         "")

            Dim contaCorrente As String = If(Not String.IsNullOrEmpty(contaEspecifica), contaEspecifica, configuracao.ContaCorrente)

            If itensSemContaEntrada Then
                Me.ProcessarLancamentoCaixaUnico(codigoLancamento:=codigoLancamento,
                                                 contaCorrente:=contaCorrente,
                                                 contaEntrada:=configuracao.ContaEntrada,
                                                 historico:=configuracao.Historico,
                                                 codUsuario:=codUsuario,
                                                 codigoFormaPagamento:=codigoFormaPagamento)
            Else
                Me.ProcessarLancamentoCaixaPorItem(codigoLancamento:=codigoLancamento,
                                                   contaCorrente:=contaCorrente,
                                                   contaEntradaDefault:=configuracao.ContaEntrada,
                                                   historicoDefault:=configuracao.Historico,
                                                   codUsuario:=codUsuario)

            End If

            ' The recordset is closed on success as well. The Finally block checks the state, so
            ' it never closes the recordset twice.
            CType(rsGeraCaixa, ADODB._Recordset).Close()
            AtualizarStatusProcessamento("Pronto.")
            Return True

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Return False
        Finally
            ' State is a bit mask, so the open flag is tested with And rather than with equality.
            If rsGeraCaixa IsNot Nothing AndAlso (rsGeraCaixa.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then
                CType(rsGeraCaixa, ADODB._Recordset).Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the open cash configuration rows for the entry. The caller reads and closes them.
    ''' </summary>
    Private Function ObterConfiguracaoCaixa(codigoLancamento As Integer) As ADODB.Recordset
        Dim query As String = $"SELECT * FROM DBO.SEL_GERA_CAIXA_COMPRA_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = {codigoLancamento}"
        Dim Rst_Gera_Caixa As ADODB.Recordset = New ADODB.Recordset()
        Rst_Gera_Caixa.ActiveConnection = ConexaoBd.CnBanco
        ' A client-side cursor gives a real RecordCount, which GeraCaixa relies on to detect "no
        ' rows".
        Rst_Gera_Caixa.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Gera_Caixa, query)
        Return Rst_Gera_Caixa
    End Function
    ''' <summary>
    ''' Creates one daily entry for the whole invoice, then links it to the user's cash, deducts
    ''' retentions, optionally posts it to accounting and creates its automatic split.
    ''' </summary>
    Private Sub ProcessarLancamentoCaixaUnico(codigoLancamento As Integer,
                                              contaCorrente As String,
                                              contaEntrada As String,
                                              historico As String,
                                              codUsuario As Integer,
                                              codigoFormaPagamento As Integer)
        ' The values are copied from the configuration view with INSERT ... SELECT. Origin 16 and
        ' the fixed description mark the entry as automatic. The account, current account and
        ' history are concatenated unquoted, so they must be numeric text.
        Dim sSQL As String = "INSERT INTO DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS" & _
                    "(CD_ENTIDADE, CD_CONTA_SAIDA, CD_ORIGEM_DADOS, CD_EMPRESA, CD_FILIAL, CD_CONTA_CORRENTE, " & _
                    "CD_USUARIO, CD_USUARIOAT, CD_HISTORICO, " & _
                    "DT_LANCAMENTO, DT_CONTABIL, DT_CADASTRO, DT_ATUALIZACAO, DS_REFERENTE, " & _
                    "DS_OBS, NR_DOCUMENTO, VL_SAIDA, CD_ENTRADA_COMPRA) " & _
                    "SELECT CD_FORNECEDOR, " & contaEntrada & ", " &
                        "16, CD_EMPRESA, CD_FILIAL, " & contaCorrente & ", " &
                        codUsuario & ", " &
                            codUsuario & ", " &
                                historico & ", " &
                                    "DT_ENTRADA, DT_ENTRADA, GETDATE(), GETDATE(), 'Lancamento Automático Nota de Entrada a Vista', " & _
                    "DS_OBS, NR_DOCUMENTO, VL_TOTAL, CD_ENTRADA " & _
                    $"FROM DBO.SEL_GERA_CAIXA_COMPRA_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = {codigoLancamento}"
        ConexaoBd.CnBanco.Execute(sSQL)

        ' The new entry's identity is read right after the insert and is used by every later step.
        Dim codigoLcto As Long = Funcoes.Busca_Identity("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS")
        AtualizarCodigoCaixa(codigoLancamento:=codigoLcto,
                             tipoPagamento:=Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento.Avista)

        ' Retentions are deducted with an UPDATE on the inserted row rather than inside the
        ' insert.
        Dim valorRetencao As Decimal = Me.ObterValorRetencaoParaParcela(codigoLancamento, codigoFormaPagamento)
        If valorRetencao > 0 Then
            ConexaoBd.CnBanco.Execute($"UPDATE DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS SET VL_SAIDA = VL_SAIDA - {valorRetencao.FormatarValorBanco()} WHERE CD_LANCAMENTO = {codigoLcto}")
        End If

        ' Accounting is posted only when the global X_Contabilizar flag is set, with the entry
        ' code and current branch.
        If Variaveis.X_Contabilizar Then
            ConexaoBd.CnBanco.Execute($"SP_CONTABIL_CONTABILIZAR {codigoLcto}, 2, {Variaveis.Codigo_Filial}, 1, 1")
        End If

        Gera_Desdobramento_Automatico(Me, CInt(codigoLcto))
    End Sub

    ''' <summary>
    ''' Creates one daily entry per invoice item, using the item's value. An item's history and
    ''' accounting account fall back to the configured defaults when they are null. Unlike the
    ''' single-entry path, this loop does not deduct retentions, does not call AtualizarCodigoCaixa
    ''' and does not create an automatic split.
    ''' </summary>
    Private Sub ProcessarLancamentoCaixaPorItem(codigoLancamento As Integer,
                                                contaCorrente As String,
                                                contaEntradaDefault As String,
                                                historicoDefault As String,
                                                codUsuario As Integer)
        Dim Rst_Gera_Caixa = Me.ObterItensParaLancamentoCaixa(codigoLancamento)
        If Rst_Gera_Caixa Is Nothing Then
            Exit Sub
        End If

        ' With no items nothing is posted, and GeraCaixa still returns True.
        If (Rst_Gera_Caixa.RecordCount = 0) Then
            Exit Sub
        End If

        Do Until Rst_Gera_Caixa.EOF
            Dim historicoLancamento As String = If(IsDBNull(Rst_Gera_Caixa.Fields("CD_HISTORICO").Value), historicoDefault, Rst_Gera_Caixa.Fields("CD_HISTORICO").Value.ToString())
            Dim contaEntrada As String = If(IsDBNull(Rst_Gera_Caixa.Fields("CD_CONTA_CONTABIL").Value), contaEntradaDefault, Rst_Gera_Caixa.Fields("CD_CONTA_CONTABIL").Value.ToString())
            ' The item code limits the INSERT ... SELECT below to this single item's row.
            Dim itemLancamento As Integer = CInt(Rst_Gera_Caixa.Fields("CD_ITEM").Value)

            Dim sSQL As String = "INSERT INTO DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS" & _
                    "(CD_ENTIDADE, CD_CONTA_SAIDA, CD_ORIGEM_DADOS, CD_EMPRESA, CD_FILIAL, CD_CONTA_CORRENTE, " & _
                    "CD_USUARIO, CD_USUARIOAT, CD_HISTORICO, " & _
                    "DT_LANCAMENTO, DT_CONTABIL, DT_CADASTRO, DT_ATUALIZACAO, DS_REFERENTE, " & _
                    "DS_OBS, NR_DOCUMENTO, VL_SAIDA, CD_ENTRADA_COMPRA) " & _
                    "SELECT CD_FORNECEDOR, " & contaEntrada & ", " &
                        "16, CD_EMPRESA, CD_FILIAL, " & contaCorrente & ", " &
                        codUsuario & ", " &
                            codUsuario & ", " &
                                historicoLancamento & ", " &
                                    "DT_ENTRADA, DT_ENTRADA, GETDATE(), GETDATE(), 'Lancamento Automático Nota de Entrada a Vista', " & _
                    "DS_OBS_NF, NR_DOCUMENTO, VL_TOTAL_ITEM, CD_ENTRADA " & _
                    $"FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = {codigoLancamento} AND CD_ITEM = {itemLancamento}"
            ConexaoBd.CnBanco.Execute(sSQL)

            ' The identity is read after each insert so that each item's entry is posted to
            ' accounting on its own.
            Dim codigoLcto As Long = Funcoes.Busca_Identity("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS")

            If Variaveis.X_Contabilizar Then
                ConexaoBd.CnBanco.Execute($"SP_CONTABIL_CONTABILIZAR {codigoLcto}, 2, {Variaveis.Codigo_Filial}, 1, 1")
            End If

            Rst_Gera_Caixa.MoveNext()
        Loop

        CType(Rst_Gera_Caixa, ADODB._Recordset).Close()
    End Sub
    ''' <summary>
    ''' Fetches only the three fields the per-item loop needs, with a client-side cursor so
    ''' RecordCount is reliable.
    ''' </summary>
    Private Function ObterItensParaLancamentoCaixa(codigoLancamento As Integer) As ADODB.Recordset
        Dim query As String = $"SELECT CD_ITEM, CD_CONTA_CONTABIL, CD_HISTORICO FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = {codigoLancamento}"
        Dim Rst_Gera_Caixa As ADODB.Recordset = New ADODB.Recordset()

        Rst_Gera_Caixa.ActiveConnection = ConexaoBd.CnBanco
        Rst_Gera_Caixa.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Gera_Caixa, query)

        Return Rst_Gera_Caixa
    End Function

    ''' <summary>
    ''' Creates the payable title and its installments from the invoice installments. It returns
    ''' True without changes when a title already references the purchase.
    ''' </summary>
    Public Function GerarContasAPagarCompra(codigoLancamento As Integer, codigoFormaPagamento As Integer) As Boolean
        Try
            Dim jaExisteTitulo As Boolean = (Busca_Count("TBL_FINANCEIRO_TITULOS_APAGAR", $"CD_ENTRADA_COMPRA = {codigoLancamento}") > 0)
            If jaExisteTitulo Then Return True

            AtualizarStatusProcessamento("Aguarde... Gerando Cabeçalho Títulos a Pagar.")
            ' The header is inserted first, and its code is then found again by the purchase code.
            ' This works because the check above allows at most one title per purchase.
            Me.InserirCabecalhoTituloAPagarCompra(codigoLancamento)

            Dim codigoTitulo As Long = Funcoes.retornarValorConsulta(Of Long)($"SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR WHERE CD_ENTRADA_COMPRA = {codigoLancamento}", 0, False)

            ' Zero is the query's default, meaning no header row was found. The thrown exception
            ' is caught below and makes the method return False.
            If codigoTitulo = 0 Then
                Throw New Exception("Falha ao gerar o cabeçalho do título a pagar.")
            End If

            ' Retentions reduce the title's total. The installments below keep the values already
            ' computed, which were net of the same retention in GerarParcelasCompra.
            Dim valorRetencao As Decimal = Me.ObterValorRetencaoParaParcela(codigoLancamento, codigoFormaPagamento)
            If valorRetencao > 0 Then
                ConexaoBd.CnBanco.Execute($"UPDATE DBO.TBL_FINANCEIRO_TITULOS_APAGAR SET VL_TITULO = VL_TITULO - {valorRetencao.FormatarValorBanco()} WHERE CD_LANCAMENTO = {codigoTitulo}")
            End If

            AtualizarStatusProcessamento("Aguarde... Gerando Parcelas do Título a Pagar.")
            ' Installments are filtered by the purchase code, which lives in the entity's Codigo
            ' field.
            Dim parcelas = Me._contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.NotaCompraParcela)(Function(x) x.Codigo = codigoLancamento)

            ' Each invoice installment is copied into the payable installments with the same
            ' number, value and due date.
            For Each parcela In parcelas
                Me.InserirParcelaTitulo("TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS",
                                        codigoTitulo,
                                        parcela.NumeroParcela,
                                        parcela.ValorParcela,
                                        parcela.DataVencimento)
            Next

            ' The Aprazo path stamps the cash code onto the title's installments when the chosen
            ' carteira calls for it.
            Me.AtualizarCodigoCaixa(codigoLancamento:=codigoTitulo, tipoPagamento:=Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento.Aprazo)
            AtualizarStatusProcessamento("Pronto. Títulos Gerados com Sucesso.")

            Return True
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Links new financial records to the logged-in user's cash history. When the user has no
    ''' history, historico?.Codigo stores Nothing.
    ''' </summary>
    Private Sub AtualizarCodigoCaixa(codigoLancamento As Long, tipoPagamento As Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento)
        Dim carteira = Me.txt_Carteira.Text
        Dim historico = Me._financeiroRepositorio.ObterHistoricoCaixa(Me._usuarioRepositorio.ObterUsuario(CInt(Variaveis.Codigo_Usuario)), 0)

        ' For cash payments only the daily entry is updated, and the carteira text is ignored.
        If tipoPagamento = Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento.Avista Then
            Dim lancamentoDiario = Me._financeiroRepositorio.ObterLancamentoDiario(CInt(codigoLancamento))
            If lancamentoDiario IsNot Nothing Then
                lancamentoDiario.CodigoCaixa = historico?.Codigo
                Me._financeiroRepositorio.AtualizarEntidade(lancamentoDiario, "")
            End If
        ElseIf IsNumeric(carteira) Then

            Dim detalheCarteira = Me._financeiroRepositorio.ObterCarteira(CInt(carteira))
            If detalheCarteira IsNot Nothing AndAlso detalheCarteira.ExibirAberturaFechamentoCaixa Then
                Dim parcelas = Me._financeiroRepositorio.ObterTodasParcelasTituloAPagar(CInt(codigoLancamento))

                For Each parcela In parcelas
                    parcela.CodigoCaixa = historico?.Codigo
                    Me._financeiroRepositorio.AtualizarEntidade(parcela, "")
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the total withheld taxes only when both the purchase settings and the payment method
    ''' enable the deduction. Otherwise it returns 0.
    ''' </summary>
    Private Function ObterValorRetencaoParaParcela(codigoLancamento As Integer, codigoFormaPagamento As Integer) As Decimal
        Dim descontarRetencaoParcelas As Boolean = Me._repositorioBase.BuscarPorQueryGerador(Of Mivorio.Empresarial.BD.Tabelas.FormaPagamento)($"CD_FORMA_PAGAMENTO = {codigoFormaPagamento}").DescontarRetencaoParcelas
        ' When _configuracoesCompras is Nothing, the result is Nothing. Combined with AndAlso it
        ' stays Nothing or False, and If treats it as False.
        Dim descontarRetido As Boolean? = Me._configuracoesCompras?.DescontarRetidoConformeConfiguracaoFormaPagamento
        descontarRetido = descontarRetido AndAlso descontarRetencaoParcelas

        If descontarRetido Then
            ' Sums six tax columns over all retention rows of the entry, with nulls as zero and 0
            ' when there are no rows.
            Return Funcoes.retornarValorConsulta(Of Decimal)($"SELECT ISNULL(SUM(ISNULL(VL_INSS,0) + ISNULL(VL_ISSQN,0) + ISNULL(VL_IRRF,0) + ISNULL(VL_PIS,0) + ISNULL(VL_COFINS,0) + ISNULL(VL_CSLL,0)),0) FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO WHERE CD_ENTRADA = {codigoLancamento}", 0D, False)
        End If

        Return 0
    End Function

#End Region


End Class
