' Handles the tax retentions and lot stock checks for the items of a billing entry. Busca_Natureza
' finds a stock nature code through a chain of queries and stores it in txt_CME, which
' ValidarInclusaoPorLote then reads to decide whether stock is enforced. When the requested
' quantity exceeds a lot's stock, the item is split across valid lots. Each split row is saved
' through GravarItemLoteAutomaticamente while GravacaoAutomaticaLote is set. The retention
' routines write per-item PIS/COFINS values and the entry-level retained total, and the client's
' retention flags are reloaded whenever ed_Cliente changes.
Imports System.Globalization
Imports Mivorio.Empresarial.Entities

Partial Public Class frm_Notas_Faturamento_Itens
    Inherits Form

    ''' <summary>
    ''' The stock nature (CME) of the product in txt_Produto, as the counter-order screen finds it:
    ''' the company's product setting, then the product, its sub-group and the branch, taking the
    ''' in-state code (DUF) when the client is in the branch's state and the out-of-state one (FUF)
    ''' otherwise; an empty txt_CME takes it. "" when none is set.
    ''' </summary>
    Private Function Busca_Natureza() As String
        Try
            Dim _codProduto = txt_Produto.Text
            ' A non-numeric product code returns before any query runs, so the code concatenated
            ' into the SQL below is always numeric.
            If Not IsNumeric(_codProduto) Then Return ""
            ' Chooses which column is read from every query; a non-numeric client code makes CInt
            ' throw, which the Catch turns into "".
            Dim Mesma_UF As Boolean = Verifica_UF_Filial_Entidade(Codigo_Filial, CInt(frm_Notas_Faturamento.txt_Cliente.Text))
            ' The queries run in precedence order and the first numeric value found wins, so a
            ' company setting overrides the product, which overrides the sub-group, which
            ' overrides the branch.
            For Each X_SQL As String In New String() {
                "SELECT CD_CME_DUF, CD_CME_FUF FROM DBO.SEL_MATERIAIS_CME_EMPRESA WHERE CD_MATERIAL = " & _codProduto & " AND CD_EMPRESA = " & Codigo_Empresa,
                "SELECT CD_CME_DUF, CD_CME_FUF FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = " & _codProduto & "",
                "SELECT dbo.TBL_MATERIAIS.CD_MATERIAL, dbo.TBL_MATERIAIS_SUBGRUPO.CD_CME_DUF, dbo.TBL_MATERIAIS_SUBGRUPO.CD_CME_FUF FROM dbo.TBL_MATERIAIS INNER JOIN dbo.TBL_MATERIAIS_SUBGRUPO ON dbo.TBL_MATERIAIS.CD_SUBGRUPO = dbo.TBL_MATERIAIS_SUBGRUPO.CD_SUBGRUPO WHERE dbo.TBL_MATERIAIS.CD_MATERIAL = " & _codProduto & "",
                "SELECT CD_CME_DUF, CD_CME_FUF FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & ""}
                Dim X_Recordset As New ADODB.Recordset
                X_Recordset.ActiveConnection = CnBanco
                X_Recordset.CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, X_Recordset, X_SQL)
                Dim X_Natureza As String = ""
                If X_Recordset.RecordCount > 0 Then
                    Dim Valor = X_Recordset.Fields(If(Mesma_UF, "CD_CME_DUF", "CD_CME_FUF")).Value
                    ' A null or non-numeric column leaves X_Natureza empty, so the loop falls
                    ' through to the next, more general source.
                    If IsNumeric(Valor) Then X_Natureza = CStr(Valor)
                End If
                X_Recordset.Close()
                If IsNumeric(X_Natureza) Then
                    ' A value already in txt_CME is kept, but the code found is still returned.
                    If String.IsNullOrWhiteSpace(txt_CME.Text) Then txt_CME.Text = X_Natureza
                    Return X_Natureza
                End If
            Next
            Return ""
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Re-reads every item of the entry, recomputes each item's IRRF and writes the sum of PIS,
    ''' COFINS, CSLL and IRRF retentions to VL_IMPOSTO_RETIDO_PRODUTOS on the entry.
    ''' </summary>
    Private Sub AtualizarTotalRetencaoNota()
        frm_Principal.st_Status.Text = "Aguarde... Atualizando Retenções."
        Application.DoEvents()
        Dim Rscalc As New ADODB.Recordset

        Try

            Dim PrimeiraRetencao As Decimal = 0
            Dim SegundaRetencao As Decimal = 0
            Dim TerceiraRetencao As Decimal = 0
            Dim QuartaRetencao As Decimal = 0
            Dim QuintaRetencao As Decimal
            Dim SextaRetencao As Decimal = 0
            Dim AliquotaIrrfNotaFiscal As Decimal = CDec(Busca_Campo_Tabela("", "", "PR_IRRF_NOTA_FISCAL", "TBL_IMPOSTOS", "CD_EMPRESA = " & Codigo_Empresa, "", ""))
            Dim SQLCALC As String
            Dim ValorTotalItensNaoRetidos As Decimal
            With Rscalc
                .ActiveConnection = CnBanco
                .CursorLocation = 3
                SQLCALC = $"SELECT CD_LANCAMENTO, CD_ITEM, CD_MATERIAL, VL_TOTAL, VL_DESCONTO_ITEM, VL_DESCONTO_RATEADO, NR_PERCENTUAL_RET_PIS, NR_PERCENTUAL_RET_COFINS, VL_CSLL_RETIDO, VL_IRRF_RETIDO  FROM TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = {CLng(ed_Lancamento.Text)}"
                Abrir_RecordSet(New System.Diagnostics.StackFrame().GetMethod().Name, Me.Name, 0, Rscalc, SQLCALC)
                SQLCALC = String.Empty
                Dim TotalLancamento As Integer = 0
                If .RecordCount > 0 Then
                    Do While Not .EOF
                        If Not IsDBNull(.Fields("NR_PERCENTUAL_RET_PIS").Value) Then
                            ' PIS is a percentage of the item total, e.g. 1000.00 with 0.65 gives
                            ' 6.50.
                            PrimeiraRetencao += CDec(.Fields("VL_TOTAL").Value) * (CDec(.Fields("NR_PERCENTUAL_RET_PIS").Value) / 100)
                        End If

                        If Not IsDBNull(.Fields("NR_PERCENTUAL_RET_COFINS").Value) Then
                            ' COFINS uses the same rule, e.g. 1000.00 with 3 gives 30.00.
                            SegundaRetencao += (CDec(.Fields("VL_TOTAL").Value) * CDec(.Fields("NR_PERCENTUAL_RET_COFINS").Value)) / 100
                        End If

                        If Not IsDBNull(.Fields("VL_CSLL_RETIDO").Value) Then
                            ' CSLL is summed as already stored on the item, not recalculated.
                            TerceiraRetencao += Rscalc.Fields("VL_CSLL_RETIDO").Value
                        End If

                        If Not IsDBNull(.Fields("VL_IRRF_RETIDO").Value) Then
                            ' Only items that already carry a positive IRRF get it recalculated
                            ' and count toward the IRRF base.
                            If CDec(.Fields("VL_IRRF_RETIDO").Value) > 0 Then
                                Dim VL_DESCONTO_ITEM = If(IsDBNull(.Fields("VL_DESCONTO_ITEM").Value), 0, CDec(.Fields("VL_DESCONTO_ITEM").Value))
                                Dim VL_DESCONTO_RATEADO = If(IsDBNull(.Fields("VL_DESCONTO_RATEADO").Value), 0, CDec(.Fields("VL_DESCONTO_RATEADO").Value))

                                ' The item's own discount takes precedence over the prorated one.
                                ' For example, total 1000, item discount 0 and prorated 50 give a
                                ' base of 950, and a 1.5 rate writes 14.25.
                                Dim VL_DESCONTO = If(VL_DESCONTO_ITEM > 0, VL_DESCONTO_ITEM, VL_DESCONTO_RATEADO)
                                Dim VL_TOTALITEM = CDec(.Fields("VL_TOTAL").Value) - VL_DESCONTO
                                ' A discount larger than the total clamps the base to zero instead
                                ' of going negative.
                                Dim RetencaoIrrf = If(VL_TOTALITEM > 0, VL_TOTALITEM, CDec(0))
                                ValorTotalItensNaoRetidos += RetencaoIrrf
                                If CDec(AliquotaIrrfNotaFiscal) > 0 Then
                                    Dim TotalVlIrrfRetido = CDec(RetencaoIrrf * (CDec(AliquotaIrrfNotaFiscal / 100)))
                                    Dim ItemId As String = .Fields("CD_ITEM").Value.ToString
                                    ' Formatted with the invariant culture and two decimals so the
                                    ' SQL always receives a dot as decimal separator.
                                    CnBanco.Execute($"UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET VL_IRRF_RETIDO = {TotalVlIrrfRetido.ToString("F2", CultureInfo.InvariantCulture)} WHERE CD_LANCAMENTO = {CLng(ed_Lancamento.Text)} AND CD_ITEM = {ItemId}")
                                End If
                            End If
                        End If

                        ' Gross total of every item, retained or not, used as the IRRF base for
                        ' the whole-note case below.
                        QuintaRetencao += CDec(Rscalc.Fields("VL_TOTAL").Value)
                        TotalLancamento += 1
                        .MoveNext()
                    Loop
                End If
                .Close()
            End With
            Rscalc = Nothing

            ' With a company IRRF rate, the note IRRF comes from the summed item bases. If no item
            ' had a base, it comes from the gross total, but only when the client's
            ' X_DESCONTA_RETENCAO_TOTAL_NF reads "True".
            If CDec(AliquotaIrrfNotaFiscal) > 0 Then
                If CDec(ValorTotalItensNaoRetidos) > 0 Then
                    QuartaRetencao = CDec(ValorTotalItensNaoRetidos * (CDec(AliquotaIrrfNotaFiscal) / 100))
                Else
                    If CDec(QuartaRetencao) = 0 Then
                        If Busca_Campo_Tabela("", "", "X_DESCONTA_RETENCAO_TOTAL_NF", "TBL_ENTIDADES", "CD_ENTIDADE = " & CLng(ed_Cliente.Text), "", "") = "True" Then
                            QuartaRetencao = CDec(QuintaRetencao * (CDec(AliquotaIrrfNotaFiscal) / 100))
                        End If
                    End If
                End If
            End If

            ' The gross total accumulated in QuintaRetencao is not part of the retained sum.
            Dim SimulacaoImposto As Decimal = PrimeiraRetencao + SegundaRetencao + QuartaRetencao + TerceiraRetencao
            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_IMPOSTO_RETIDO_PRODUTOS = " & SimulacaoImposto.ToString("F2", CultureInfo.InvariantCulture) & " WHERE CD_LANCAMENTO = " & CLng(ed_Lancamento.Text))

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Any failure is swallowed: the open recordset is closed and the status bar is reset,
            ' leaving the stored total unchanged.
            If Rscalc IsNot Nothing AndAlso Rscalc.State <> 0 Then Rscalc.Close()
            frm_Principal.st_Status.Text = "Pronto."
        End Try
    End Sub

    ''' <summary>
    ''' Writes the PIS and COFINS retention percentage and value for the current item only, matched
    ''' by entry, item and material.
    ''' </summary>
    Private Sub AtualizarValoresRetidos()
        frm_Principal.st_Status.Text = "Aguarde... Atualizando Retenções."
        Application.DoEvents()
        Try
            ' The value is ed_VlTotal times the percentage over 100, e.g. 1000 and 0.65 give 6.5.
            ' Commas are replaced by dots so the number reads correctly in SQL under a
            ' comma-decimal culture.
            If IsNumeric(nr_Percentual_Retencao_Pis) Then
                CnBanco.Execute(String.Format(" UPDATE TBL_NOTAS_FATURAMENTO_ITENS SET NR_PERCENTUAL_RET_PIS = {0}  WHERE CD_LANCAMENTO = {1} AND CD_ITEM ={2} AND CD_MATERIAL = {3} ", Convert.ToDouble(nr_Percentual_Retencao_Pis).ToString.Replace(",", "."), CLng(ed_Lancamento.Text), CLng(ed_Item.Text), codigo_material))
                CnBanco.Execute(String.Format(" UPDATE TBL_NOTAS_FATURAMENTO_ITENS SET VL_PIS_RETIDO = {0}  WHERE CD_LANCAMENTO = {1} AND CD_ITEM ={2} AND CD_MATERIAL = {3} ", (CDbl(ed_VlTotal.Text) * Convert.ToDouble(nr_Percentual_Retencao_Pis / 100)).ToString.Replace(",", "."), CLng(ed_Lancamento.Text), CLng(ed_Item.Text), codigo_material))
            End If

            If IsNumeric(nr_Percentual_Retencao_Cofins) Then
                CnBanco.Execute(String.Format(" UPDATE TBL_NOTAS_FATURAMENTO_ITENS SET NR_PERCENTUAL_RET_COFINS = {0}  WHERE CD_LANCAMENTO = {1} AND CD_ITEM ={2} AND CD_MATERIAL = {3} ", Convert.ToDouble(nr_Percentual_Retencao_Cofins).ToString.Replace(",", "."), CLng(ed_Lancamento.Text), CLng(ed_Item.Text), codigo_material))
                CnBanco.Execute(String.Format(" UPDATE TBL_NOTAS_FATURAMENTO_ITENS SET Vl_COFINS_RETIDO = {0}  WHERE CD_LANCAMENTO = {1} AND CD_ITEM ={2} AND CD_MATERIAL = {3} ", (CDbl(ed_VlTotal.Text) * Convert.ToDouble(nr_Percentual_Retencao_Cofins / 100)).ToString.Replace(",", "."), CLng(ed_Lancamento.Text), CLng(ed_Item.Text), codigo_material))
            End If
        Catch ex As Exception
        End Try
        ' Reached whether or not an update failed, since the Catch is empty.
        frm_Principal.st_Status.Text = "Pronto."
    End Sub
    ''' <summary>
    ''' Always passes when lot control is off; empty fields become "0" so the conversions below do
    ''' not see blank text.
    ''' </summary>
    Private Function ValidarLote(gravacaoAutomaticaLote As Boolean) As Boolean
        If Not UsaControleLote Then
            Return True
        End If

        Dim lote = If(String.IsNullOrEmpty(txt_Lote.Text), "0", txt_Lote.Text)
        Dim codigoProduto = If(String.IsNullOrEmpty(txt_Produto.Text), "0", txt_Produto.Text)
        Dim quantidade = If(String.IsNullOrEmpty(txt_NrQuantidade.Text), "0", txt_NrQuantidade.Text)
        Dim almoxarifado = If(String.IsNullOrEmpty(txt_Almoxarifado.Text), "0", txt_Almoxarifado.Text)

        ValidarEstoqueAlmoxarifadoLote(CInt((codigoProduto)), almoxarifado, lote, CDec((quantidade)), False)
        ' Lot and product text must hold whole numbers for the CInt conversions to succeed.
        Return ValidarInclusaoPorLote(gravacaoAutomaticaLote, CInt((lote)), CInt((codigoProduto)), CDec((quantidade)))
    End Function

    Private Function ValidarInclusaoPorLote(inclusaoAutomaticaLote As Boolean, codigoLote As Integer, codigoProduto As Integer, quantidadeSolicitada As Decimal) As Boolean
        ' Automatic inclusion returns True at once, without any stock check.
        If inclusaoAutomaticaLote Then
            Return inclusaoAutomaticaLote
        End If

        Dim estoqueDisponivel = _estoqueServico.ObterEstoqueDisponivel(codigoProduto, codigoLote)
        ' Fills txt_CME first so the stock nature record can be looked up.
        If (String.IsNullOrWhiteSpace(txt_CME.Text)) Then
            Busca_Natureza()
        End If
        Dim dnf = CInt(If(String.IsNullOrEmpty(txt_CME.Text), 0, txt_CME.Text))
        ' A code with no record falls back to a new Cme instance instead of Nothing.
        Dim verificaEstoques = If(_bancoContexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Contabilidade.Cme)(Function(x) x.CodigoCme = dnf).FirstOrDefault(), New Mivorio.Empresarial.BD.Tabelas.Contabilidade.Cme())
        ' With zero stock, inclusion is allowed only when the stock nature does not control stock.
        If (estoqueDisponivel = 0) Then
            If verificaEstoques.BoolEstoque = False Then
                Return True
            End If
        End If

        ' For example, 10 requested against 4 available looks for lots that together cover 10.
        ' When found, the item is split across them and False is returned so the typed entry is
        ' not saved as well.
        If (quantidadeSolicitada > estoqueDisponivel) Then
            Dim lotes = _loteServico.ObterLotesValidosConsumoDistribuidos(codigoLote, codigoProduto, quantidadeSolicitada, False)
            If (lotes.Count > 0) Then
                IncluirItensDistribuidamenteLote(lotes)
                Return False
            Else
                ' With no lots available, this call decides whether including without stock is
                ' accepted; True lets the item through.
                Dim estoqueNegativo = _loteServico.MensagemInclusaoSemEstoque(False, codigoProduto, estoqueDisponivel, quantidadeSolicitada, dnf)
                If (estoqueNegativo) Then
                    Return True
                End If

                ' Otherwise the lot field is flagged and inclusion is refused.
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Quantidade em lote indisponível!", ErrorIconAlignment.MiddleLeft)
                Return False
            End If
        Else
            Return True
        End If
    End Function

    Private Sub IncluirItensDistribuidamenteLote(lotesValidosConsumo As List(Of Mivorio.Empresarial.BD.Tabelas.Estoque.MaterialEstoqueLote))
        ' The flag stays set while each lot row is saved; the loop stops at the first validation
        ' error shown on the form.
        GravacaoAutomaticaLote = True
        For Each item In lotesValidosConsumo
            If (Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)) Then
                Exit Sub
            End If
            GravarItemLoteAutomaticamente(item)
        Next
        GravacaoAutomaticaLote = False
    End Sub

    ''' <summary>
    ''' Loads the form with one lot's data, taking the quantity from that lot's stock, and then
    ''' saves it as a new item.
    ''' </summary>
    Private Sub GravarItemLoteAutomaticamente(lote As Mivorio.Empresarial.BD.Tabelas.Estoque.MaterialEstoqueLote)
        Dim material = _materialRepositorio.BuscarMaterial(lote.CodigoMaterial)
        txt_Lote.Text = lote.CodigoLote
        lbl_Produto.Text = material.Descricao
        txt_Produto.Text = lote.CodigoMaterial
        lbl_Unidade.Text = _bancoContexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros.MaterialUnidade)(Function(x) x.Codigo = material.CodigoUnidade).FirstOrDefault.Abreviatura
        txt_NrQuantidade.Text = lote.NumeroEstoque
        ' Discount is unit price times lot quantity times the discount percentage over 100, e.g.
        ' 10.00 × 5 × 2% = 1.00.
        txt_VlDesconto.Text = CDbl(CDec(txt_VlUnitario.Text) * lote.NumeroEstoque) * (CDbl(CDec(txt_PrDesconto.Text)) / 100)
        ' The total is unit price times quantity, with the discount kept only in txt_VlDesconto.
        ed_VlTotal.Text = CDec(txt_VlUnitario.Text) * lote.NumeroEstoque
        txt_OBS.Text = String.Empty
        ' Runs before lot validation and saving so txt_CME holds the nature code for this product.
        Call Busca_Natureza()
        txt_Lote_Validating(Me, New System.ComponentModel.CancelEventArgs())
        Gravar(0, True)
    End Sub

    Private Function CalculaValorTotalItemValorMetragem()
        ' An empty product code is passed as 0, and the total is then reformatted with the
        ' Standard numeric format.
        ed_VlTotal.Text = Funcoes.CalcularValorTotalMetragem(If(txt_Produto.Text = "", 0, txt_Produto.Text), MetroQuadradoCalculado, txt_NrQuantidade.Text, txt_VlUnitario.Text)
        ed_VlTotal.Text = Format(ed_VlTotal.Text, "Standard")
    End Function

    Private Sub ed_Cliente_TextChanged(sender As Object, e As EventArgs) Handles ed_Cliente.TextChanged
        ' Reloads the retention flags on every change that yields a numeric code; when no entity
        ' matches, the previous client's flags remain.
        If IsNumeric(Me.ed_Cliente.Text) Then
            Dim Entidade = _bancoContexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Entidade)(Function(x) x.Codigo = CDbl(ed_Cliente.Text)).FirstOrDefault()
            If (Entidade IsNot Nothing) Then
                retemCofins = Entidade.RetemCofins
                retemCsll = Entidade.RetemCsll
                retemINSS = Entidade.RetemInss
                retemIRRF = Entidade.RetemIrrf
                retemISS = Entidade.RetemIss
                retemPis = Entidade.RetemPis
            End If
        End If
    End Sub
End Class
