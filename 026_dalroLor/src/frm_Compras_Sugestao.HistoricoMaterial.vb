' Fills the product history tabs and turns ticked suggestion rows into purchase orders. Every
' history query ends in Tabela_Historico, which copies the recordset into a DataTable for a grid
' or BindingSource. Most tabs go through Carregar_Historico_Produto with a view and a date column.
' Filtro_Filiais turns the branch codes of ed_Filial into parameters, and its placeholders must be
' appended in the same order as their values. GerarOrdemCompra reads the ticked rows back from
' TMP_MATERIAIS_SUGESTAO_COMPRA, the same per-user table Carrega_Grid_Itens shows, groups them by
' supplier and writes each order with its items.
Imports ADODB

Partial Public Class frm_Compras_Sugestao
    Inherits System.Windows.Forms.Form

#Region "Histórico do Material"

    ''' <summary>
    ''' The rows of a recordset as a table whose cells keep the values' own types, so the grids'
    ''' number and date formats apply to them.
    ''' </summary>
    Private Shared Function Tabela_Historico(ByVal Rs As ADODB.Recordset) As DataTable
        ' Each column is typed Object, so a cell holds whatever the field value is, including
        ' DBNull. An empty recordset gives a table with columns and no rows. The recordset is read
        ' to the end and closed here, so callers must not use it afterwards.
        Dim Tabela As New DataTable
        For i As Integer = 0 To Rs.Fields.Count - 1
            Tabela.Columns.Add(Rs.Fields(i).Name, GetType(Object))
        Next
        Do While Not Rs.EOF
            Dim Linha = Tabela.NewRow()
            For i As Integer = 0 To Rs.Fields.Count - 1
                Linha(i) = Rs.Fields(i).Value
            Next
            Tabela.Rows.Add(Linha)
            Rs.MoveNext()
        Loop
        Rs.Close()
        Return Tabela
    End Function

    ''' <summary>Shows the suggestion rows this user's search left in TMP_MATERIAIS_SUGESTAO_COMPRA.</summary>
    Private Sub Carrega_Grid_Itens()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Sugestão de Compra."
            Application.DoEvents()

            ' With AutoGenerateColumns off, only the columns already defined on the grid appear.
            dgv_Detalhamento.AutoGenerateColumns = False
            ' Rows are filtered by the logged user's code, so each user sees only their own
            ' suggestion rows, ordered by description.
            dgv_Detalhamento.DataSource = Tabela_Historico(Executar_Consulta("SELECT * FROM DBO.TMP_MATERIAIS_SUGESTAO_COMPRA WHERE CD_USUARIO = ? ORDER BY DS_MATERIAL", Variaveis.Codigo_Usuario))

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine &
                                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                                 Me.Name,
                                 vbNullString)
        End Try
    End Sub

    ''' <summary>
    ''' Fills one history tab with the rows of a history view for the product: as GetCompras does,
    ''' the branch filter applies to the codes ed_Filial holds and the date range when the end date
    ''' is a date, compared as yyyy-mm-dd text on the view's date column.
    ''' </summary>
    Private Sub Carregar_Historico_Produto(ByVal Descricao As String, ByVal Visao As String, ByVal Campo_Data As String,
                                           ByVal Filtrar_Filial As Boolean, ByVal CodigoProduto As Long,
                                           ByVal Fonte As BindingSource, ByVal Grade As DataGridView)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando " & Descricao & " do Material."
            Application.DoEvents()

            ' Parameter values are collected in the order their ? placeholders are appended:
            ' product, then branch codes, then start and end date.
            Dim Condicao As String = "(CD_MATERIAL = ?)"
            Dim Valores As New List(Of Object) From {CodigoProduto}

            ' When Filtrar_Filial is False, as for the sale price history, no branch placeholder
            ' or value is added.
            If Filtrar_Filial Then Condicao &= Filtro_Filiais("CD_FILIAL", Valores)

            ' Only the end date decides whether the range applies. Style 23 turns the column into
            ' yyyy-mm-dd text, which compares in date order and drops the time, so BETWEEN
            ' includes both end days whole.
            If IsDate(txt_DtEmissao_Fim.Text) Then
                Condicao &= " AND (CONVERT(VARCHAR, " & Campo_Data & ", 23) BETWEEN ? AND ?)"
                Valores.Add(Format(CDate(txt_DtEmissao_Inicio.Text), "yyyy-MM-dd"))
                Valores.Add(Format(CDate(txt_DtEmissao_Fim.Text), "yyyy-MM-dd"))
            End If

            Procedures.Loading_Inicia(False)

            ' Visao and Campo_Data are written into the SQL text rather than passed as parameters.
            ' The newest rows come first.
            Fonte.DataSource = Tabela_Historico(Executar_Consulta("SELECT * FROM DBO." & Visao & " WHERE " & Condicao & " ORDER BY " & Campo_Data & " DESC", Valores.ToArray()))
            Grade.DataSource = Fonte

            Procedures.Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine &
                                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                                 Me.Name,
                                 vbNullString)
        End Try
    End Sub

    ''' <summary>
    ''' The branch filter of the history tabs: the codes of ed_Filial, one or several separated by ";", each added
    ''' to Valores as a parameter; none when a part is not a number (an empty field filters no branch).
    ''' </summary>
    Private Function Filtro_Filiais(ByVal Coluna As String, ByVal Valores As List(Of Object)) As String
        ' Splitting an empty field gives one empty part, which is not numeric, so no filter is
        ' added. A trailing ; has the same effect.
        Dim Codigos() As String = ed_Filial.Text.Split(";"c)
        If Not Array.TrueForAll(Codigos, Function(c) IsNumeric(c)) Then Return ""
        For Each Codigo As String In Codigos
            Valores.Add(CLng(Codigo))
        Next
        ' For 1;4, Valores gains 1 and 4 and the text is " AND (CD_FILIAL IN (?, ?))". For 1;x
        ' nothing is added. The caller must append this text at the point where these values sit
        ' in Valores.
        Return " AND (" & Coluna & " IN (" & String.Join(", ", Codigos.Select(Function(c) "?")) & "))"
    End Function

    ''' <summary>
    ''' Each wrapper below names the view and the date column its tab filters on, and all of them
    ''' apply the branch filter. The production-order tabs use DT_ENTRADA.
    ''' </summary>
    Private Sub GetRequisicao(ByVal CodigoProduto As Long)
        Carregar_Historico_Produto("Requisições", "SEL_PESQUISA_HISTORICO_MATERIAIS_REQUISICAO", "DT_EMISSAO", True, CodigoProduto, Bs_Requisicao, dgv_Requisicoes)
    End Sub

    Private Sub GetPedidos(ByVal CodigoProduto As Long)
        Carregar_Historico_Produto("Pedidos", "SEL_PESQUISA_HISTORICO_MATERIAIS_PEDIDOS", "DT_EMISSAO", True, CodigoProduto, Bs_Pedidos, dgv_Pedidos)
    End Sub

    Private Sub GetPreVenda(ByVal CodigoProduto As Long)
        Carregar_Historico_Produto("Pré-Vendas", "SEL_PESQUISA_HISTORICO_MATERIAIS_PRE_VENDA", "DT_EMISSAO", True, CodigoProduto, Bs_PreVenda, dgv_Pre_Venda)
    End Sub

    Private Sub GetPDV(ByVal CodigoProduto As Long)
        Carregar_Historico_Produto("Cupons Fiscais", "SEL_PESQUISA_HISTORICO_MATERIAIS_PDV", "DT_EMISSAO", True, CodigoProduto, Bs_PDV, dgv_PDV)
    End Sub

    Private Sub GetOrdemCompra(ByVal CodigoProduto As Long)
        Carregar_Historico_Produto("Ordens de Compra", "SEL_PESQUISA_HISTORICO_MATERIAIS_ORDEM_COMPRA", "DT_EMISSAO", True, CodigoProduto, Bs_OrdemCompra, dgv_OrdemCompra)
    End Sub

    Private Sub GetOrdemProducaoProduzido(ByVal CodigoProduto As Long)
        Carregar_Historico_Produto("Ordens de Produção Produzidas", "SEL_PESQUISA_HISTORICO_MATERIAIS_OP_PRODUZIDOS", "DT_ENTRADA", True, CodigoProduto, Bs_Ordem_Producao_Produzido, dgv_Ordem_Producao_Produzido)
    End Sub

    Private Sub GetOrdemProducaoConsumo(ByVal CodigoProduto As Long)
        Carregar_Historico_Produto("Consumos de Ordens de Produção", "SEL_PESQUISA_HISTORICO_MATERIAIS_OP_CONSUMO", "DT_ENTRADA", True, CodigoProduto, Bs_Ordem_Producao_Consumo, dgv_Ordem_Producao_Consumo)
    End Sub

    Private Sub GetOrdemServico(ByVal CodigoProduto As Long)
        Carregar_Historico_Produto("Ordens de Serviço", "SEL_PESQUISA_HISTORICO_MATERIAIS_ORDEM_SERVICO", "DT_EMISSAO", True, CodigoProduto, Bs_Ordem_Servico, dgv_Ordem_Servico)
    End Sub

    ''' <summary>The sale price history has no branch: only product and dates apply.</summary>
    Private Sub GetHistoricoVlVenda(ByVal CodigoProduto As Long)
        Carregar_Historico_Produto("Histórico do Valor de Venda", "SEL_MATERIAIS_HISTORICO_MARKUP", "DT_ATUALIZACAO", False, CodigoProduto, Bs_Historico_Vl_Venda, dgv_Historico_Vl_Venda)
    End Sub

    ''' <summary>Finished stock counts (status 2) of the company that hold the product.</summary>
    Private Sub GetContagemEstoque(ByVal CodigoProduto As Long)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contagens de Estoque do Material."
            Application.DoEvents()

            Dim Sql As String = "SELECT ESTOQUE.CD_LANCAMENTO AS CD_LANCAMENTO_CONTAGEM, ESTOQUE.CD_FILIAL AS CD_FILIAL_CONTAGEM, " &
                                "ESTOQUE.DT_LANCAMENTO AS DT_LANCAMENTO_CONTAGEM, ESTOQUE.DS_OBS AS DS_OBS_CONTAGEM " &
                                "FROM TBL_MATERIAIS_CONTAGEM_ESTOQUE ESTOQUE WHERE ESTOQUE.CD_STATUS = 2 AND ESTOQUE.CD_EMPRESA = ?"
            ' Values follow the placeholders: company, branches, the two dates, and finally the
            ' product for the subquery appended at the end.
            Dim Valores As New List(Of Object) From {Variaveis.Codigo_Empresa}

            Sql &= Filtro_Filiais("ESTOQUE.CD_FILIAL", Valores)

            If IsDate(txt_DtEmissao_Fim.Text) Then
                Sql &= " AND (CONVERT(VARCHAR, ESTOQUE.DT_LANCAMENTO, 23) BETWEEN ? AND ?)"
                Valores.Add(Format(CDate(txt_DtEmissao_Inicio.Text), "yyyy-MM-dd"))
                Valores.Add(Format(CDate(txt_DtEmissao_Fim.Text), "yyyy-MM-dd"))
            End If

            ' The subquery keeps only counts that have at least one item of this product. The rows
            ' are ordered by registration date, while the range is on the posting date.
            Sql &= " AND ESTOQUE.CD_LANCAMENTO IN (SELECT DISTINCT CD_LANCAMENTO FROM TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS ITENS WHERE ITENS.CD_MATERIAL = ?)" &
                   " ORDER BY ESTOQUE.DT_CADASTRO DESC"
            Valores.Add(CodigoProduto)

            Procedures.Loading_Inicia(False)
            dgvContagemEstoque.DataSource = Tabela_Historico(Executar_Consulta(Sql, Valores.ToArray()))
            Procedures.Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine &
                                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                                 Me.Name,
                                 vbNullString)
        End Try
    End Sub

    ''' <summary>Stock of the product per lot, as the material history screen shows it.</summary>
    Private Sub ObterEstoqueLotes(ByVal CodigoProduto As Long)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Estoque Lotes."
            Application.DoEvents()

            ' Here the values are written into the condition text, because
            ' _materialRepositorio.ObterEstoqueLotes takes only that string. Branch codes pass
            ' through CLng first. The same all-numeric rule as in Filtro_Filiais decides whether
            ' branches are filtered.
            Dim Condicionais As String = String.Format("(TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES.CD_EMPRESA = {0}){1}", Variaveis.Codigo_Empresa, vbNewLine)
            If Array.TrueForAll(ed_Filial.Text.Split(";"c), Function(c) IsNumeric(c)) Then
                Condicionais += String.Format(" AND (TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES.CD_FILIAL IN ({0})){1}", String.Join(", ", ed_Filial.Text.Split(";"c).Select(Function(c) CLng(c))), vbNewLine)
            End If
            Condicionais += String.Format(" AND (TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES.CD_MATERIAL = {0}){1}", CodigoProduto, vbNewLine)

            Procedures.Loading_Inicia(False)
            dgv_Lotes.AutoGenerateColumns = False
            dgv_Lotes.DataSource = _materialRepositorio.ObterEstoqueLotes(Condicionais)
            Procedures.Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine &
                                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                                 Me.Name,
                                 vbNullString)
        End Try
    End Sub

    ''' <summary>Last sale value of the products sold in the branch filter.</summary>
    Private Sub ProdutosUltimaVenda()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Últimas Vendas."
            Application.DoEvents()

            ' Neither product nor dates apply here; only company and branches do.
            Dim Sql As String = "SELECT CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, VL_ULTIMA_VENDA FROM DBO.SEL_PESQUISA_VALOR_ULTIMA_VENDA_PRODUTO WHERE (CD_EMPRESA = ?)"
            Dim Valores As New List(Of Object) From {Variaveis.Codigo_Empresa}
            Sql &= Filtro_Filiais("CD_FILIAL", Valores)

            Procedures.Loading_Inicia(False)
            ' The result is bound through Bs_Produtos_Ult_Vendas rather than set on a grid
            ' directly.
            Bs_Produtos_Ult_Vendas.DataSource = Tabela_Historico(Executar_Consulta(Sql, Valores.ToArray()))
            Procedures.Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine &
                                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                                 Me.Name,
                                 vbNullString)
        End Try
    End Sub

