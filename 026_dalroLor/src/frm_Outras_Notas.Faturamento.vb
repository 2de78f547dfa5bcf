' Runs the billing steps of a note stored in TBL_NOTAS_EMITIDAS and loads related data onto the
' form, with the form's controls as the shared state. The note code comes from lbl_Cod, either
' through ParametroNota or read directly. Queries run either through short-lived BancoContexto
' helpers with named parameters or through ADODB recordsets from Executar_Consulta with positional
' "?" parameters. The checks return booleans so a caller can stop billing. Faturar_Lancamento
' numbers the note and sets status 2 in ed_Status, which
' AtualizarStatusOrdensCompraFaturamentoNota later requires. Documento_NFE runs
' Documento_NotaFiscal before it builds, signs and sends the NF-e XML.
Imports System.Reflection
Imports LinqToDB.Data
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento

Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

    ''' <summary>Delivery address item chosen for the note; cleared with the form.</summary>
    Private Nr_Item_Endereco_Entrega_Outras_NF As Integer?

    ''' <summary>
    ''' Opens a new context for each call and returns the first row or the default of T: Nothing for
    ''' String and nullable types, 0 for Integer and False for Boolean. Callers use that default to
    ''' tell "no row" apart, for example a Long? without a value in Faturar_Lancamento.
    ''' </summary>
    Private Function Consultar(Of T)(ByVal sql As String, ParamArray parametros() As DataParameter) As T
        Using contexto As New BancoContexto()
            Return contexto.Query(Of T)(sql, parametros).FirstOrDefault()
        End Using
    End Function

    ''' <summary>
    ''' Each call uses its own context, so every statement sent through here runs on its own,
    ''' separate from the ones before and after it.
    ''' </summary>
    Private Sub Executar(ByVal sql As String, ParamArray parametros() As DataParameter)
        Using contexto As New BancoContexto()
            contexto.Execute(sql, parametros)
        End Using
    End Sub

    ''' <summary>
    ''' lbl_Cod must hold a number, because CLng raises an error on other text; most callers check
    ''' IsNumeric first or run only once a note is loaded.
    ''' </summary>
    Private Function ParametroNota() As DataParameter
        Return New DataParameter("nota", CLng(lbl_Cod.Text))
    End Function

