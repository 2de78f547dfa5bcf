' Validates the branch-code field and fills the history grids of this purchase-suggestion form.
' Clicking a row of dgv_Detalhamento reads its CD_MATERIAL and, depending on the caption of the
' selected history tab, calls one loader. Each loader here builds a WHERE clause from the material
' code, the branch codes typed in ed_Filial and the emission date range. It wraps that clause in a
' SELECT on one view, refills a cleared DataSet through Procedures.Set_Data_Pesquisa and binds the
' result through a BindingSource to that tab's grid. ValidarCampoFilial checks the same ed_Filial
' text against TBL_EMPRESAS_FILIAIS, and every method reports exceptions through
' Procedures.Trata_Erros.
Imports ADODB

Partial Public Class frm_Compras_Sugestao
    Inherits System.Windows.Forms.Form

#Region "Eventos"
    ''' <summary>
    ''' Checks each code in ed_Filial, separated by ";". Empty text sets the required-code error,
    ''' clears the label and queries nothing. Every code that is not numeric, including the empty
    ''' item left by a trailing ";", clears the label and sets that same error. Each numeric code is
    ''' looked up in the current company. Checking stops at the first code that fails, so its error
    ''' and cleared label stay on screen even when later codes are valid.
    ''' </summary>
    Private Sub ValidarCampoFilial()
        If ed_Filial.Text = "" Then
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            lbl_Filial.Text = ""
            Exit Sub
        Else
            ' Split keeps empty items, so "3;;4" yields three codes, and the middle empty one
            ' stops the loop in the non-numeric branch.
            _codigosFiliais = ed_Filial.Text.Split(";"c)

            For Each _codigoFilial In _codigosFiliais
                If IsNumeric(_codigoFilial) Then
                    ' DoEvents lets the status bar repaint before the query blocks the UI thread
                    ' for each code.
                    st_Status.Text = "Aguarde... Pesquisando Filial."
                    Application.DoEvents()
                    Dim rst As New ADODB.Recordset
                    Dim strSQL As String = vbNullString

                    With rst
                        .ActiveConnection = ConexaoBd.CnBanco
                        ' A client-side cursor makes ADO fetch all rows, so RecordCount below
                        ' holds the real row count and the zero test is meaningful.
                        .CursorLocation = CursorLocationEnum.adUseClient
                        strSQL = String.Format("SELECT DS_FILIAL" &
                             " FROM DBO.TBL_EMPRESAS_FILIAIS" &
                             " WHERE CD_FILIAL = {0} AND " &
                                   "CD_EMPRESA = {1}", _codigoFilial, Variaveis.Codigo_Empresa)

                        ' The current method name and the form name are passed with the recordset
                        ' and the SQL text.
                        Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, strSQL)

                        strSQL = String.Empty

                        If .RecordCount = 0 Then
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                            lbl_Filial.Text = ""
                            ' The recordset is closed here because Exit For skips the Close at the
                            ' end of the With block.
                            .Close()
                            Exit For
                        Else
                            ' The count includes every split item, even an empty trailing one. For
                            ' "5;" the code 5 is found and the label becomes "SELEÇÃO MULTIPLA",
                            ' then the empty item clears the label and sets the error.
                            If _codigosFiliais.Count > 1 Then
                                lbl_Filial.Text = "SELEÇÃO MULTIPLA"
                                ' Each successful lookup clears the error icon, so after a fully
                                ' valid list no error remains from an earlier attempt.
                                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                            Else
                                ' Only a single code shows the branch's own description; several
                                ' valid codes show the fixed multiple-selection text.
                                lbl_Filial.Text = .Fields("DS_FILIAL").Value
                                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                            End If
                        End If

                        .Close()
                    End With

                    ' The recordset reference is released after closing, and the next code gets a
                    ' fresh Recordset.
                    rst = Nothing
                Else
                    lbl_Filial.Text = ""
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub FrmComprasSugestaoCellClick(sender As System.Object,
                                            e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellClick
        Try
            ' The code comes from CurrentRow, not from e.RowIndex, and it is read before the
            ' RowIndex check. A header click therefore still reads the selected row. A DBNull
            ' value or a missing current row throws and ends in the Catch.
            Dim _codigoProduto As Long = dgv_Detalhamento.CurrentRow.Cells("CD_MATERIAL").Value

            If e.RowIndex >= 0 AndAlso _codigoProduto > 0 Then
                ' The loader is chosen by the tab's visible caption. Renaming a tab stops its grid
                ' from loading, because no Case Else exists and an unmatched caption does nothing.
                Dim _campoTitulo As String = tab_Historico.SelectedTab.Text

                Select Case _campoTitulo
                    Case "Compras"
                        GetCompras(_codigoProduto)
                    Case "Cotações"
                        GetCotacao(_codigoProduto)
                    Case "Solicitações"
                        GetSolicitacao(_codigoProduto)
                    Case "Vendas"
                        GetVendas(_codigoProduto)
                    Case "Outras NF"
                        GetNotasEmitidas(_codigoProduto)
                    Case "Orçamentos"
                        GetOrcamentos(_codigoProduto)
                    Case "Produtos"
                        ' This tab's loader takes no product code, unlike the others.
                        ProdutosUltimaVenda()
                    Case "Requisições"
                        GetRequisicao(_codigoProduto)
                    Case "Pedidos"
                        GetPedidos(_codigoProduto)
                    Case "Pré-Venda"
                        GetPreVenda(_codigoProduto)
                    Case "PDV / Cupom Fiscal"
                        GetPDV(_codigoProduto)
                    Case "Ordens de Compra"
                        GetOrdemCompra(_codigoProduto)
                    Case "Ordem Prod. Produzidos"
                        GetOrdemProducaoProduzido(_codigoProduto)
                    Case "Ordem Prod. Consumo"
                        GetOrdemProducaoConsumo(_codigoProduto)
                    Case "Ordem de Serviço"
                        GetOrdemServico(_codigoProduto)
                    Case "Histórico Vl. Venda"
                        GetHistoricoVlVenda(_codigoProduto)
                    Case "Contagem de Estoque"
                        GetContagemEstoque(_codigoProduto)
                    Case "Lotes"
                        ObterEstoqueLotes(_codigoProduto)
                End Select
            End If
        Catch ex As Exception
            ' Errors are not rethrown; the message and the event method's name go to Trata_Erros
            ' and the click ends.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine &
                                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                                 Me.Name,
                                 vbNullString)
            Exit Sub
        End Try
    End Sub
#End Region

#Region "Funções/Procedimentos"
#Region "Histórico de Movimentação de Itens"
    Private Sub GetCompras(ByVal CodigoProduto As Long)
        Try
            Dim strSql As String = vbNullString
            ' The Long is turned into its decimal text here, so it can be concatenated into the
            ' SQL filter.
            Dim _codigoMaterial As String = CodigoProduto

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Compras do Material."
            ' DoEvents lets the status text show before the view query runs.
            Application.DoEvents()

            ' A seed predicate that is always present, so every later clause can start with "
            ' AND".
            strSql = "(CD_ENTRADA > 0)"

            ' Each code separated by ";" is tested. When all are numeric they are all listed in the
            ' branch filter; otherwise no branch filter is added, so every branch of the company is
            ' returned.
            If Array.TrueForAll(ed_Filial.Text.Split(";"c), Function(c) IsNumeric(c)) Then
                ' Example: "1;3" becomes "AND (CD_FILIAL IN (1,3))". An empty field splits into
                ' one empty item, which is not numeric, so no branch clause is added.
                strSql = strSql & " AND (CD_FILIAL IN (" & ed_Filial.Text.Replace(";", ",") & "))"
            End If

            ' The material filter is added after the branch filter, so the clause reads
            ' CD_ENTRADA, CD_FILIAL, CD_MATERIAL in that order.
            strSql = strSql & " AND (CD_MATERIAL = " & _codigoMaterial & ")"

            ' Only the end date is tested with IsDate. The start date is converted with CDate
            ' unchecked, so a non-date start with a valid end throws and ends in the Catch.
            If IsDate(txt_DtEmissao_Fim.Text) Then
                ' DT_EMISSAO is turned into text with style 23, the yyyy-mm-dd form, to match the
                ' yyyy-MM-dd strings built here. For that fixed form, text order follows date
                ' order, and BETWEEN includes both end days whatever the time of day.
                strSql = strSql & " AND (CONVERT(VARCHAR, DT_EMISSAO, 23) " &
                             "BETWEEN CONVERT(VARCHAR, '" & Format(CDate(txt_DtEmissao_Inicio.Text), "yyyy-MM-dd") & "', 102) AND " &
                                     "CONVERT(VARCHAR, '" & Format(CDate(txt_DtEmissao_Fim.Text), "yyyy-MM-dd") & "', 102))"
            End If

            Dim rstHistorico As New Recordset

            With rstHistorico
                ' The loading indicator opens before the DataSet is cleared and filled, and
                ' Loading_Fim closes it after the grid is bound.
                Call Procedures.Loading_Inicia(False)

                ' Clearing removes the previous material's rows, so the grid never mixes two
                ' products.
                Ds_NotasEntrada.Clear()

                ' strSql is reused: the filter built above is wrapped in parentheses inside the
                ' WHERE, and rows come newest first.
                strSql = "SELECT CD_ENTRADA, CD_FILIAL, CD_EMPRESA, NR_DOCUMENTO, DT_EMISSAO, DT_RECEBIMENTO_NF," &
                         " DS_FORNECEDOR, NR_QUANTIDADE_CONVERTIDA," &
                         " VL_UNITARIO_CONVERTIDO, NR_FATOR_CONVERSAO," &
                         " NR_QUANTIDADE, VL_UNITARIO, VL_ICMS, VL_FRETE," &
                         " VL_FRETEAP, AL_IPI, NR_QUANTIDADE_CONVERTIDA," &
                         " VL_UNITARIO_CONVERTIDO, VL_UNITARIO_LIQUIDO, VL_CUSTO_OPERACAO, AL_ICMS," &
                         " VL_ICMS_ST, AL_ICMS_ST, MVA" &
                         " FROM DBO.SEL_PESQUISA_HISTORICO_MATERIAIS_COMPRA" &
                         " WHERE (" & strSql & ")" &
                         " ORDER BY DT_EMISSAO DESC"

                ' The table name passed here has to match the name read back two lines below, or
                ' Tables() finds nothing and the binding throws.
                Call Procedures.Set_Data_Pesquisa(strSql, Ds_NotasEntrada, "SEL_PESQUISA_HISTORICO_MATERIAIS_COMPRA", 0)

                Bs_NotasEntrada.DataSource = Ds_NotasEntrada
                ' The BindingSource is pointed at the filled table by name, and the grid binds to
                ' the BindingSource rather than to the DataSet directly.
                Bs_NotasEntrada.DataMember = Ds_NotasEntrada.Tables("SEL_PESQUISA_HISTORICO_MATERIAIS_COMPRA").TableName

                dgv_Compras.DataSource = Bs_NotasEntrada

                Call Procedures.Loading_Fim(False)

                strSql = String.Empty

                ' The status is reset only on success; after an exception the "Aguarde" text set
                ' above stays.
                frm_Principal.st_Status.Text = "Pronto."
            End With
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine &
                                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                                 Me.Name,
                                 vbNullString)
            Exit Sub
        End Try
    End Sub

    Private Sub GetCotacao(ByVal CodigoProduto As Long)
        Try
            Dim strSql As String = vbNullString
            ' Declared without a type, so the local takes Long from the parameter; it is turned
            ' into text only when concatenated below.
            Dim _codigoMaterial = CodigoProduto

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cotações do Material."
            Application.DoEvents()

            ' Seed predicate on the quotation key, so the supplier, branch and material clauses
            ' can each append with " AND".
            strSql = "(CD_COTACAO > 0)"

            ' The supplier filter is applied only on the quotation tab, and only when every code of
            ' the field (one, or several separated by ";") is numeric.
            If Array.TrueForAll(txt_Fornecedor_Principal.Text.Split(";"c), Function(c) IsNumeric(c)) Then
                ' Example: supplier field "12;40" gives "AND (CD_FORNECEDOR IN (12,40))", and an
                ' empty field adds nothing.
                strSql = strSql & " AND (CD_FORNECEDOR IN (" & txt_Fornecedor_Principal.Text.Replace(";", ",") & "))"
            End If

            If Array.TrueForAll(ed_Filial.Text.Split(";"c), Function(c) IsNumeric(c)) Then
                ' Same branch rule as the purchase tab: every item of ed_Filial must be numeric,
                ' or the branch clause is skipped.
                strSql = strSql & " AND (CD_FILIAL IN (" & ed_Filial.Text.Replace(";", ",") & "))"
            End If

            strSql = strSql & " AND (CD_MATERIAL = " & _codigoMaterial & ")"

            ' Same inclusive date window as the other tabs, and it runs only when the end date
            ' parses.
            If IsDate(txt_DtEmissao_Fim.Text) Then
                strSql = strSql & " AND (CONVERT(VARCHAR, DT_EMISSAO, 23) " &
                             "BETWEEN CONVERT(VARCHAR, '" & Format(CDate(txt_DtEmissao_Inicio.Text), "yyyy-MM-dd") & "', 102) AND " &
                                     "CONVERT(VARCHAR, '" & Format(CDate(txt_DtEmissao_Fim.Text), "yyyy-MM-dd") & "', 102))"
            End If

            Dim rstHistorico As New Recordset

            With rstHistorico
                Call Procedures.Loading_Inicia(False)

                Ds_Cotacao.Clear()

                ' Unlike purchases and sales, quotations are ordered oldest first.
                strSql = "SELECT CD_COTACAO, CD_FILIAL, CD_EMPRESA, CD_MOEDA, DS_MOEDA, DS_OBS, DS_FRETE, DT_EMISSAO, DS_FORNECEDOR," &
                         " NR_QUANTIDADE, VL_UNITARIO, VL_FRETE, AL_ICMS, AL_IPI, PR_REDUCAO," &
                         " VL_BASE_ICMS, VL_BASE_IPI, VL_ICMS, VL_ICMS_SUBST, VL_IPI, VL_FRETE, VL_OUTRAS, VL_CUSTO" &
                         " FROM DBO.SEL_PESQUISA_HISTORICO_MATERIAIS_COTACAO" &
                         " WHERE (" & strSql & ")" &
                         " ORDER BY DT_EMISSAO"

                ' Fills the table named after the quotation view; this name and the one read for
                ' DataMember must stay equal.
                Call Procedures.Set_Data_Pesquisa(strSql, Ds_Cotacao, "SEL_PESQUISA_HISTORICO_MATERIAIS_COTACAO", 0)

                Bs_Cotacao.DataSource = Ds_Cotacao
                Bs_Cotacao.DataMember = Ds_Cotacao.Tables("SEL_PESQUISA_HISTORICO_MATERIAIS_COTACAO").TableName

                ' The quotation grid is rebound on every click, replacing the previous material's
                ' rows.
                dgv_Cotacao.DataSource = Bs_Cotacao

                Call Procedures.Loading_Fim(False)

                strSql = String.Empty

                frm_Principal.st_Status.Text = "Pronto."
            End With
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine &
                                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                                 Me.Name,
                                 vbNullString)
            Exit Sub
        End Try
    End Sub

    Private Sub GetSolicitacao(ByVal CodigoProduto As Long)
        Try
            Dim strSql As String = vbNullString
            Dim _codigoMaterial = CodigoProduto

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cotações do Material."
            Application.DoEvents()

            ' Seed predicate on the request key; no supplier filter applies on this tab.
            strSql = "(CD_SOLICITACAO > 0)"

            ' An empty or partly non-numeric branch field skips the branch clause, as on the other
            ' tabs.
            If Array.TrueForAll(ed_Filial.Text.Split(";"c), Function(c) IsNumeric(c)) Then
                strSql = strSql & " AND (CD_FILIAL IN (" & ed_Filial.Text.Replace(";", ",") & "))"
            End If

            strSql = strSql & " AND (CD_MATERIAL = " & _codigoMaterial & ")"

            ' The requests use the same text-based date window on DT_EMISSAO as the other loaders.
            If IsDate(txt_DtEmissao_Fim.Text) Then
                strSql = strSql & " AND (CONVERT(VARCHAR, DT_EMISSAO, 23) " &
                             "BETWEEN CONVERT(VARCHAR, '" & Format(CDate(txt_DtEmissao_Inicio.Text), "yyyy-MM-dd") & "', 102) AND " &
                                     "CONVERT(VARCHAR, '" & Format(CDate(txt_DtEmissao_Fim.Text), "yyyy-MM-dd") & "', 102))"
            End If

            Dim rstHistorico As New Recordset

            With rstHistorico
                Call Procedures.Loading_Inicia(False)

                Ds_Solicitacao.Clear()

                ' Only requester, date and quantity are loaded, ordered oldest first.
                strSql = "SELECT CD_SOLICITACAO, CD_FILIAL, CD_EMPRESA, DS_SOLICITANTE, DT_EMISSAO, NR_QUANTIDADE" &
                         " FROM DBO.SEL_PESQUISA_HISTORICO_MATERIAIS_SOLICITACAO" &
                         " WHERE (" & strSql & ")" &
                         " ORDER BY DT_EMISSAO"

                ' The requests table is filled under the view's name, which the DataMember below
                ' reads back.
                Call Procedures.Set_Data_Pesquisa(strSql, Ds_Solicitacao, "SEL_PESQUISA_HISTORICO_MATERIAIS_SOLICITACAO", 0)

                Bs_Solicitacao.DataSource = Ds_Solicitacao
                Bs_Solicitacao.DataMember = Ds_Solicitacao.Tables("SEL_PESQUISA_HISTORICO_MATERIAIS_SOLICITACAO").TableName

                dgv_Solicitacao.DataSource = Bs_Solicitacao

                Call Procedures.Loading_Fim(False)

                strSql = String.Empty

                frm_Principal.st_Status.Text = "Pronto."
            End With
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine &
                                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                                 Me.Name,
                                 vbNullString)
            Exit Sub
        End Try
    End Sub

    Private Sub GetVendas(ByVal CodigoProduto As Long)
        Try
            Dim strSql As String = vbNullString
            Dim _codigoMaterial = CodigoProduto

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendas do Material."
            Application.DoEvents()

            ' Seed predicate on the sales entry key.
            strSql = "(CD_LANCAMENTO > 0)"

            If Array.TrueForAll(ed_Filial.Text.Split(";"c), Function(c) IsNumeric(c)) Then
                strSql = strSql & " AND (CD_FILIAL IN (" & ed_Filial.Text.Replace(";", ",") & "))"
            End If

            strSql = strSql & " AND (CD_MATERIAL = " & _codigoMaterial & ")"

            ' Date filter as on the other tabs, placed before the extra material/branch filter.
            If IsDate(txt_DtEmissao_Fim.Text) Then
                strSql = strSql & " AND (CONVERT(VARCHAR, DT_EMISSAO, 23) " &
                             "BETWEEN CONVERT(VARCHAR, '" & Format(CDate(txt_DtEmissao_Inicio.Text), "yyyy-MM-dd") & "', 102) AND " &
                                     "CONVERT(VARCHAR, '" & Format(CDate(txt_DtEmissao_Fim.Text), "yyyy-MM-dd") & "', 102))"
            End If

            ' The helper's text is appended as it is, with no connector added, so whatever it
            ' returns has to carry its own leading operator or be empty. Of the loaders here, only
            ' sales apply it.
            strSql = strSql & Funcoes.Get_Filtro_Material_Filial(Me)

            Dim rstHistorico As New Recordset

            With rstHistorico
                Call Procedures.Loading_Inicia(False)

                Ds_NotasFaturamento.Clear()

                ' The net total is computed in the query. Example: VL_TOTAL 100.00 and
                ' VL_DESCONTO_ITEM 7.50 give VL_TOTAL_LIQUIDO 92.50, cast to two decimal places.
                strSql = "SELECT CD_LANCAMENTO, CD_FILIAL, CD_EMPRESA," &
                               " NR_DOCUMENTO, DT_EMISSAO, DS_CLIENTE," &
                               " NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL," &
                               " VL_DESCONTO_ITEM," &
                               " CAST(VL_TOTAL - VL_DESCONTO_ITEM AS DECIMAL(18,2)) AS VL_TOTAL_LIQUIDO" &
                         " FROM DBO.SEL_PESQUISA_HISTORICO_MATERIAIS_VENDA" &
                         " WHERE (" & strSql & ")" &
                         " ORDER BY DT_EMISSAO DESC"

                ' Fills the sales table, which the binding source below reads back by the same
                ' name.
                Call Procedures.Set_Data_Pesquisa(strSql, Ds_NotasFaturamento, "SEL_PESQUISA_HISTORICO_MATERIAIS_VENDA", 0)

                Bs_NotasFaturamento.DataSource = Ds_NotasFaturamento
                Bs_NotasFaturamento.DataMember = Ds_NotasFaturamento.Tables("SEL_PESQUISA_HISTORICO_MATERIAIS_VENDA").TableName

                ' Sales go to dgv_Vendas, newest first, by the ORDER BY above.
                dgv_Vendas.DataSource = Bs_NotasFaturamento

                Call Procedures.Loading_Fim(False)

                strSql = String.Empty

                frm_Principal.st_Status.Text = "Pronto."
            End With
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine &
                                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                                 Me.Name,
                                 vbNullString)
            Exit Sub
        End Try
    End Sub

    Private Sub GetNotasEmitidas(ByVal CodigoProduto As Long)
        Try
            Dim strSql As String = vbNullString
            Dim _codigoMaterial = CodigoProduto

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendas do Material."
            Application.DoEvents()

            ' Seed predicate on the note key for the "Outras NF" tab.
            strSql = "(CD_NOTA > 0)"

            If Array.TrueForAll(ed_Filial.Text.Split(";"c), Function(c) IsNumeric(c)) Then
                strSql = strSql & " AND (CD_FILIAL IN (" & ed_Filial.Text.Replace(";", ",") & "))"
            End If

            ' The material clause is always added, so each grid shows one product at a time.
            strSql = strSql & " AND (CD_MATERIAL = " & _codigoMaterial & ")"

            If IsDate(txt_DtEmissao_Fim.Text) Then
                strSql = strSql & " AND (CONVERT(VARCHAR, DT_EMISSAO, 23) " &
                             "BETWEEN CONVERT(VARCHAR, '" & Format(CDate(txt_DtEmissao_Inicio.Text), "yyyy-MM-dd") & "', 102) AND " &
                                     "CONVERT(VARCHAR, '" & Format(CDate(txt_DtEmissao_Fim.Text), "yyyy-MM-dd") & "', 102))"
            End If

            Dim rstHistorico As New Recordset

            With rstHistorico
                Call Procedures.Loading_Inicia(False)

                Ds_NotasEmitidas.Clear()

                ' DT_DISTRATO is loaded with the converted quantity and unit price, and notes come
                ' newest first.
                strSql = "SELECT CD_NOTA, CD_FILIAL, CD_EMPRESA, NR_DOCUMENTO, DT_EMISSAO, DS_ENTIDADE, NR_QUANTIDADE_CONVERTIDA," &
                               " VL_UNITARIO_CONVERTIDO, NR_FATOR_CONVERSAO, NR_QUANTIDADE, VL_UNITARIO, DT_DISTRATO" &
                         " FROM DBO.SEL_PESQUISA_HISTORICO_MATERIAIS_NOTAS_EMITIDAS" &
                         " WHERE (" & strSql & ")" &
                         " ORDER BY DT_EMISSAO DESC"

                ' Fills the issued-notes table under the view's name.
                Call Procedures.Set_Data_Pesquisa(strSql, Ds_NotasEmitidas, "SEL_PESQUISA_HISTORICO_MATERIAIS_NOTAS_EMITIDAS", 0)

                Bs_NotasEmitidas.DataSource = Ds_NotasEmitidas
                Bs_NotasEmitidas.DataMember = Ds_NotasEmitidas.Tables("SEL_PESQUISA_HISTORICO_MATERIAIS_NOTAS_EMITIDAS").TableName

                ' The issued notes are shown in dgv_OutrasNF, matching the "Outras NF" tab
                ' caption.
                dgv_OutrasNF.DataSource = Bs_NotasEmitidas

                Call Procedures.Loading_Fim(False)

                strSql = String.Empty

                frm_Principal.st_Status.Text = "Pronto."
            End With
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine &
                                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                                 Me.Name,
                                 vbNullString)
            Exit Sub
        End Try
    End Sub

    Private Sub GetOrcamentos(ByVal CodigoProduto As Long)
        Try
            Dim strSql As String = vbNullString
            Dim _codigoMaterial = CodigoProduto

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendas do Material."
            Application.DoEvents()

            ' Seed predicate on the quote key for the "Orçamentos" tab.
            strSql = "(CD_ORCAMENTO > 0)"

            If Array.TrueForAll(ed_Filial.Text.Split(";"c), Function(c) IsNumeric(c)) Then
                strSql = strSql & " AND (CD_FILIAL IN (" & ed_Filial.Text.Replace(";", ",") & "))"
            End If

            ' The material code comes from the clicked row, passed in by the click handler.
            strSql = strSql & " AND (CD_MATERIAL = " & _codigoMaterial & ")"

            If IsDate(txt_DtEmissao_Fim.Text) Then
                strSql = strSql & " AND (CONVERT(VARCHAR, DT_EMISSAO, 23) " &
                             "BETWEEN CONVERT(VARCHAR, '" & Format(CDate(txt_DtEmissao_Inicio.Text), "yyyy-MM-dd") & "', 102) AND " &
                                     "CONVERT(VARCHAR, '" & Format(CDate(txt_DtEmissao_Fim.Text), "yyyy-MM-dd") & "', 102))"
            End If

            Dim rstHistorico As New Recordset

            With rstHistorico
                Call Procedures.Loading_Inicia(False)

                Ds_Orcamentos.Clear()

                ' The two discounts are summed and returned under the item-discount column name,
                ' so the grid shows their total. Example: 5.00 on items plus 10.00 overall shows
                ' 15.00. In SQL, a NULL in either part makes the sum NULL.
                strSql = "SELECT CD_ORCAMENTO, CD_FILIAL, CD_EMPRESA, DT_EMISSAO, DS_ENTIDADE, NR_QUANTIDADE, VL_UNITARIO," &
                               " VL_DESCONTO_ITENS + VL_DESCONTO AS VL_DESCONTO_ITENS, VL_TOTAL_LIQUIDO, CD_STATUS, DS_STATUS" &
                         " FROM DBO.SEL_PESQUISA_HISTORICO_MATERIAIS_ORCAMENTOS" &
                         " WHERE (" & strSql & ")" &
                         " ORDER BY DT_EMISSAO DESC"

                ' Fills the quotes table, named after the view, which DataMember then selects.
                Call Procedures.Set_Data_Pesquisa(strSql, Ds_Orcamentos, "SEL_PESQUISA_HISTORICO_MATERIAIS_ORCAMENTOS", 0)

                Bs_Orcamentos.DataSource = Ds_Orcamentos
                Bs_Orcamentos.DataMember = Ds_Orcamentos.Tables("SEL_PESQUISA_HISTORICO_MATERIAIS_ORCAMENTOS").TableName

                ' dgv_Orcamentos is rebound to the refreshed BindingSource, and rows come newest
                ' first with their status code and description.
                dgv_Orcamentos.DataSource = Bs_Orcamentos

                Call Procedures.Loading_Fim(False)

                strSql = String.Empty

                frm_Principal.st_Status.Text = "Pronto."
            End With
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine &
                                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                                 Me.Name,
                                 vbNullString)
            Exit Sub
        End Try
    End Sub
#End Region

#End Region

End Class