#End Region

#Region "Ordem de Compra"

    ''' <summary>
    ''' Turns the ticked suggestion rows into purchase orders (status 1): one order for the
    ''' supplier typed in txt_Fornecedor or, without one, one order per supplier of the rows' last
    ''' purchase. Each row becomes an item with the suggested quantity at its replacement cost;
    ''' wallet and payment form come from the screen. The orders' totals are then recalculated.
    ''' </summary>
    Private Sub GerarOrdemCompra()
        Try
            ' An empty grid returns at once, before any field is checked.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            ' EndEdit commits a cell still being edited, so its CellEndEdit updates X_GERAR before
            ' the rows are read.
            dgv_Detalhamento.EndEdit()

            ' Both fields are checked before Verifica_ErrorProvider, so one message covers a
            ' missing wallet and a missing payment form together.
            If Not IsNumeric(txt_Carteira.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_FrPagto.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' A null X_GERAR counts as unticked. This count only decides whether anything is
            ' ticked; the rows written are those the temporary table marks.
            Dim Marcados = dgv_Detalhamento.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not IsDBNull(r.Cells("X_GERAR").Value) AndAlso CBool(r.Cells("X_GERAR").Value)).ToList()
            If Marcados.Count = 0 Then
                MsgBox("NENHUM ITEM SELECIONADO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' DefaultButton2 makes No the default answer.
            If MsgBox("Confirma Gerar Ordem de Compra dos Itens Selecionados?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            Procedures.Loading_Inicia(False)

            AtualizarDadosTabelaTemporaria()

            ' The rows are read back from TMP_MATERIAIS_SUGESTAO_COMPRA with X_GERAR = 1 after
            ' AtualizarDadosTabelaTemporaria, not taken from the grid. They are ordered so each
            ' supplier's items follow one another by description.
            Dim Linhas As DataTable = Tabela_Historico(Executar_Consulta("SELECT CD_ID, CD_MATERIAL, DS_MATERIAL, CD_FORNECEDOR, CD_FILIAL, NR_QUANTIDADE_SUGESTAO, VL_CUSTO_REPOSICAO " &
                                                                         "FROM DBO.TMP_MATERIAIS_SUGESTAO_COMPRA WHERE CD_USUARIO = ? AND X_GERAR = 1 ORDER BY CD_FORNECEDOR, DS_MATERIAL",
                                                                         Variaveis.Codigo_Usuario))

            Dim Fornecedor_Digitado As Boolean = IsNumeric(txt_Fornecedor.Text)
            ' A typed supplier puts every row under its code, giving one order. Otherwise the key
            ' is the row's CD_FORNECEDOR, with null counting as 0. Rows of suppliers 10, 10 and 25
            ' give two orders, one with two items and one with one.
            Dim Grupos = Linhas.Rows.Cast(Of DataRow)().GroupBy(Function(l) If(Fornecedor_Digitado, CLng(txt_Fornecedor.Text), If(IsDBNull(l("CD_FORNECEDOR")), 0L, CLng(l("CD_FORNECEDOR")))))

            ' Any row left under key 0 stops the method before a single insert, so no order is
            ' written.
            If Grupos.Any(Function(g) g.Key = 0) Then
                Procedures.Loading_Fim(False)
                MsgBox("Existem Itens Selecionados sem Fornecedor!" & vbNewLine & "Informe o Fornecedor da Ordem de Compra.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Dim Ordens As New List(Of Long)
            For Each Grupo As IGrouping(Of Long, DataRow) In Grupos
                frm_Principal.st_Status.Text = "Aguarde... Gerando Ordem de Compra."
                Application.DoEvents()

                Dim Primeira As DataRow = Grupo.First()
                ' The order's branch comes from the first row of its group, or the user's branch
                ' when that row has none.
                Dim Filial As Long = If(IsDBNull(Primeira("CD_FILIAL")), Variaveis.Codigo_Filial, CLng(Primeira("CD_FILIAL")))

                Executar_Consulta("INSERT INTO DBO.TBL_COMPRAS_ORDEM_COMPRA (CD_FILIAL, CD_EMPRESA, CD_ENTIDADE, CD_STATUS, CD_FORMA_PAGAMENTO, CD_CARTEIRA, " &
                                  "CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO, DT_EMISSAO) VALUES (?, ?, ?, 1, ?, ?, ?, ?, GETDATE(), GETDATE(), GETDATE())",
                                  Filial, Variaveis.Codigo_Empresa, Grupo.Key, CLng(txt_FrPagto.Text), CLng(txt_Carteira.Text), Variaveis.Codigo_Usuario, Variaveis.Codigo_Usuario)
                ' The number Busca_Identity returns for TBL_COMPRAS_ORDEM_COMPRA is taken as the
                ' new order and used for its items, totals and hash.
                Dim Ordem As Long = Busca_Identity("TBL_COMPRAS_ORDEM_COMPRA")

                ' Item numbers restart at 1 for each order.
                Dim Item As Long = 1
                For Each Sugerido As DataRow In Grupo
                    frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
                    Application.DoEvents()

                    ' Each item is copied from its temporary row, selected by user and CD_ID. A
                    ' null replacement cost becomes 0, and VL_TOTAL is quantity times cost, for
                    ' example 4 × 2.5 = 10.
                    Executar_Consulta("INSERT INTO DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS (CD_ORDEM_COMPRA, CD_ITEM, CD_MATERIAL, CD_USUARIO, CD_USUARIOAT, DS_MATERIAL, " &
                                      "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DT_CADASTRO, DT_ATUALIZACAO) " &
                                      "SELECT ?, ?, CD_MATERIAL, ?, ?, DS_MATERIAL, NR_QUANTIDADE_SUGESTAO, ISNULL(VL_CUSTO_REPOSICAO, 0), " &
                                      "NR_QUANTIDADE_SUGESTAO * ISNULL(VL_CUSTO_REPOSICAO, 0), GETDATE(), GETDATE() " &
                                      "FROM DBO.TMP_MATERIAIS_SUGESTAO_COMPRA WHERE CD_USUARIO = ? AND CD_ID = ?",
                                      Ordem, Item, Variaveis.Codigo_Usuario, Variaveis.Codigo_Usuario, Variaveis.Codigo_Usuario, CLng(Sugerido("CD_ID")))
                    Item += 1
                Next

                ' The totals procedure runs only after all items of the order exist, and the
                ' header hash is recorded after it.
                Executar_Consulta("EXEC SP_TOTAL_COMPRAS_ORDEM_COMPRA ?", Ordem)
                GravarMD5("CD_ORDEM_COMPRA = " & Ordem, "TBL_COMPRAS_ORDEM_COMPRA", "")
                Ordens.Add(Ordem)
            Next

            Procedures.Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."

            ' The message lists every order written, for example Número(s): 101, 102.
            MsgBox("ORDEM DE COMPRA GERADA COM SUCESSO!" & vbNewLine & "Número(s): " & String.Join(", ", Ordens), MsgBoxStyle.Information, My.Application.Info.Title)
        Catch ex As Exception
            ' Loading_Fim is called on failure as well, pairing the Loading_Inicia call above.
            Procedures.Loading_Fim(False)
            Procedures.Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento: {Reflection.MethodBase.GetCurrentMethod().Name}", Name, Nothing)
        End Try
    End Sub

#End Region

End Class