#Region "Faturamento"

    ''' <summary>The rule-based remarks of the items (origin 2, SEL_NOTAS_EMITIDAS_ITENS) replace the remarks.</summary>
    Private Sub Gerar_Mensagem_Regra()
        ' Leaves the remarks as they are when no note code is loaded; otherwise the helper
        ' receives the current remarks and its result overwrites txt_OBS.
        If IsNumeric(lbl_Cod.Text) Then txt_OBS.Text = Get_Regra_OBS_NF(lbl_Cod.Text, txt_OBS.Text, 2)
    End Sub

    ''' <summary>Whether the document type controls the IPI stamps (X_SELO_IPI).</summary>
    Private Function VerificarGeracaoSelosAtivo(ByVal codigoTipoDocumento As String, ByVal codigoEmpresa As Long) As Boolean
        ' Non-numeric type codes give False without a query. A missing row or a NULL flag becomes
        ' False through GetValueOrDefault.
        If Not IsNumeric(codigoTipoDocumento) Then Return False
        ' codigoEmpresa is not part of the filter, so the flag depends only on the document type.
        Return Consultar(Of Boolean?)("SELECT X_SELO_IPI FROM DBO.TBL_TIPO_DOCUMENTOS WHERE CD_TIPODOCUMENTO = @tipo",
                                      New DataParameter("tipo", CLng(codigoTipoDocumento))).GetValueOrDefault()
    End Function

    ''' <summary>Adds to the remarks the number of IPI stamps of the items (NR_SELOS_IPI of the material times the quantity).</summary>
    Private Sub GerarMensagemSelosIpi(ByVal tabelaItens As String, ByVal origem As Integer)
        ' The caller supplies the item table, which is joined under the DBO schema. Only materials
        ' with a positive stamp count add to the sum, and SUM over no rows gives NULL, which
        ' arrives here as Nothing.
        Dim selos = Consultar(Of Decimal?)("SELECT SUM(M.NR_SELOS_IPI * I.NR_QUANTIDADE) FROM DBO." & tabelaItens & " I INNER JOIN DBO.TBL_MATERIAIS M ON M.CD_MATERIAL = I.CD_MATERIAL WHERE I.CD_NOTA = @nota AND M.NR_SELOS_IPI > 0",
                                           ParametroNota())
        ' Example: 3 stamps per unit × 10 units plus 2 × 5 gives 40, so " Quantidade de Selos IPI:
        ' 40" is appended. Trim removes the leading space when the remarks were empty. A zero or
        ' missing sum leaves the text unchanged.
        If selos.GetValueOrDefault() > 0 Then txt_OBS.Text = Trim(txt_OBS.Text & " Quantidade de Selos IPI: " & CLng(selos.Value))
    End Sub

    ''' <summary>True (billing stops) when an item of the note is still to be checked (X_CONFERIDO false).</summary>
    Private Function X_Produto_Conferido() As Boolean
        ' COUNT always returns a row, so the result is 0 when every item is checked and also when
        ' the note has no items.
        Dim pendentes = Consultar(Of Integer)("SELECT COUNT(*) FROM DBO.TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = @nota AND X_CONFERIDO = 0", ParametroNota())
        If pendentes = 0 Then Return False
        MsgBox("Existe(m) " & pendentes & " Item(ns) não Conferido(s) no Lançamento Atual.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
        Return True
    End Function

    ''' <summary>The monthly sale limit of each controlled product of the note (Limite_Venda_Mes).</summary>
    Private Function VerificarProdutoControladoLimiteVendaMensal() As Boolean
        ' Quantities are summed per material, so two lines of the same controlled material are
        ' checked once against the monthly limit with their total.
        Dim rs As ADODB.Recordset = Executar_Consulta("SELECT I.CD_MATERIAL, SUM(I.NR_QUANTIDADE) AS NR_QUANTIDADE FROM DBO.TBL_NOTAS_EMITIDAS_ITENS I INNER JOIN DBO.TBL_MATERIAIS M ON M.CD_MATERIAL = I.CD_MATERIAL WHERE I.CD_NOTA = ? AND M.X_CONTROLADO = 1 GROUP BY I.CD_MATERIAL", CLng(lbl_Cod.Text))
        Try
            ' The loop stops at the first material over its limit and returns False. An empty
            ' result returns True, so a note without controlled items passes.
            Do While Not rs.EOF
                ' Set before each call, presumably so Limite_Venda_Mes can tell which screen
                ' called it.
                frm_Chamou = Me.Name
                If Limite_Venda_Mes(txt_Entidade.Text, rs.Fields("CD_MATERIAL").Value, rs.Fields("NR_QUANTIDADE").Value, txt_DtEmissao.Text, 1) = False Then Return False
                rs.MoveNext()
            Loop
            Return True
        Finally
            ' Runs on the early Return False as well, so the recordset is closed on every path.
            rs.Close()
        End Try
    End Function

    ''' <summary>Every item must have the stock to leave (outbound notes only; a reprocessing keeps the stock already moved).</summary>
    Private Function X_Produto_Tem_Estoque(ByVal X_Reprocessar_Faturamento As Boolean) As Boolean
        ' A reprocessing run or an entry note skips the check entirely and passes.
        If X_Reprocessar_Faturamento OrElse Trim(lbl_Operacao.Text) = "ENTRADA" Then Return True
        Atualizar_Menu_Status("Aguarde... Verificando Estoque.")
        ' Lines are grouped by CME, material, lot and warehouse. Example: two lines of material 10
        ' in the same lot and warehouse, with 3 and 2 units, become one check for 5 units.
        Dim rs As ADODB.Recordset = Executar_Consulta("SELECT SUM(NR_QUANTIDADE) AS NR_QUANTIDADE, CD_CME, CD_MATERIAL, ISNULL(CD_LOTE, 0) AS CD_LOTE, ISNULL(CD_ALMOXARIFADO, 0) AS CD_ALMOXARIFADO FROM DBO.TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = ? GROUP BY CD_CME, CD_MATERIAL, CD_LOTE, CD_ALMOXARIFADO", CLng(lbl_Cod.Text))
        Try
            Do While Not rs.EOF
                ' The branch comes from ed_Filial. NULL lot and warehouse arrive as 0 through
                ' ISNULL in the query.
                If Not Verifica_Estoque_Material(CLng(rs.Fields("CD_CME").Value), CLng(rs.Fields("CD_MATERIAL").Value), CLng(ed_Filial.Text), rs.Fields("NR_QUANTIDADE").Value,
                                                 rs.Fields("CD_LOTE").Value, rs.Fields("CD_ALMOXARIFADO").Value, True) Then Return False
                rs.MoveNext()
            Loop
            ' Reached only when every group has stock, or when the note has no items.
            Return True
        Finally
            ' Also closes the recordset when the check fails and the function returns early.
            rs.Close()
        End Try
    End Function

    ''' <summary>Tells when the entity is linked (head office or branch) to another entity.</summary>
    Private Sub Informar_Cliente_Vinculado()
        ' Blank or non-numeric entity text shows nothing.
        If Not IsNumeric(txt_Entidade.Text) Then Exit Sub
        ' The code is cast to text so that "no row" comes back as Nothing. An entity without a
        ' head office is filtered out by IS NOT NULL, so no message appears for it.
        Dim vinculado = Consultar(Of String)("SELECT CAST(CD_ENTIDADE_MATRIZ AS VARCHAR(20)) FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = @entidade AND CD_ENTIDADE_MATRIZ IS NOT NULL",
                                             New DataParameter("entidade", CLng(txt_Entidade.Text)))
        If Not String.IsNullOrEmpty(vinculado) Then
            MsgBox("Entidade Atual Vinculada a Entidade " & vinculado & " (Matriz/Filial).", MsgBoxStyle.Information, My.Application.Info.Title)
        End If
    End Sub

    ''' <summary>Siproquim: the note's nature and the storage place (this branch or a delivery address).</summary>
    Private Sub ArmazenagemSiproquim()
        ' The note's nature is obtained first, before the user is asked about storage.
        Armazenamento.ObterNaturezaNfOutraNotas(Lancamento)
        Dim armazenarNaPropriaFilial = MsgBox("Armazenamento será nessa filial?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes
        Dim codigoEnderecoArmazenagem As Integer
        If armazenarNaPropriaFilial Then
            ' Answering Yes uses the branch code itself as the storage address code.
            codigoEnderecoArmazenagem = CInt(ed_Filial.Text)
        Else
            frm_Chamou = Name
            ' Reset before the search so that closing the search without a choice leaves 0 and
            ' nothing is saved.
            Codigo_Pesquisado = 0
            Centra_Pesquisa(frm_PesqEntidades_Endereco_Entrega, "frm_Entidades_Endereco_Entrega")
            codigoEnderecoArmazenagem = CInt(Codigo_Pesquisado)
        End If
        ' Nothing is recorded when no address was chosen.
        If codigoEnderecoArmazenagem = 0 Then Exit Sub
        Armazenamento.GravarArmazenamentoNf(Lancamento, codigoEnderecoArmazenagem, armazenarNaPropriaFilial)
    End Sub

    ''' <summary>
    ''' Numbers a pending (1) or cancelled (4) note in its series (NR_ULTIMA_NOTA + 1) unless it already has a
    ''' number, and sets it billed (status 2). False when the number is taken or the series is not
    ''' linked to the branch.
    ''' </summary>
    Private Function Faturar_Lancamento(ByRef X_Reprocessar_Faturamento As Boolean, ByRef X_NotaFiscal As Boolean, ByRef X_NFe As Boolean) As Boolean
        Atualizar_Menu_Status("Aguarde... Faturando Documento.")
        Dim status = ConsultarStatusLancamentoDocumento()
        ' Any other status returns True without changes, so a billed note lets the caller go on.
        If status <> EStatusLancamento.Pendente AndAlso status <> EStatusLancamento.NFeSCancelada Then Return True

        Dim codigoSerie As Long = CLng(txt_SerieNF.Text), codigoFilial As Long = CLng(ed_Filial.Text), codigoNota As Long = CLng(lbl_Cod.Text)
        ' A note that already has a number keeps it and goes straight to the status update. Only
        ' an empty or non-numeric number draws one from the series.
        If Not IsNumeric(ed_Documento.Text) Then
            ' ISNULL turns a NULL counter into 0, so a series that exists but was never used
            ' starts at 1. A missing series row returns no row, which arrives as a Long? without a
            ' value.
            Dim ultima = Consultar(Of Long?)("SELECT ISNULL(NR_ULTIMA_NOTA, 0) FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = @serie AND CD_EMPRESA = @empresa AND CD_FILIAL = @filial",
                                             New DataParameter("serie", codigoSerie), New DataParameter("empresa", CLng(Codigo_Empresa)), New DataParameter("filial", codigoFilial))
            If Not ultima.HasValue Then
                MsgBox("Série da Nota Fiscal Informada no Lançamento " & codigoNota & " não está Vinculada a Filial Atual", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Return False
            End If
            ' Example: NR_ULTIMA_NOTA 150 gives number 151.
            Dim numeroDocumento As Long = ultima.Value + 1
            ' The duplicate check runs before any update, so a taken number leaves both the note
            ' and the series counter untouched.
            If Busca_Duplicidade_Lancamento_Serie(codigoSerie, numeroDocumento, "NFO", codigoNota, Codigo_Empresa, codigoFilial) Then
                Exibe_Duplicidade_Lancamento_Serie(codigoSerie, numeroDocumento, "NFO", codigoNota, Codigo_Empresa, codigoFilial)
                Return False
            End If
            ' The note gets its number first, then the series counter is moved to that same
            ' number. Because of that, the next note draws 152.
            Executar("UPDATE DBO.TBL_NOTAS_EMITIDAS SET NR_DOCUMENTO = @numero WHERE CD_NOTA = @nota", New DataParameter("numero", numeroDocumento), ParametroNota())
            Executar("UPDATE DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS SET NR_ULTIMA_NOTA = @numero WHERE CD_SERIE = @serie AND CD_EMPRESA = @empresa AND CD_FILIAL = @filial",
                     New DataParameter("numero", numeroDocumento), New DataParameter("serie", codigoSerie), New DataParameter("empresa", CLng(Codigo_Empresa)), New DataParameter("filial", codigoFilial))
            Gravar_Lancamento_Serie(codigoSerie, numeroDocumento, "NFO", codigoNota, Codigo_Empresa, codigoFilial)
            ' Copies the new number to the screen, which Documento_NFE and the purchase-order
            ' update read later.
            ed_Documento.Text = numeroDocumento
        End If
        ' Status 2 is written both to the table and to ed_Status, and
        ' AtualizarStatusOrdensCompraFaturamentoNota checks ed_Status for it.
        Executar("UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_STATUS = 2 WHERE CD_NOTA = @nota", ParametroNota())
        ed_Status.Text = 2
        ' Runs after the status and number updates, so it covers the row's final values.
        GravarMD5("CD_NOTA = " & codigoNota, "TBL_NOTAS_EMITIDAS", "")
        Return True
    End Function

    ''' <summary>A complementary (2) or adjustment (3) note makes no installments, so it keeps none.</summary>
    Private Sub ValidarGeracaoParcelaPorFinalidade()
        ' Blank or other finality codes exit. Only 2 and 3 reach the delete.
        If Not IsNumeric(txt_Finalidade_NFe.Text) OrElse (CInt(txt_Finalidade_NFe.Text) <> 2 AndAlso CInt(txt_Finalidade_NFe.Text) <> 3) Then Exit Sub
        Executar("DELETE FROM DBO.TBL_NOTAS_EMITIDAS_PARCELAS WHERE CD_NOTA = @nota", ParametroNota())
    End Sub

    ''' <summary>The import declarations (TBL_DECLARACAO_IMPORTACAO) whose DI the note's items carry take the status given.</summary>
    Private Sub AtualizarStatusDI(ByVal codigoNota As String, ByVal status As Integer)
        If Not IsNumeric(codigoNota) Then Exit Sub
        ' A note without import-declaration lines matches no NR_DI, so no row changes.
        Executar("UPDATE DBO.TBL_DECLARACAO_IMPORTACAO SET CD_STATUS = @status WHERE NR_DI IN (SELECT NR_DOCUMENTO_DI FROM DBO.TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO WHERE CD_NOTA = @nota)",
                 New DataParameter("status", status), New DataParameter("nota", CLng(codigoNota)))
    End Sub

    ''' <summary>On entry notes the last purchase and final cost of each material are brought up to date.</summary>
    Private Sub Atualizar_CustoFinal_UltimaCompra()
        ' Exit notes are skipped.
        If Trim(lbl_Operacao.Text) <> "ENTRADA" Then Exit Sub
        ' DISTINCT passes each material once, even when it appears on several lines.
        Dim rs As ADODB.Recordset = Executar_Consulta("SELECT DISTINCT CD_MATERIAL FROM DBO.TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = ?", CLng(lbl_Cod.Text))
        Do While Not rs.EOF
            ' The branch and company are converted with CInt here, unlike the CLng used elsewhere.
            Verifica_Ultima_Compra_Material_Atualiza_Custo_Final(rs.Fields("CD_MATERIAL").Value, CInt(ed_Filial.Text), CInt(Codigo_Empresa))
            rs.MoveNext()
        Loop
        rs.Close()
    End Sub

    ''' <summary>True when the kardex (TBL_MATERIAIS_KARDEX_ESTOQUE) has a line of the document's origin for every item's material.</summary>
    Private Function Verifica_Linha_Kardex_Estoque(ByVal siglaOrigem As String, ByVal codigoLancamento As String, ByVal codigoOrigem As String, ByVal codigoEmpresa As Long, ByVal codigoFilial As Long) As Boolean
        ' Counts items of the note that have no kardex line with the same note code, material and
        ' origin code. The result is 0 when all have one, and also when the note has no items.
        Dim semKardex = Consultar(Of Integer)("SELECT COUNT(*) FROM DBO.TBL_NOTAS_EMITIDAS_ITENS I WHERE I.CD_NOTA = @nota AND NOT EXISTS (SELECT 1 FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE K WHERE K.CD_LANCAMENTO = I.CD_NOTA AND K.CD_MATERIAL = I.CD_MATERIAL AND K.CD_ORIGEM = @origem)",
                                              New DataParameter("nota", CLng(codigoLancamento)), New DataParameter("origem", CInt(codigoOrigem)))
        ' Only codigoLancamento and codigoOrigem are used in the query.
        Return semKardex = 0
    End Function

    ''' <summary>The receivables or payables of the note, per its document type.</summary>
    Private Function GerarFinanceiro() As Boolean
        Try
            ' The financial entries are built by the service for this note code, and True is
            ' passed to its GerarFinanceiro.
            Call New Mivorio.Empresarial.Negocios.Financeiro.FinanceiroNotaFiscalServico(RepositorioBaseEmpresarial.ObterInstancia, CInt(lbl_Cod.Text)).GerarFinanceiro(True)
            Return True
        Catch ex As Exception
            ' Any exception is reported and turned into False, so the caller can stop billing.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
            Return False
        End Try
    End Function

    ''' <summary>Returned items go back at the average cost they left with on the sale note (TBL_NOTAS_FATURAMENTO_ITENS).</summary>
    Private Sub AtualizarCustoMedioPorNotasFaturamentoItens()
        ' Only items whose material appears on the referenced sale get a new cost; the others keep
        ' their value. ed_Lancamento_Faturamento must be numeric for CLng.
        Executar("UPDATE I SET I.VL_CUSTO_MEDIO = F.VL_CUSTO_MEDIO FROM DBO.TBL_NOTAS_EMITIDAS_ITENS I INNER JOIN DBO.TBL_NOTAS_FATURAMENTO_ITENS F ON F.CD_LANCAMENTO = @lancamento AND F.CD_MATERIAL = I.CD_MATERIAL WHERE I.CD_NOTA = @nota",
                 New DataParameter("lancamento", CLng(ed_Lancamento_Faturamento.Text)), ParametroNota())
    End Sub

    ''' <summary>The stock (and average cost) of each item is recalculated from the kardex (PROCEDURE_CALCULA_ESTOQUE).</summary>
    Private Sub AtualizarCustoMedioPorKardex()
        ' Each item row also carries the header's company, branch and issue date for the procedure
        ' call.
        Dim rs As ADODB.Recordset = Executar_Consulta("SELECT ITEM.CD_ID, ITEM.CD_MATERIAL, CABECALHO.CD_EMPRESA, CABECALHO.CD_FILIAL, CABECALHO.DT_EMISSAO FROM DBO.TBL_NOTAS_EMITIDAS CABECALHO INNER JOIN DBO.TBL_NOTAS_EMITIDAS_ITENS ITEM ON CABECALHO.CD_NOTA = ITEM.CD_NOTA WHERE CABECALHO.CD_NOTA = ?", CLng(lbl_Cod.Text))
        Using contexto As New BancoContexto()
            Do While Not rs.EOF
                ' Runs once per item line, with origin 2 for entry notes and 43 for all others.
                ' The kardex date is the issue date formatted as two-digit year, month and day.
                contexto.ExecuteProc("PROCEDURE_CALCULA_ESTOQUE", New DataParameter("@CD_EMPRESA", rs.Fields("CD_EMPRESA").Value),
                                     New DataParameter("@CD_ORIGEM", If(Trim(lbl_Operacao.Text) = "ENTRADA", 2, 43)), New DataParameter("@CD_LANCAMENTO", CLng(lbl_Cod.Text)),
                                     New DataParameter("@CD_ID", rs.Fields("CD_ID").Value), New DataParameter("@DT_KARDEX", Format(rs.Fields("DT_EMISSAO").Value, "yyMMdd")),
                                     New DataParameter("@CD_FILIAL", rs.Fields("CD_FILIAL").Value), New DataParameter("@CD_MATERIAL", rs.Fields("CD_MATERIAL").Value))
                rs.MoveNext()
            Loop
        End Using
        ' Closed after the loop ends.
        rs.Close()
    End Sub

    ''' <summary>On entry notes the unit values of the items are recalculated through the adjustment screen's rules.</summary>
    Private Sub Atualiza_Valores()
        Atualizar_Menu_Status("Aguarde... Atualizando Valores.")
        ' Example: a total of 100 for 4 units sets the unit value to 25. Lines with zero or
        ' negative quantity are skipped, which avoids dividing by zero.
        Executar("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS SET VL_UNITARIO = VL_TOTAL / NR_QUANTIDADE WHERE CD_NOTA = @nota AND NR_QUANTIDADE > 0", ParametroNota())
    End Sub

    ''' <summary>
    ''' A customer return (document types with CD_TIPO_DEVOLUCAO 1 or 2) of a billed sale
    ''' (ed_Lancamento_Faturamento) returns the sale's cash entries through GerarLancamentoCaixa, from the
    ''' return account of the branch.
    ''' </summary>
    Private Sub Gerar_Baixa_Devolucao()
        Try
            ' Both the document type and the referenced sale must be numeric, or nothing happens.
            If Not IsNumeric(txt_TipoDoc.Text) OrElse Not IsNumeric(ed_Lancamento_Faturamento.Text) Then Exit Sub
            Dim tipoDevolucao As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_TIPO_DEVOLUCAO", "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & CLng(txt_TipoDoc.Text))
            ' The value comes back as text, so any type other than "1" or "2", including an empty
            ' one, exits.
            If tipoDevolucao <> "1" AndAlso tipoDevolucao <> "2" Then Exit Sub
            Dim contaCorrenteDevolucao As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CONTA_CORRENTE_DEVOLUCAO", "TBL_EMPRESAS_FILIAIS", "CD_EMPRESA = " & CLng(Codigo_Empresa) & " AND CD_FILIAL = " & CLng(ed_Filial.Text))
            If Not IsNumeric(contaCorrenteDevolucao) Then
                MsgBox("Conta Corrente de Devolução não Configurada para a Filial Atual.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            Dim lancamentos As New List(Of Long)
            Using contexto As New BancoContexto()
                ' Collects every cash entry linked to the sale. With none, no cash movement is
                ' generated.
                lancamentos = contexto.Query(Of Long)("SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE CD_NOTA_FATURAMENTO = @lancamento",
                                                      New DataParameter("lancamento", CLng(ed_Lancamento_Faturamento.Text))).ToList()
            End Using
            If lancamentos.Count = 0 Then Exit Sub
            ' The value "CLIENTE" marks these as customer entries; the return account and the type
            ' are passed along unchanged.
            GerarLancamentoCaixa("CLIENTE", tipoDevolucao, contaCorrenteDevolucao, lancamentos)
        Catch ex As Exception
            ' Errors are reported and not rethrown, so the calling flow goes on.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns money to the entity: a transfer from the return account (Cod_Conta_Corrente_Saida)
    ''' into the entity's advance account and, when X_Adiantamento, the advance row
    ''' (TBL_ENTIDADES_ADIANTAMENTOS) pointing at it.
    ''' </summary>
    Private Sub Gera_Adiantamento_Devolucao(ByVal Cod_Lancamento As String, ByVal Valor_Adiantamento As String, ByVal Cod_Historico As String, ByVal Cod_Conta_Corrente_Saida As String,
                                            ByVal Cod_Conta_Corrente_Entrada As String, ByVal X_Adiantamento As Boolean, ByVal Tipo_Devolucao_Cliente_Fornecedor As String)
        Try
            ' Exits silently when the value is missing or not above zero, or when there is no
            ' outgoing account.
            If Not IsNumeric(Valor_Adiantamento) OrElse CDbl(Valor_Adiantamento) <= 0 OrElse Not IsNumeric(Cod_Conta_Corrente_Saida) Then Exit Sub
            ' When no history code is given, the branch's return history is used. If that is also
            ' missing, a NULL history is written.
            If Not IsNumeric(Cod_Historico) Then Cod_Historico = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_HISTORICO_DEVOLUCAO", "TBL_EMPRESAS_FILIAIS", "CD_EMPRESA = " & CLng(Codigo_Empresa) & " AND CD_FILIAL = " & CLng(ed_Filial.Text))
            If Trim(Cod_Conta_Corrente_Entrada) = "" Then
                ' A blank incoming account falls back to the entity's current account. If that is
                ' still not numeric, the user is told and nothing is written.
                Cod_Conta_Corrente_Entrada = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CONTA_CORRENTE", "TBL_FINANCEIRO_CONTA_CORRENTE", "CD_ENTIDADE = " & CLng(txt_Entidade.Text))
            End If
            If Not IsNumeric(Cod_Conta_Corrente_Entrada) Then
                MsgBox("Conta Corrente de Adiantamento não Cadastrada para Entidade Atual!" & vbNewLine & "Lançamento de Adiantamento em Transferência entre Contas Correntes não pode ser Gerado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            Dim referente = "Adiantamento Referente NF Devolução Nr. " & ed_Documento.Text & " - Lancamento: " & lbl_Cod.Text
            Dim codigoTransferencia As Long
            Using contexto As New BancoContexto()
                ' The INSERT and SCOPE_IDENTITY run in one batch on the same context, so the new
                ' transfer code comes back in the same call. Origin data is 40; operation is 3 for
                ' an advance and 1 otherwise.
                codigoTransferencia = contexto.Query(Of Long)(
                    "INSERT INTO DBO.TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS (CD_USUARIO, CD_USUARIOAT, CD_EMPRESA, CD_ENTIDADE, CD_FILIAL, CD_CONTA_CORRENTE_SAIDA, CD_CONTA_CORRENTE_ENTRADA, CD_HISTORICO, CD_ORIGEM_DADOS, CD_OPERACAO, DT_TRANSFERENCIA, NR_DOCUMENTO, DS_REFERENTE, DS_OBS, VL_TRANSFERENCIA, DT_ATUALIZACAO) " &
                    "VALUES (@usuario, @usuario, @empresa, @entidade, @filial, @saida, @entrada, @historico, 40, @operacao, @data, @documento, @referente, @referente, @valor, GETDATE()); SELECT CAST(SCOPE_IDENTITY() AS BIGINT)",
                    New DataParameter("usuario", CLng(Codigo_Usuario)), New DataParameter("empresa", CLng(Codigo_Empresa)), New DataParameter("entidade", CLng(txt_Entidade.Text)),
                    New DataParameter("filial", CLng(ed_Filial.Text)), New DataParameter("saida", CLng(Cod_Conta_Corrente_Saida)), New DataParameter("entrada", CLng(Cod_Conta_Corrente_Entrada)),
                    New DataParameter("historico", If(IsNumeric(Cod_Historico), CLng(Cod_Historico), CType(Nothing, Long?))), New DataParameter("operacao", If(X_Adiantamento, 3, 1)),
                    New DataParameter("data", CDate(txt_DtEmissao.Text)), New DataParameter("documento", ed_Documento.Text), New DataParameter("referente", referente),
                    New DataParameter("valor", CDbl(Valor_Adiantamento))).FirstOrDefault()
                ' The advance row runs in the same context and points to the transfer through
                ' CD_LCTO_TRANSFERENCIA.
                If X_Adiantamento Then
                    ' X_ADTO_CLIENTE is true for every type except "FORNECEDOR".
                    contexto.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS (CD_ENTIDADE, CD_CONTA_CORRENTE_ENTRADA, CD_CONTA_CORRENTE_SAIDA, CD_EMPRESA, CD_FILIAL, VL_ENTRADA, DT_LANCAMENTO, CD_LCTO_TRANSFERENCIA, DS_REFERENTE, X_ADTO_CLIENTE) " &
                                     "VALUES (@entidade, @saida, @entrada, @empresa, @filial, @valor, @data, @transferencia, @referente, @cliente)",
                                     New DataParameter("entidade", CLng(txt_Entidade.Text)), New DataParameter("saida", CLng(Cod_Conta_Corrente_Saida)), New DataParameter("entrada", CLng(Cod_Conta_Corrente_Entrada)),
                                     New DataParameter("empresa", CLng(Codigo_Empresa)), New DataParameter("filial", CLng(ed_Filial.Text)), New DataParameter("valor", CDbl(Valor_Adiantamento)),
                                     New DataParameter("data", CDate(txt_DtEmissao.Text)), New DataParameter("transferencia", codigoTransferencia), New DataParameter("referente", referente),
                                     New DataParameter("cliente", Tipo_Devolucao_Cliente_Fornecedor <> "FORNECEDOR"))
                End If
            End Using
            ' Accounting runs only when X_Contabilizar is set, after the context is closed, and
            ' takes the transfer code and the branch.
            If X_Contabilizar Then CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & codigoTransferencia & ", 4, " & CLng(ed_Filial.Text) & ", 1, 1")
            MsgBox("Foi Gerando um Lançamento de Adiantamento em Transferência entre Contas Correntes," & vbNewLine & "referente a Nota Fiscal de Devolução Atual.!" & vbNewLine & "Código Transferência: " & codigoTransferencia, MsgBoxStyle.Information, My.Application.Info.Title)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Issues the NF-e of the note (screen 0 of the nfe class): bills it first when needed, then
    ''' builds the XML, signs it, stores the access key and sends it to SEFAZ; the note is reloaded.
    ''' </summary>
    Private Sub Documento_NFE()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ' An authorised NF-e stops here, before any billing is tried.
            If _statusNfe = EStatusNfe.Autorizada Then
                MsgBox("NF-e do Lançamento Atual já Autorizada.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If

            ' Billing runs first, so a pending note gets its number here. Its result is checked
            ' through ed_Documento below.
            Documento_NotaFiscal(True, False)

            ' Without a document number there is nothing to issue, so the process stops.
            If Not IsNumeric(ed_Documento.Text) Then
                MsgBox("Lançamento Atual ainda não foi Faturado. Processo não pode ser Realizado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Dim oBj_Nfe As New nfe
            Dim Chave As String = ""
            ' A certificate is looked up only when the central store is not in use and no name is
            ' remembered. The name found stays in Ds_Nome_Certificado for later calls, and an
            ' empty result exits without a message.
            If CentralCertificadosServico.ObterUsoCentralCertificados() = False AndAlso Trim(Ds_Nome_Certificado) = "" Then
                Ds_Nome_Certificado = oBj_Nfe.Busca_Nome_X509()
                If Trim(Ds_Nome_Certificado) = "" Then Exit Sub
            End If

            Atualizar_Menu_Status("Aguarde... Gerando XML da NF-e.")
            Cursor = Cursors.WaitCursor
            frm_Chamou = Me.Name

            ' The Chave variable is passed to the XML builder and then used as the access key for
            ' signing, storing and sending.
            oBj_Nfe.XML_NFE_Outras_Notas_3_10(Chave, lbl_Cod.Text)

            ' A non-empty result counts as a signed file. Only then are the key saved, the XML
            ' sent to the authorisation address and the signed file from the Assinadas folder
            ' stored.
            If oBj_Nfe.Assinar(Chave, "0", Ds_Nome_Certificado, "Assinadas") <> "" Then
                Executar("UPDATE DBO.TBL_NOTAS_EMITIDAS SET NR_CHAVE_NFE = @chave WHERE CD_NOTA = @nota", New DataParameter("chave", Chave), ParametroNota())
                GravarMD5("CD_NOTA = " & CLng(lbl_Cod.Text), "TBL_NOTAS_EMITIDAS", "")
                Atualizar_Menu_Status("Aguarde... Transmitindo NF-e.")
                oBj_Nfe.WS_EnviarNFE_3_10(Ds_Nome_Certificado, oBj_Nfe.WS_Endereco("NfeAutorizacao", Nothing, 0), Chave, 0)
                oBj_Nfe.Grava_XML_DataBase(CLng(lbl_Cod.Text), Chave, My.Application.Info.DirectoryPath & "\NFe\Assinadas\" & Chave & "-nfe_sign.xml", 0)
            Else
                MsgBox("Não foi possível assinar a NF-e com o certificado digital.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

            ' The cursor is reset and the note reloaded through Localizar after both a successful
            ' and a failed signature, so the screen shows the stored state.
            Cursor = Cursors.Default
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Localizar()
            Atualizar_Menu_Status("Pronto.")
        Catch ex As Exception
            ' The cursor is also reset on error, before the error is reported.
            Cursor = Cursors.Default
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Carregamento"

    ''' <summary>Name and CPF/CNPJ of the entity.</summary>
    Private Function CarregarDadosCliente(ByVal codigoEntidade As String) As String
        If Not IsNumeric(codigoEntidade) Then Return ""
        ' ISNULL keeps a missing CPF/CNPJ from turning the whole concatenated text into NULL. The
        ' label always reads "CNPJ:".
        Return Consultar(Of String)("SELECT DS_ENTIDADE + ' CNPJ: ' + ISNULL(NR_CPFCNPJ, '') FROM DBO.SEL_ENTIDADES WHERE CD_ENTIDADE = @entidade", New DataParameter("entidade", CLng(codigoEntidade)))
    End Function

    ''' <summary>The trade name of the entity.</summary>
    Friend Function CarregarDescricaoCliente(ByVal codigoEntidade As String) As String
        If Not IsNumeric(codigoEntidade) Then Return ""
        ' Gives "" for an entity without a trade name, and Nothing when the entity does not exist.
        Return Consultar(Of String)("SELECT ISNULL(DS_FANTASIA, '') FROM DBO.SEL_ENTIDADES WHERE CD_ENTIDADE = @entidade", New DataParameter("entidade", CLng(codigoEntidade)))
    End Function

    ''' <summary>The production unit (an entity of the producer) by its code.</summary>
    Private Function CarregarDescricaoUnidadeProdutiva(ByVal codigoUnidade As String, ByVal codigoEntidade As String) As String
        If Not IsNumeric(codigoUnidade) Then Return ""
        ' The result is "code - name". An unknown code still returns "code - ". codigoEntidade is
        ' not used in the lookup.
        Return codigoUnidade & " - " & Consultar(Of String)("SELECT DS_ENTIDADE FROM DBO.SEL_ENTIDADES WHERE CD_ENTIDADE = @unidade", New DataParameter("unidade", CLng(codigoUnidade)))
    End Function

    ''' <summary>Quick return: the sale note chosen (Codigo_Pesquisado) becomes the note this return refers to.</summary>
    Private Sub CarregarDadosDevolucaoRapida()
        ' A cancelled search (0) leaves the form as it is.
        If Codigo_Pesquisado <= 0 Then Exit Sub
        ' The form is cleared first, so only the sale link and the entity below are filled in.
        Call Novo(0)
        ed_Lancamento_Faturamento.Text = Codigo_Pesquisado
        txt_Entidade.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_ENTIDADE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & CLng(Codigo_Pesquisado))
        ' The label reads "name CNPJ: number - trade name".
        lbl_Entidade.Text = String.Format("{0} - {1}", CarregarDadosCliente(txt_Entidade.Text), CarregarDescricaoCliente(txt_Entidade.Text))
    End Sub

    ''' <summary>Whether the document type asks for a referenced coupon (X_CUPOM_REFERENCIADO).</summary>
    Private Sub Get_Cupom_Referenciado()
        ' AndAlso stops at non-numeric text, so CLng is never reached with it. A NULL flag counts
        ' as False.
        X_Cupom_Referenciado = IsNumeric(txt_TipoDoc.Text) AndAlso
            Consultar(Of Boolean?)("SELECT X_CUPOM_REFERENCIADO FROM DBO.TBL_TIPO_DOCUMENTOS WHERE CD_TIPODOCUMENTO = @tipo", New DataParameter("tipo", CLng(txt_TipoDoc.Text))).GetValueOrDefault()
    End Sub

    ''' <summary>The series must be active.</summary>
    Private Sub Valida_Serie()
        If Valida_Serie_Inativa(txt_SerieNF.Text) = False Then
            ' Only marks the field with an error; the invalid series is not cleared.
            Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Série Inativa, selecione outra.", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    ''' <summary>The import information of the note is offered only for an import note type (X_Nota_Importacao).</summary>
    Private Sub Importacao_Dados_Automaticos()
        btn_InformacoesDeImportacao.Visible = X_Nota_Importacao
    End Sub

    ''' <summary>Offers to open the sale invoices to issue the sale of the industrialized product.</summary>
    Private Sub ExibirGeracaoNotaVenda()
        If MsgBox("Gerar Nota Fiscal de Venda do Produto Industrializado?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
            frm_Chamou = Me.Name
            ' frm_Chamou is set before the sale screen opens, presumably so that screen knows
            ' which screen opened it.
            Centra_Detalhamento(frm_Notas_Faturamento)
        End If
    End Sub

    ''' <summary>
    ''' The purchase order the billed note names (NR_ORDEM_COMPRA, an order of the same entity) keeps
    ''' the note's date and number (DT_FATURAMENTO, NR_DOCUMENTO_FATURAMENTO) and is finished.
    ''' </summary>
    Private Sub AtualizarStatusOrdensCompraFaturamentoNota()
        ' Runs only for a billed note (status 2, as set by Faturar_Lancamento) with a numeric
        ' order and entity.
        If Not IsNumeric(txt_NrOrdemCompra.Text) OrElse Not IsNumeric(txt_Entidade.Text) OrElse ed_Status.Text <> "2" Then Exit Sub
        ' Val turns an empty document number into 0 before CLng. The order must belong to the same
        ' entity, or no row changes.
        Executar("UPDATE DBO.TBL_COMPRAS_ORDEM_COMPRA SET DT_FATURAMENTO = @data, NR_DOCUMENTO_FATURAMENTO = @documento, CD_STATUS = @status WHERE CD_ORDEM_COMPRA = @ordem AND CD_ENTIDADE = @entidade",
                 New DataParameter("data", CDate(txt_DtEmissao.Text)), New DataParameter("documento", CLng(Val(ed_Documento.Text))), New DataParameter("status", CInt(EStatusLancamento.Finalizado)),
                 New DataParameter("ordem", CLng(txt_NrOrdemCompra.Text)), New DataParameter("entidade", CLng(txt_Entidade.Text)))
    End Sub

    ''' <summary>Shows the note's finality combo on the value given.</summary>
    Private Sub ExibeTipoNotaFinalidade(ByVal codigoFinalidade As Integer)
        pnlTipoNotaFinalidade.Visible = True
        ' The panel is made visible and the combo is set to the given code.
        cmbTipoNotaFinalidade.SelectedValue = codigoFinalidade
    End Sub

    ''' <summary>When the note names a purchase order of its entity (NR_ORDEM_COMPRA), the entity is kept while editing.</summary>
    Private Sub VerificarOrdensCompraVinculadas(ByVal Edicao As Boolean)
        ' Acts only in edit mode, with a numeric order and entity.
        If Not Edicao OrElse Not IsNumeric(txt_NrOrdemCompra.Text) OrElse Not IsNumeric(txt_Entidade.Text) Then Exit Sub
        Dim vinculadas = Consultar(Of Integer)("SELECT COUNT(*) FROM DBO.TBL_COMPRAS_ORDEM_COMPRA WHERE CD_ORDEM_COMPRA = @ordem AND CD_ENTIDADE = @entidade",
                                               New DataParameter("ordem", CLng(txt_NrOrdemCompra.Text)), New DataParameter("entidade", CLng(txt_Entidade.Text)))
        ' The entity field is only disabled here; this method never turns it back on.
        If vinculadas > 0 Then txt_Entidade.Enabled = False
    End Sub

    ''' <summary>
    ''' The items' additional unit value (VL_UNITARIO_ADICIONAL) is their total over the quantity;
    ''' with X_Recalcular also for items that already have one.
    ''' </summary>
    Private Sub Atualiza_Valor_Unitario_Adicional(ByVal X_Recalcular As Boolean)
        If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
        ' Example: a total of 90 for 3 units gives 30. With X_Recalcular false, only items whose
        ' value is NULL or 0 are filled; lines with quantity 0 or less are never touched.
        Executar("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS SET VL_UNITARIO_ADICIONAL = VL_TOTAL / NR_QUANTIDADE WHERE CD_NOTA = @nota AND NR_QUANTIDADE > 0 AND (@todos = 1 OR ISNULL(VL_UNITARIO_ADICIONAL, 0) = 0)",
                 ParametroNota(), New DataParameter("todos", If(X_Recalcular, 1, 0)))
    End Sub

#End Region

End Class
