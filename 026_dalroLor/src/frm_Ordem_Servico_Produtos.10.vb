' Handles the product code typed on a service-order item: it validates it, looks up the active,
' non-service material for the current branch, and fills the item's description, unit, commission,
' prices, stock summary and observations. The unit price is built in stages, and each stage may
' overwrite the one before: the product's sale price, the branch price table, the header price
' table and exchange quotes, average cost, promotion, and finally the table variation percentage.
' Header data (price table, payment form, currency, wallet, client, issue date) is read from
' whichever order form frm_Chamou_Item names. Errors go to the shared frm_Principal.ErrorProvider.
Imports ADODB
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Negocios.Faturamento

Partial Public Class frm_Ordem_Servico_Produtos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the product box loses focus. Setting e.Cancel keeps focus in the box, but only a
    ''' product that is not found sets it; an empty code shows an error yet still lets focus move
    ''' on.
    ''' </summary>
    Private Sub txt_Produto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating

        Try

            ' An empty or blank code clears the description and stops before any query, so the
            ' previous prices stay on screen.
            If txt_Produto.Text.Trim.Equals("") Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                lbl_Produto.Text = ""

                Exit Sub
            End If

            ' When the text equals txt_DescCampo, the whole lookup is skipped, so the prices
            ' already on the form are kept as they are.
            If txt_Produto.Text = txt_DescCampo Then Exit Sub

            ' The price table label and Cod_Tabela_Preco_Validar are cleared before the lookup, so
            ' nothing from the previously selected product carries over into this one.
            lbl_Tabela_Preco.Text = ""
            lbl_Tabela_Preco_Nome.Text = ""
            Cod_Tabela_Preco_Validar = ""

            Dim Vl_Venda As Decimal = 0

            ' DoEvents lets the status bar repaint before the queries below block the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
            Application.DoEvents()

            Dim sSQL As String

            ' The branch filter treats CD_FILIAL_MATERIAL as a semicolon-separated list, and NULL
            ' means every branch. For branch 3 it matches "3", "1;3", "3;5" and "1;3;5", but not
            ' "13;5", because each pattern is anchored on a separator or on the edge of the
            ' string.
            sSQL = $"SELECT CD_MATERIAL, DS_MATERIAL, CD_IDENTIFICACAO, DS_ABREVIATURA, VL_VENDA, VL_MINIMO_VENDA, NR_PERCENTUAL_COMISSAO, X_LEMBRETE_VENDA_OBS, DS_OBS, X_CALCULA_METRO_CUBICO, X_CALCULA_METRO_QUADRADO, X_CALCULA_METRO_LINEAR, X_CALCULA_QUANTIDADE_PESO FROM DBO.SEL_MATERIAIS WHERE (X_ATIVO = 1) AND (X_SERVICO = 0) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '{Codigo_Filial}' OR CD_FILIAL_MATERIAL LIKE '%;{Codigo_Filial}' OR CD_FILIAL_MATERIAL LIKE '{Codigo_Filial};%' OR CD_FILIAL_MATERIAL LIKE '%;{Codigo_Filial};%')"


            Dim rcProduto As ADODB.Recordset = Nothing

            Try
                ' A product that is not found raises ProdutoNaoRetornadoException, which is
                ' handled below; rcProduto then stays Nothing and the filling block is skipped.
                rcProduto = ObterProduto(sSQL, txt_Produto.Text, False, False)
            Catch ex As ProdutoNaoRetornadoException
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, ex.Message, ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
                ' A numeric code is left in the box so the user can correct it, while non-numeric
                ' text is cleared.
                If Not IsNumeric(txt_Produto.Text) Then
                    txt_Produto.Text = ""
                End If
            End Try

            If Not IsNothing(rcProduto) Then
                Try
                With rcProduto
                    ' The product's own sale price is kept in Vl_Venda. It is the fallback used
                    ' later when the header price table returns no quotes.
                    Vl_Venda = .Fields("VL_VENDA").Value

                    ' The typed text is replaced with CD_MATERIAL from the record, and every later
                    ' lookup keys on that code.
                    txt_Produto.Text = .Fields("CD_MATERIAL").Value

                    ' If the product is not authorized for the supplier in ed_Fornecedor, the
                    ' method leaves here, before the description and prices are filled.
                    If Not Get_Produto_Autorizado(ed_Fornecedor.Text, txt_Produto.Text, txt_Produto, Me) Then
                        Exit Sub
                    End If

                    ' When the reminder flag is set and DS_OBS is not null, the product's note is
                    ' shown in a message box.
                    If .Fields("X_LEMBRETE_VENDA_OBS").Value = True Then
                        If Not IsDBNull(.Fields("DS_OBS").Value) Then
                            MsgBox(.Fields("DS_OBS").Value, MsgBoxStyle.Information, My.Application.Info.Title)
                        End If
                    End If

                    lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                    lbl_Unidade.Text = .Fields("DS_ABREVIATURA").Value
                    txt_VlUnitario.Text = .Fields("VL_VENDA").Value
                    ' X_Unidade_Inteira is refreshed for each product, so any rule on whole-unit
                    ' quantities follows the current item.
                    X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)

                    'Verifica se está preenchido a comissão no cadastro de produtos
                    If CDbl(.Fields("NR_PERCENTUAL_COMISSAO").Value) > 0 Then txt_PrComissao.Text = .Fields("NR_PERCENTUAL_COMISSAO").Value

                    ' This first pass runs against the branch price table. lbl_Tabela_Preco was
                    ' cleared above, so it is passed as an empty string here.
                    txt_VlUnitario.Text = Get_Tabela_Preco_Filial(txt_Produto.Text, txt_VlUnitario.Text, lbl_Tabela_Preco.Text, "", frm_Ordem_Servico.txt_DtEmissao.Text, "")

                    Get_Tabela_Preco()
                    Get_Condicao_Especial()

                    Dim moeda As Decimal

                    ' Header-driven pricing for the full service-order form. The branch below
                    ' repeats the same logic for the simplified form.
                    If frm_Chamou_Item = "frm_Ordem_Servico" Then

                        If IsNumeric(frm_Ordem_Servico.txt_Tabela_Preco.Text) Then
                            txt_VlUnitario.Text = Get_Tabela_Preco_Cabecalho_Lcto(txt_Produto.Text, txt_VlUnitario.Text, frm_Ordem_Servico.txt_Tabela_Preco.Text, frm_Ordem_Servico.txt_FrPagto.Text, frm_Ordem_Servico.txt_DtEmissao.Text, frm_Ordem_Servico.txt_Moeda.Text, frm_Ordem_Servico.txt_Carteira.Text, frm_Ordem_Servico.txt_Cliente.Text)
                            lbl_Tabela_Preco.Text = frm_Ordem_Servico.txt_Tabela_Preco.Text
                        End If
                        Dim codigoMoedaCotacao As Integer
                        ' A currency code that is not an integer leaves codigoMoedaCotacao at 0,
                        ' so the query looks up code 0. The result is the most recent positive
                        ' quote for that currency.
                        Integer.TryParse(frm_Ordem_Servico.txt_Moeda.Text, codigoMoedaCotacao)
                        moeda = retornarValorConsulta(Of Decimal)($"SELECT TOP 1 VL_COTACAO FROM TBL_FINANCEIRO_MOEDAS_COTACAO WHERE VL_COTACAO > 0 AND CD_MOEDA = {codigoMoedaCotacao} ORDER BY DT_COTACAO DESC", 1, False)

                        ' Searches the tax grid for this order and product. When an entry is
                        ' found, its observations replace whatever is in txt_OBS.
                        Dim buscaGrade = New BuscaGradeTributariaServico(IoC.Kernel.Get(Of BancoContexto)(), OrigemPagamento.OrdemServico, CInt(ed_Ordem.Text), Nothing)
                        Dim tributoGradeFaltante As DadosGradeTributariaItem = buscaGrade.Buscar(CInt(txt_Produto.Text))

                        If tributoGradeFaltante IsNot Nothing Then
                            txt_OBS.Text = tributoGradeFaltante.Observacoes
                        End If

                        ' With a numeric header price table, the header table price is applied and
                        ' then superseded by any quotes that retornaCotacaoTabelaPreco returns.
                        If IsNumeric(frm_Ordem_Servico.txt_Tabela_Preco.Text) Then
                            Dim Vl_Produto_Atual As String = txt_VlUnitario.Text
                            txt_VlUnitario.Text = Get_Tabela_Preco_Cabecalho_Lcto(txt_Produto.Text, txt_VlUnitario.Text, frm_Ordem_Servico.txt_Tabela_Preco.Text, frm_Ordem_Servico.txt_FrPagto.Text, frm_Ordem_Servico.txt_DtEmissao.Text, frm_Ordem_Servico.txt_Moeda.Text, frm_Ordem_Servico.txt_Carteira.Text, frm_Ordem_Servico.txt_Cliente.Text)
                            lbl_Tabela_Preco.Text = frm_Ordem_Servico.txt_Tabela_Preco.Text

                            Dim cotacoes = New List(Of Decimal)
                            Dim codigoTabelaPreco As Integer
                            Dim codigoProduto As Integer
                            Dim codigoFormaPagamento As Integer
                            Dim codigoCarteira As Integer
                            Dim codigoMoeda As Integer

                            ' Each code falls back to 0 when its header field is not numeric, so a
                            ' blank wallet, payment form or currency still produces a valid call.
                            If Not IsNumeric(frm_Ordem_Servico.txt_Tabela_Preco.Text) Then
                                codigoTabelaPreco = 0
                            Else
                                codigoTabelaPreco = frm_Ordem_Servico.txt_Tabela_Preco.Text
                            End If

                            If Not IsNumeric(txt_Produto.Text) Then
                                codigoProduto = 0
                            Else
                                codigoProduto = txt_Produto.Text
                            End If

                            If Not IsNumeric(frm_Ordem_Servico.txt_FrPagto.Text) Then
                                codigoFormaPagamento = 0
                            Else
                                codigoFormaPagamento = frm_Ordem_Servico.txt_FrPagto.Text
                            End If

                            If Not IsNumeric(frm_Ordem_Servico.txt_Carteira.Text) Then
                                codigoCarteira = 0
                            Else
                                codigoCarteira = frm_Ordem_Servico.txt_Carteira.Text
                            End If

                            If Not IsNumeric(frm_Ordem_Servico.txt_Moeda.Text) Then
                                codigoMoeda = 0
                            Else
                                codigoMoeda = frm_Ordem_Servico.txt_Moeda.Text
                            End If

                            cotacoes = retornaCotacaoTabelaPreco(codigoTabelaPreco, codigoProduto, codigoFormaPagamento, CStr(codigoCarteira), codigoMoeda)

                            ' With two or more quotes, index 1 is the local price and index 0 is
                            ' the foreign-currency price. With exactly one quote, it is the local
                            ' price, and the foreign value is derived from it when a currency is
                            ' set. For example, a quote of 50 with an exchange rate of 5 gives 10.
                            If cotacoes.Count > 0 Then
                                If cotacoes.Count > 1 Then
                                    txt_VlUnitario.Text = cotacoes(1)
                                    txt_Vl_Unitario_Moeda.Text = cotacoes(0)
                                Else
                                    txt_VlUnitario.Text = cotacoes(0)
                                    If codigoMoeda > 0 Then
                                        txt_Vl_Unitario_Moeda.Text = cotacoes(0) / moeda
                                    End If
                                End If
                            Else
                                ' With no quotes at all, the price reverts to the product's
                                ' VL_VENDA and discards the table prices computed above. Without a
                                ' currency, the foreign-currency unit value is set to 1.
                                txt_VlUnitario.Text = Vl_Venda
                                If codigoMoeda > 0 Then
                                    If moeda > 0 Then
                                        txt_Vl_Unitario_Moeda.Text = CDbl(txt_VlUnitario.Text) / moeda
                                    End If
                                Else
                                    txt_Vl_Unitario_Moeda.Text = 1
                                End If
                            End If
                        Else
                            ' With no header price table, the branch table is applied using the
                            ' header's payment form and issue date. The foreign value is then
                            ' derived only when the header currency is numeric and the quote is
                            ' positive.
                            txt_VlUnitario.Text = Get_Tabela_Preco_Filial(txt_Produto.Text, txt_VlUnitario.Text, "", frm_Ordem_Servico.txt_FrPagto.Text, frm_Ordem_Servico.txt_DtEmissao.Text, "")
                            If IsNumeric(frm_Ordem_Servico.txt_Moeda.Text) Then
                                If moeda > 0 Then
                                    txt_Vl_Unitario_Moeda.Text = CDbl(txt_VlUnitario.Text) / moeda
                                End If
                            Else
                                txt_Vl_Unitario_Moeda.Text = 1
                            End If
                        End If
                    End If

                    ' Same staging as the full-form branch, but it reads the header fields of
                    ' frm_Ordem_Servico_Simplificado and uses its own quote variable moeda_.
                    ' Unlike the full form, it does not search the tax grid.
                    If frm_Chamou_Item = "frm_Ordem_Servico_Simplificado" Then

                        If IsNumeric(frm_Ordem_Servico_Simplificado.txt_Tabela_Preco.Text) Then
                            txt_VlUnitario.Text = Get_Tabela_Preco_Cabecalho_Lcto(txt_Produto.Text, txt_VlUnitario.Text, frm_Ordem_Servico_Simplificado.txt_Tabela_Preco.Text, frm_Ordem_Servico_Simplificado.txt_FrPagto.Text, frm_Ordem_Servico_Simplificado.txt_DtEmissao.Text, frm_Ordem_Servico_Simplificado.txt_Moeda.Text, frm_Ordem_Servico_Simplificado.txt_Carteira.Text, frm_Ordem_Servico_Simplificado.txt_Cliente.Text)
                            lbl_Tabela_Preco.Text = frm_Ordem_Servico_Simplificado.txt_Tabela_Preco.Text
                        End If

                        Dim codigoMoedaCotacao As Integer
                        Integer.TryParse(frm_Ordem_Servico_Simplificado.txt_Moeda.Text, codigoMoedaCotacao)
                        Dim moeda_ As Decimal = retornarValorConsulta(Of Decimal)($"SELECT TOP 1 VL_COTACAO FROM TBL_FINANCEIRO_MOEDAS_COTACAO WHERE VL_COTACAO > 0 AND CD_MOEDA = {codigoMoedaCotacao} ORDER BY DT_COTACAO DESC", 1, False)

                        If IsNumeric(frm_Ordem_Servico_Simplificado.txt_Tabela_Preco.Text) Then
                            Dim Vl_Produto_Atual As String = txt_VlUnitario.Text
                            txt_VlUnitario.Text = Get_Tabela_Preco_Cabecalho_Lcto(txt_Produto.Text, txt_VlUnitario.Text, frm_Ordem_Servico_Simplificado.txt_Tabela_Preco.Text, frm_Ordem_Servico_Simplificado.txt_FrPagto.Text, frm_Ordem_Servico_Simplificado.txt_DtEmissao.Text, frm_Ordem_Servico_Simplificado.txt_Moeda.Text, frm_Ordem_Servico_Simplificado.txt_Carteira.Text, frm_Ordem_Servico_Simplificado.txt_Cliente.Text)
                            lbl_Tabela_Preco.Text = frm_Ordem_Servico_Simplificado.txt_Tabela_Preco.Text

                            Dim cotacoes = New List(Of Decimal)
                            Dim codigoTabelaPreco As Integer
                            Dim codigoProduto As Integer
                            Dim codigoFormaPagamento As Integer
                            Dim codigoCarteira As Integer
                            Dim codigoMoeda As Integer

                            If Not IsNumeric(frm_Ordem_Servico_Simplificado.txt_Tabela_Preco.Text) Then
                                codigoTabelaPreco = 0
                            Else
                                codigoTabelaPreco = frm_Ordem_Servico_Simplificado.txt_Tabela_Preco.Text
                            End If

                            If Not IsNumeric(txt_Produto.Text) Then
                                codigoProduto = 0
                            Else
                                codigoProduto = txt_Produto.Text
                            End If

                            If Not IsNumeric(frm_Ordem_Servico_Simplificado.txt_FrPagto.Text) Then
                                codigoFormaPagamento = 0
                            Else
                                codigoFormaPagamento = frm_Ordem_Servico_Simplificado.txt_FrPagto.Text
                            End If

                            If Not IsNumeric(frm_Ordem_Servico_Simplificado.txt_Carteira.Text) Then
                                codigoCarteira = 0
                            Else
                                codigoCarteira = frm_Ordem_Servico_Simplificado.txt_Carteira.Text
                            End If

                            If Not IsNumeric(frm_Ordem_Servico_Simplificado.txt_Moeda.Text) Then
                                codigoMoeda = 0
                            Else
                                codigoMoeda = frm_Ordem_Servico_Simplificado.txt_Moeda.Text
                            End If

                            cotacoes = retornaCotacaoTabelaPreco(codigoTabelaPreco, codigoProduto, codigoFormaPagamento, CStr(codigoCarteira), codigoMoeda)

                            ' Quote handling mirrors the full form: two or more entries give local
                            ' and foreign prices, one entry gives the local price, and none falls
                            ' back to VL_VENDA.
                            If cotacoes.Count > 0 Then
                                If cotacoes.Count > 1 Then
                                    txt_VlUnitario.Text = cotacoes(1)
                                    txt_Vl_Unitario_Moeda.Text = cotacoes(0)
                                Else
                                    txt_VlUnitario.Text = cotacoes(0)
                                    If codigoMoeda > 0 Then
                                        txt_Vl_Unitario_Moeda.Text = cotacoes(0) / moeda_
                                    End If
                                End If
                            Else
                                txt_VlUnitario.Text = Vl_Venda
                                If codigoMoeda > 0 Then
                                    If moeda_ > 0 Then
                                        txt_Vl_Unitario_Moeda.Text = CDbl(txt_VlUnitario.Text) / moeda_
                                    End If
                                Else
                                    txt_Vl_Unitario_Moeda.Text = 1
                                End If
                            End If
                        Else
                            txt_VlUnitario.Text = Get_Tabela_Preco_Filial(txt_Produto.Text, txt_VlUnitario.Text, "", frm_Ordem_Servico_Simplificado.txt_FrPagto.Text, frm_Ordem_Servico_Simplificado.txt_DtEmissao.Text, "")
                            If IsNumeric(frm_Ordem_Servico_Simplificado.txt_Moeda.Text) Then
                                If moeda_ > 0 Then
                                    txt_Vl_Unitario_Moeda.Text = CDbl(txt_VlUnitario.Text) / moeda_
                                End If
                            Else
                                txt_Vl_Unitario_Moeda.Text = 1
                            End If
                        End If
                    End If

                    ' When X_Preco_Venda_Custo_Medio is set, the branch's average cost replaces
                    ' every price computed above. The promotion and variation steps below still
                    ' apply to it.
                    If X_Preco_Venda_Custo_Medio Then
                        txt_VlUnitario.Text = Busca_CustoMedio(txt_Produto.Text, Codigo_Filial)
                    End If

                    If frm_Chamou_Item = "frm_Ordem_Servico" Then
                        ' The promotion check runs against the current unit price, and its result
                        ' becomes the new price. The promotion flag, message, maximum discount and
                        ' Promocao variables are passed along with it.
                        txt_VlUnitario.Text = Get_Produto_Promocao(Me, False, txt_Produto.Text, frm_Ordem_Servico.txt_FrPagto.Text, frm_Ordem_Servico.txt_DtEmissao.Text, txt_VlUnitario, X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, True, Promocao)
                    End If

                    If frm_Chamou_Item = "frm_Ordem_Servico_Simplificado" Then
                        txt_VlUnitario.Text = Get_Produto_Promocao(Me, False, txt_Produto.Text, frm_Ordem_Servico_Simplificado.txt_FrPagto.Text, frm_Ordem_Servico_Simplificado.txt_DtEmissao.Text, txt_VlUnitario, X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, True, Promocao)
                    End If

                    ' The price table variation percentage is applied last. For example, a price
                    ' of 100 with 10 becomes 110, and with -5 becomes 95. A variation of 0 leaves
                    ' the price untouched and skips reformatting.
                    If Trim(lbl_Tabela_Preco.Text) <> "" Then
                        Dim Pr_Variacao_Tabela_Preco As String = "0"
                        Pr_Variacao_Tabela_Preco = Get_Variacao_Tabela_Preco(lbl_Tabela_Preco.Text)
                        If CDbl(Pr_Variacao_Tabela_Preco) <> 0 Then
                            txt_VlUnitario.Text = CDbl(txt_VlUnitario.Text) + (CDbl(txt_VlUnitario.Text) * (CDbl(Pr_Variacao_Tabela_Preco) / 100))
                            Formata_Campos()
                        End If
                    End If

                    ' Passing an empty message clears any error icon left from a previous failed
                    ' lookup.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                    ' The stock label starts with the minimum sale value, and that value is left
                    ' blank when VL_MINIMO_VENDA is not numeric.
                    lbl_Estoque.Text = "Vl. Mínimo Venda: " & If(IsNumeric(.Fields("VL_MINIMO_VENDA").Value), Format(CDbl(.Fields("VL_MINIMO_VENDA").Value), "#,######0.00000"), "")

                    Dim Rc_Estoque_Produto As New DataSet

                    ' The stock summary is added only when the stock query returns at least one
                    ' table with at least one row. Only the first row is read.
                    Rc_Estoque_Produto = Get_Estoque_Produto(txt_Produto.Text, Codigo_Filial, "")
                    If Rc_Estoque_Produto.Tables.Count > 0 Then
                        If Rc_Estoque_Produto.Tables(0).Rows.Count > 0 Then
                            ' The allowed quantity is stock minus pending orders, and, with this
                            ' flag set, minus quantities on other open service orders. For
                            ' example, 100 in stock, 20 on orders and 15 on other orders gives 65.
                            If X_Validar_Estoque_Ordem_Serviço_Anterior = True Then
                                Dim Sum_Quantidade As String = ""
                                ' The sum counts items of the same material, company and branch,
                                ' excluding statuses 2 and 4 and excluding the current order, so
                                ' the items of this order are not subtracted twice.
                                Sum_Quantidade = Sum_Campo_Tabela("NR_QUANTIDADE", "SEL_ORDEM_SERVICO_ITENS", "CD_MATERIAL = " & txt_Produto.Text & " AND CD_STATUS <> 2 AND CD_STATUS <> 4" & " AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial & " AND CD_ORDEM <> " & ed_Ordem.Text)
                                ' A null or non-numeric sum is treated as 0 so that the CDbl below
                                ' can convert it.
                                If Not IsNumeric(Sum_Quantidade) Then Sum_Quantidade = "0"
                                lbl_Estoque.Text = lbl_Estoque.Text & "   Estoque Disponível: " & Rc_Estoque_Produto.Tables(0).Rows(0)("NR_ESTOQUE").ToString & "   Pedidos Pendentes: " & Rc_Estoque_Produto.Tables(0).Rows(0)("NR_QUANTIDADE_PEDIDOS").ToString & "  OS Pendentes: " & Format(CDbl(Sum_Quantidade), "#,#######0.0000000") & "  Estoque Permitido: " & Format(CDbl(Rc_Estoque_Produto.Tables(0).Rows(0)("NR_ESTOQUE").ToString) - CDbl(Rc_Estoque_Produto.Tables(0).Rows(0)("NR_QUANTIDADE_PEDIDOS").ToString) - CDbl(Sum_Quantidade), "#,#######0.0000000")
                            Else
                                lbl_Estoque.Text = lbl_Estoque.Text & "   Estoque Disponível: " & Rc_Estoque_Produto.Tables(0).Rows(0)("NR_ESTOQUE").ToString & "   Pedidos Pendentes: " & Rc_Estoque_Produto.Tables(0).Rows(0)("NR_QUANTIDADE_PEDIDOS").ToString & "  Estoque Permitido: " & Format(CDbl(Rc_Estoque_Produto.Tables(0).Rows(0)("NR_ESTOQUE").ToString) - CDbl(Rc_Estoque_Produto.Tables(0).Rows(0)("NR_QUANTIDADE_PEDIDOS").ToString), "#,#######0.0000000")
                            End If
                        End If
                    End If

                    ' If any of the dimension or weight calculation flags is set, this form's name
                    ' is stored in the shared frm_Nome before the calculation form is opened, and
                    ' the fields are reformatted afterwards.
                    If .Fields("X_CALCULA_METRO_CUBICO").Value Or .Fields("X_CALCULA_METRO_QUADRADO").Value Or .Fields("X_CALCULA_METRO_LINEAR").Value Or .Fields("X_CALCULA_QUANTIDADE_PESO").Value Then
                        frm_Nome = Me.Name
                        Centra_Pesquisa_Sem_Maximizar(frm_Calcular_Metros_Cubicos)
                        Formata_Campos()
                    End If

                    ' When X_Cod_Identificacao_OBS is on, the identification code is appended to
                    ' the observations after " - ", or fills them when they are blank. This
                    ' happens after any tax grid text has been written into the same box.
                    If Not IsDBNull(.Fields("CD_IDENTIFICACAO").Value) Then
                        If X_Cod_Identificacao_OBS = True Then
                            If Trim(txt_OBS.Text) <> "" Then
                                txt_OBS.Text = Trim(txt_OBS.Text) & " - " & .Fields("CD_IDENTIFICACAO").Value
                            Else
                                txt_OBS.Text = .Fields("CD_IDENTIFICACAO").Value
                            End If
                        End If
                    End If

                    ' The product is checked against the header's wallet and payment form, and
                    ' each of the two calls receives the product box.
                    If frm_Chamou_Item = "frm_Ordem_Servico" Then
                        Get_Carteira_Autorizada_Material(txt_Produto, frm_Ordem_Servico.txt_Carteira.Text)
                        Get_Forma_Pagamento_Autorizada_Material(txt_Produto, frm_Ordem_Servico.txt_FrPagto.Text)
                    End If

                    If frm_Chamou_Item = "frm_Ordem_Servico_Simplificado" Then
                        Get_Carteira_Autorizada_Material(txt_Produto, frm_Ordem_Servico_Simplificado.txt_Carteira.Text)
                        Get_Forma_Pagamento_Autorizada_Material(txt_Produto, frm_Ordem_Servico_Simplificado.txt_FrPagto.Text)
                    End If

                    Formata_Campos()
                    ' Lot controls are enabled or disabled for the selected material once the
                    ' fields are formatted.
                    _loteServico.ValidarHabilitacaoLoteMaterial(txt_Produto.Text, Me.Label8, txtLote, lbl_Lote, btnLote, False)
                    ' The recordset is closed here and the reference dropped. The Finally below
                    ' then calls Fechar_Recordset, which also covers the early exit after the
                    ' authorization check and any exception raised inside the block.
                    .Close()

                    rcProduto = Nothing
                End With
                Finally
                    Fechar_Recordset(rcProduto)
                End Try
            End If


        Catch ex As Exception
            ' Any other failure is reported through Trata_Erros together with the method name.
            ' e.Cancel is not set on this path, so focus is free to leave the box.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
