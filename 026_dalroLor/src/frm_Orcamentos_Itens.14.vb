Partial Public Class frm_Orcamentos_Itens
    Inherits System.Windows.Forms.Form

#Region "Leaves"

    ''' <summary>
    ''' Runs when focus leaves the code box. e.Cancel is set only when the lookup reports no
    ''' product, which keeps focus on the box.
    ''' </summary>
    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        ' Declared outside the Try so the Catch block can still close it if an error occurs while
        ' it is open.
        Dim RecProduto As ADODB.Recordset = Nothing
        Try

            Dim Sql As String

            ' An empty code clears the description and the value fields and leaves without
            ' cancelling, so focus may move on while the error icon stays.
            If txt_Produto.Text.Trim.Equals("") Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Material é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                lbl_Produto.Text = ""

                LimparCamposValores()

                Exit Sub

            End If

            ' Leaves before anything is reset when the text equals Variaveis.txt_DescCampo, so the
            ' item's current values stay as they are.
            If txt_Produto.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Clears state carried over from the previously loaded material before the new lookup:
            ' observation, edit flag, price table labels, the table code kept for validation,
            ' quantity and discount percentage.
            txt_OBS.Text = String.Empty

            X_Editou = False
            lbl_Tabela_Preco.Text = ""
            lbl_Tabela_Preco_Nome.Text = ""
            Cod_Tabela_Preco_Validar = ""
            txt_NrQuantidade.Text = ""
            percentualDesconto = 0

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."

            ' Lets the status bar repaint with the waiting message before the blocking database
            ' lookup.
            System.Windows.Forms.Application.DoEvents()

            ' In this mode a non-numeric entry is treated as search text. The material search is
            ' opened for this form, with its name recorded in Variaveis.frm_Nome, instead of a
            ' direct lookup.
            If Variaveis.X_Gravar_Item_Orcamento_Pesquisa = True And
                Not IsNumeric(txt_Produto.Text) Then

                Variaveis.frm_Nome = Me.Name
                PesquisarMateriaisGravarItens()

                Exit Sub

            End If

            ' Only active, non-service materials are listed, and they are restricted by branch. A
            ' null CD_FILIAL_MATERIAL means all branches; otherwise it is a semicolon list. With
            ' branch 3 the filter accepts NULL, '3', '1;3', '3;5' and '1;3;5', but not '13' or
            ' '1;35'.
            Sql = String.Format("SELECT CD_MATERIAL, DS_MATERIAL, DS_MATERIAL_NF, NR_INDICE_CALCULO_QUANTIDADE_PESO, NR_PERCENTUAL_COMISSAO, CD_IDENTIFICACAO, DS_ABREVIATURA, " &
                                              "DS_OBS, DS_OBSNF, X_LEMBRETE_VENDA_OBS, AL_IPI, VL_MINIMO_VENDA, VL_VENDA, VL_VENDA_DOIS, X_CALCULA_METRO_QUADRADO, X_CALCULA_METRO_CUBICO, " &
                                              "X_CALCULA_METRO_LINEAR, X_CALCULA_QUANTIDADE_PESO, NR_LARGURA_MINIMA, NR_ALTURA_MINIMA, NR_METRO_QUADRADO_MINIMO, " &
                                              "CD_TIPO_ITEM, X_CALCULA_METRO_LINEAR, X_CONTROLE_ESTOQUE_LOTE, NR_PERCENTUAL_IMPOSTO_SELETIVO, " &
                                              "NR_PERCENTUAL_COMPRA_GOVERNAMENTAL " &
                                              "FROM DBO.SEL_MATERIAIS " &
                                              "WHERE (X_SERVICO = 0) " &
                                              "AND (X_ATIVO = 1) " &
                                              "AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '{0}' OR CD_FILIAL_MATERIAL LIKE '%;{1}' OR CD_FILIAL_MATERIAL LIKE '{2};%' OR CD_FILIAL_MATERIAL LIKE '%;{2};%')",
                                              Codigo_Filial,
                                              Codigo_Filial,
                                              Codigo_Filial)

            Try

                ' ObterProduto matches the typed code against this query. When nothing is found it
                ' raises ProdutoNaoRetornadoException, which is handled just below.
                RecProduto = Funcoes.ObterProduto(Sql,
                                                  txt_Produto.Text,
                                                  False, False)

            Catch ex As ProdutoNaoRetornadoException

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, ex.Message, ErrorIconAlignment.MiddleLeft)

                ' Cancels the focus change so the user must correct the code. A non-numeric entry
                ' is wiped and a numeric one stays for editing. RecProduto remains Nothing, so the
                ' fill block is skipped, but the discount handling at the end still runs.
                e.Cancel = True

                If Not IsNumeric(txt_Produto.Text) Then
                    txt_Produto.Text = ""
                End If

            End Try

            ' Started only after the lookup. From here, each path that leaves the handler early
            ' calls Loading_Fim.
            Loading_Inicia(False)

            If Not IsNothing(RecProduto) Then

                With RecProduto

                    ' Replaces whatever was typed with the record's own code, so the authorization
                    ' and price lookups below all use that code.
                    txt_Produto.Text = .Fields.Item("CD_MATERIAL").Value

                    ' Lot entry is enabled when the material controls stock by lot or when
                    ' Usa_Controle_por_Lote is 1. Nothing here disables it, so an earlier enabled
                    ' state is kept.
                    If .Fields.Item("X_CONTROLE_ESTOQUE_LOTE").Value = True Then

                        txt_Lote.Enabled = True

                    Else

                        If Me.Usa_Controle_por_Lote = 1 Then
                            txt_Lote.Enabled = True
                        End If

                    End If

                    ' Items of type "07" are refused as consumption goods, per the message:
                    ' quantity goes to zero, the recordset is closed and the handler leaves.
                    If .Fields.Item("CD_TIPO_ITEM").Value = "07" Then

                        txt_NrQuantidade.Text = 0

                        MsgBox("PRODUTO DE USO E CONSUMO, NÃO É PERMITIDO O LANÇAMENTO", MsgBoxStyle.Information, My.Application.Info.Title)

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Produto de uso e consumo, informe outro código.", ErrorIconAlignment.MiddleLeft)

                        .Close()

                        Call Loading_Fim(False)

                        Exit Sub

                    End If

                    ' When the client is not authorized for this material, the handler leaves
                    ' without clearing the code or the description.
                    If Not Get_Produto_Autorizado(ed_Cliente.Text, txt_Produto.Text, txt_Produto, Me) Then
                        .Close()
                        Call Loading_Fim(False)
                        Exit Sub
                    End If

                    'Insere Lembrete na tela
                    If .Fields.Item("X_LEMBRETE_VENDA_OBS").Value = True Then

                        ' The reminder shows DS_OBS only when the material flags it and the text
                        ' is not null.
                        If Not IsDBNull(.Fields.Item("DS_OBS").Value) Then
                            MsgBox(.Fields.Item("DS_OBS").Value, MsgBoxStyle.Information, My.Application.Info.Title)
                        End If

                    End If

                    ' CDbl fails on a null index; that ends in the outer Catch and aborts the rest
                    ' of the fill.
                    Nr_Indice_Calculo_Peso_Produto = CDbl(.Fields.Item("NR_INDICE_CALCULO_QUANTIDADE_PESO").Value)

                    ' Discounts are reset in the comma-decimal text format used by the other value
                    ' boxes.
                    txt_VlDesconto.Text = "0,00"
                    txt_PrDesconto.Text = "0,00"

                    ' When Get_Entidade_Especifica refuses this material for the header client,
                    ' the code and description are cleared so the row cannot keep the refused
                    ' material.
                    If Not Get_Entidade_Especifica(.Fields.Item("CD_MATERIAL").Value,
                                                   frm_Orcamentos.txt_Cliente.Text) Then

                        txt_Produto.Text = ""
                        lbl_Produto.Text = ""

                        RecProduto.Close()
                        RecProduto = Nothing

                        Call Loading_Fim(False)

                        Exit Sub

                    End If

                    ' With X_Nome_Venda_Produto set, the invoice description is preferred, and the
                    ' regular one is used only when it is null.
                    If X_Nome_Venda_Produto AndAlso Not IsDBNull(.Fields.Item("DS_MATERIAL_NF").Value) Then
                        lbl_Produto.Text = .Fields.Item("DS_MATERIAL_NF").Value
                    Else
                        lbl_Produto.Text = .Fields.Item("DS_MATERIAL").Value
                    End If

                    lbl_Unidade.Text = .Fields.Item("DS_ABREVIATURA").Value

                    ' Starting price is VL_VENDA_DOIS when Get_Valor_Venda_Carteira(1) returns 2,
                    ' otherwise VL_VENDA. The steps below may replace it in turn.
                    If (Get_Valor_Venda_Carteira(1) = 2) Then
                        txt_VlUnitario.Text = .Fields.Item("VL_VENDA_DOIS").Value
                    Else
                        txt_VlUnitario.Text = .Fields.Item("VL_VENDA").Value
                    End If

                    'Busca Código Real do Produto
                    txt_Produto.Text = .Fields.Item("CD_MATERIAL").Value

                    txt_AliquotaIPI.Text = .Fields.Item("AL_IPI").Value

                    ' Only a positive material commission overwrites Pr_Comissao_Item. Otherwise
                    ' the field keeps its previous value, and that value is what reaches the
                    ' seller commission lookup further down.
                    If CDbl(.Fields.Item("NR_PERCENTUAL_COMISSAO").Value) > 0 Then
                        Pr_Comissao_Item = .Fields.Item("NR_PERCENTUAL_COMISSAO").Value
                    End If

                    Nr_Largura_Minima_Produto = .Fields.Item("NR_LARGURA_MINIMA").Value
                    Nr_Altura_Minima_Produto = .Fields.Item("NR_ALTURA_MINIMA").Value
                    Nr_Metro_Quadrado_Minimo_Produto = .Fields.Item("NR_METRO_QUADRADO_MINIMO").Value

                    '========= Checa a necessidade de permitir apenas itens inteiros ==========================================================

                    X_Unidade_Inteira = Funcoes.Get_Unidade_Inteira(txt_Produto.Text)

                    ' The branch price table step receives the current price, and its result
                    ' becomes the new unit price.
                    txt_VlUnitario.Text = Get_Tabela_Preco_Filial(txt_Produto.Text,
                                                                  txt_VlUnitario.Text,
                                                                  lbl_Tabela_Preco.Text,
                                                                  frm_Orcamentos.txt_FrPagto.Text,
                                                                  frm_Orcamentos.txt_DtEmissao.Text,
                                                                  "")

                    Call Get_Tabela_Preco()

                    ' A numeric price table on the header takes precedence. The price comes from
                    ' that table, the table code is shown on this row, and then a currency quote
                    ' for the table is looked up.
                    If IsNumeric(frm_Orcamentos.txt_Tabela_Preco.Text) Then

                        '==== Se tiver inserido a Tabela de Preços ======================================================================================

                        txt_VlUnitario.Text = Funcoes.Get_Tabela_Preco_Cabecalho_Lcto(txt_Produto.Text,
                                                                           txt_VlUnitario.Text,
                                                                           frm_Orcamentos.txt_Tabela_Preco.Text,
                                                                           frm_Orcamentos.txt_FrPagto.Text,
                                                                           frm_Orcamentos.txt_DtEmissao.Text,
                                                                           frm_Orcamentos.txt_Moeda.Text,
                                                                           frm_Orcamentos.txt_Carteira.Text,
                                                                           frm_Orcamentos.txt_Cliente.Text)


                        lbl_Tabela_Preco.Text = frm_Orcamentos.txt_Tabela_Preco.Text

                        ' Each code is converted to an integer, with 0 standing for a blank or
                        ' non-numeric box, so the quote lookup always gets numbers.
                        Dim cotoda As New List(Of Decimal)
                        Dim cod_tabela_preco As Integer
                        Dim cod_forma_pagamento As Integer
                        Dim cod_carteira As Integer
                        Dim cod_moeda As Integer
                        Dim cod_produto As Integer

                        If Not IsNumeric(frm_Orcamentos.txt_Tabela_Preco.Text) Then
                            cod_tabela_preco = 0
                        Else
                            cod_tabela_preco = frm_Orcamentos.txt_Tabela_Preco.Text
                        End If

                        If Not IsNumeric(txt_Produto.Text) Then
                            cod_produto = 0
                        Else
                            cod_produto = txt_Produto.Text
                        End If

                        If Not IsNumeric(frm_Orcamentos.txt_FrPagto.Text) Then
                            cod_forma_pagamento = 0
                        Else
                            cod_forma_pagamento = frm_Orcamentos.txt_FrPagto.Text
                        End If

                        If Not IsNumeric(frm_Orcamentos.txt_Carteira.Text) Then
                            cod_carteira = 0
                        Else
                            cod_carteira = frm_Orcamentos.txt_Carteira.Text
                        End If

                        If Not IsNumeric(frm_Orcamentos.txt_Moeda.Text) Then
                            cod_moeda = 0
                        Else
                            cod_moeda = frm_Orcamentos.txt_Moeda.Text
                        End If

                        cotoda = Funcoes.retornaCotacaoTabelaPreco(cod_tabela_preco, cod_produto, cod_forma_pagamento, cod_carteira, cod_moeda)

                        ' With two or more values, the second is the unit price and the first is
                        ' the foreign-currency unit price; with one value only the unit price is
                        ' set. For example, a list (10, 50) gives unit 50 and foreign 10.
                        If cotoda.Count > 0 Then
                            If cotoda.Count > 1 Then
                                txt_VlUnitario.Text = cotoda(1)
                                txt_VlUnitario_Moeda.Text = cotoda(0)
                            Else
                                txt_VlUnitario.Text = cotoda(0)
                            End If

                        Else
                            ' Without a table quote, the foreign price comes from the latest
                            ' positive quote of the currency: a unit price of 50 with quote 5
                            ' gives 10. A zero result leaves the foreign field untouched, and
                            ' currency 0 sets it to 1.
                            If cod_moeda > 0 Then
                                Dim vl_moeda As Decimal
                                vl_moeda = Funcoes.retornarValorConsulta(Of Decimal)(String.Format("SELECT TOP 1 VL_COTACAO FROM TBL_FINANCEIRO_MOEDAS_COTACAO WHERE VL_COTACAO > 0 AND CD_MOEDA = {0} ORDER BY DT_COTACAO DESC", cod_moeda),
                                                                    0, False)
                                If vl_moeda > 0 Then
                                    txt_VlUnitario_Moeda.Text = txt_VlUnitario.Text / vl_moeda
                                End If
                            Else
                                txt_VlUnitario_Moeda.Text = 1
                            End If
                        End If

                    Else

                        '========= Checa Valores de Tabela de Preços Moeda Estrangeira ==============================================================

                        If IsNumeric(frm_Orcamentos.txt_Moeda.Text) Then
                            ' Without a header price table, the foreign unit price is the unit
                            ' price divided by the newest positive quote of the header currency.
                            ' It is left unchanged when no such quote exists.
                            Dim vl_moeda As Decimal

                            vl_moeda = Funcoes.retornarValorConsulta(Of Decimal)(String.Format("SELECT TOP 1 VL_COTACAO FROM TBL_FINANCEIRO_MOEDAS_COTACAO WHERE VL_COTACAO > 0 AND CD_MOEDA = {0} ORDER BY DT_COTACAO DESC", frm_Orcamentos.txt_Moeda.Text),
                                                                0, False)

                            If vl_moeda > 0 Then
                                Me.txt_VlUnitario_Moeda.Text = txt_VlUnitario.Text / vl_moeda
                            End If

                        Else
                            Me.txt_VlUnitario_Moeda.Text = 1
                        End If

                    End If

                    ' Runs after both branches. Whenever the header currency is not numeric, the
                    ' foreign price ends as "0,0000", whatever the branches above wrote.
                    If Not IsNumeric(frm_Orcamentos.txt_Moeda.Text) Then
                        Me.txt_VlUnitario_Moeda.Text = "0,0000"
                    End If

                    ' From here the price keeps being adjusted in a set order: special condition,
                    ' average cost, promotion, table variation, then payment-method index. Each
                    ' step sees the result of the previous one.
                    Call Get_Condicao_Especial(False)

                    'Verificar se deve pegar valor de Custo Médio para venda

                    If X_Preco_Venda_Custo_Medio = True Then

                        ' When selling at average cost, the cost for the header's branch replaces
                        ' every price computed so far, before the promotion step.
                        txt_VlUnitario.Text = Busca_CustoMedio(txt_Produto.Text, frm_Orcamentos.ed_Filial.Text)

                    End If

                    'Verificar Promoção
                    txt_VlUnitario.Text = Get_Produto_Promocao(Me,
                                                                False,
                                                                txt_Produto.Text,
                                                                frm_Orcamentos.txt_FrPagto.Text,
                                                                frm_Orcamentos.txt_DtEmissao.Text,
                                                                txt_VlUnitario,
                                                                X_Produto_Promocao,
                                                                Ds_Mensagem_Promocao,
                                                                Pr_Maximo_Desconto_Promocao,
                                                                True,
                                                                Promocao)

                    ' Stored in form fields before Get_Impostos and Get_Aliquota_ICMS run.
                    PercentualImpostoSeletivo = RecProduto.Fields.Item("NR_PERCENTUAL_IMPOSTO_SELETIVO").Value
                    PercentualCompraGovernamental = RecProduto.Fields.Item("NR_PERCENTUAL_COMPRA_GOVERNAMENTAL").Value

                    'Buscar alíquotas de Impostos x FIscal e UF de entrega do Pedido
                    Get_Impostos()

                    'Buscar alíquotas de ICMS
                    Get_Aliquota_ICMS()

                    Carrega_Grid_Ultima_Venda(txt_Produto.Text)
                    Carrega_Grid_Ultimos_Orcamentos(ed_Cliente.Text)

                    ' A table variation is a percentage added to the price: 100 with variation 10
                    ' becomes 100 + 100 × 0,10 = 110, and -5 gives 95. The text is converted to a
                    ' number for the sum, and the total is recomputed right away.
                    If Trim(lbl_Tabela_Preco.Text) <> "" Then
                        Dim var_Variacao As String = "0"

                        var_Variacao = Get_Variacao_Tabela_Preco(lbl_Tabela_Preco.Text)

                        If CDbl(var_Variacao) <> 0 Then
                            txt_VlUnitario.Text = txt_VlUnitario.Text + (txt_VlUnitario.Text * (CDbl(var_Variacao) / 100))

                            Call CalculaValorTotalItemValorMetragem()

                            Call Formata_Campos()

                        End If
                    End If

                    ' The payment-method index is applied only when _possuiCondicaoEspecial is
                    ' False.
                    If _possuiCondicaoEspecial = False Then
                        Call Calcula_Venda_Indice_FrPagto(Me,
                                                          txt_VlUnitario.Text,
                                                          Pr_Indice_Forma_Pagamento,
                                                          Nr_Metodo_Calculo_Indice_Forma_Pagamento,
                                                          txt_NrQuantidade.Text,
                                                          txt_VlDesconto.Text,
                                                          txt_PrDesconto.Text)
                    End If

                    ' The stock label starts with the minimum sale value to five decimals. When
                    ' that value is not numeric, nothing follows the caption; stock figures are
                    ' appended next.
                    lbl_Estoque.Text = "Vl. Mínimo Venda: " & If(IsNumeric(RecProduto.Fields.Item("VL_MINIMO_VENDA").Value), Format(CDbl(RecProduto.Fields.Item("VL_MINIMO_VENDA").Value), "#,######0.00000"), "")

                    Dim Ds As New DataSet

                    Ds = Funcoes.Get_Estoque_Produto(txt_Produto.Text,
                                                     Codigo_Filial,
                                                     "")

                    ' Only the first row is read. Allowed stock is available stock minus
                    ' quantities in pending quotes, e.g. 30 - 12 = 18. With no table or no row,
                    ' the label keeps only the minimum value.
                    If Ds.Tables.Count > 0 Then
                        If Ds.Tables(0).Rows.Count > 0 Then
                            lbl_Estoque.Text = lbl_Estoque.Text & "   Estoque Disponível: " & Ds.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString & "   Orçamentos Pendentes: " & Ds.Tables(0).Rows(0).Item("NR_QUANTIDADE_ORCAMENTO").ToString & "  Estoque Permitido: " & Format(CDbl(Ds.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString) - CDbl(Ds.Tables(0).Rows(0).Item("NR_QUANTIDADE_ORCAMENTO").ToString), "#,#######0.0000000")
                        End If
                    End If

                    ' The identification code joins the observation with " - " when it already has
                    ' text. The invoice observation below is appended with no separator.
                    If Not IsDBNull(.Fields.Item("CD_IDENTIFICACAO").Value) Then
                        If X_Cod_Identificacao_OBS = True Then
                            If Trim(txt_OBS.Text) <> "" Then
                                txt_OBS.Text = Trim(txt_OBS.Text) & " - " & .Fields.Item("CD_IDENTIFICACAO").Value
                            Else
                                txt_OBS.Text = .Fields.Item("CD_IDENTIFICACAO").Value
                            End If
                        End If
                    End If

                    'Joga Observação do Item na Tela
                    If X_Sugerir_OBS_NF = True Then
                        If Not IsDBNull(.Fields.Item("DS_OBSNF").Value) Then
                            If Trim(.Fields.Item("DS_OBSNF").Value) <> "" Then
                                txt_OBS.Text = txt_OBS.Text & .Fields.Item("DS_OBSNF").Value
                            End If
                        End If
                    End If

                    ' The item commission is finally recalculated for the header seller, starting
                    ' from the value set above.
                    Pr_Comissao_Item = Get_Comissao_Vendedor_Produto_Servico(frm_Orcamentos.txt_Vendedor.Text,
                                                                        Pr_Comissao_Item,
                                                                        False)

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)

                    Call Formata_Campos()

                    Call CalculaValorTotalItemValorMetragem()

                    ' The header's wallet and payment method are checked against this material
                    ' only after the item is fully filled.
                    Call Get_Carteira_Autorizada_Material(txt_Produto, frm_Orcamentos.txt_Carteira.Text)
                    Call Get_Forma_Pagamento_Autorizada_Material(txt_Produto, frm_Orcamentos.txt_FrPagto.Text)

                    '==========================================================================================================================
                    'Verifica se deve exibir tela para cálculo de valor através de Metro Cúbico (Metro Linear)
                    '==========================================================================================================================
                    If .Fields.Item("X_CALCULA_METRO_CUBICO").Value _
                        Or .Fields.Item("X_CALCULA_METRO_QUADRADO").Value _
                        Or .Fields.Item("X_CALCULA_METRO_LINEAR").Value _
                        Or .Fields.Item("X_CALCULA_QUANTIDADE_PESO").Value Then

                        Variaveis.frm_Nome = Me.Name

                        Call Centra_Pesquisa_Sem_Maximizar(frm_Calcular_Metros_Cubicos)

                        Call Formata_Campos()

                    End If

                    Call Carrega_Grid_Ordem_Compra(txt_Produto.Text)

                    DefinirCodigoLoteValidacaoProduto(sender)

                    ' For the warehouse default, the material code falls back to 0 when not
                    ' numeric. Seller, company and branch go through CInt, so a blank seller
                    ' raises an error that lands in the outer Catch.
                    Dim almoxPadrao = AlmoxarifadoRepositorio.OterAlmoxarifadoPadraoMaterial(
                        If(IsNumeric(txt_Produto.Text), txt_Produto.Text, 0),
                        CInt(frm_Orcamentos.txt_Vendedor.Text),
                        CInt(Codigo_Empresa),
                        CInt(Codigo_Filial))

                    txt_Almoxarifado.Text = ""
                    lbl_Almoxarifado.Text = ""

                    ' A positive material default wins, and its description is read from
                    ' TBL_MATERIAIS_ALMOXARIFADO. Otherwise the general default is used when it is
                    ' numeric; failing that, both boxes stay blank.
                    If almoxPadrao > 0 Then
                        txt_Almoxarifado.Text = almoxPadrao
                        lbl_Almoxarifado.Text = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia _
                            .BuscarPorQuery(Of String)($"SELECT DS_ALMOXARIFADO FROM TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = {almoxPadrao}")
                    ElseIf IsNumeric(Cod_Almoxarifado_Padrao) Then
                        txt_Almoxarifado.Text = Cod_Almoxarifado_Padrao
                        lbl_Almoxarifado.Text = Ds_Almoxarifado_Padrao
                    End If

                    ' Closed here on the normal path; the Catch closes it only if it is still
                    ' open.
                    .Close()
                    RecProduto = Nothing

                End With

            End If

            ' Also reached when the lookup found nothing, so the quantity-discount step and the
            ' discount recomputation below run in that case too.
            Call Loading_Fim(False)

            If Variaveis.X_Utiliza_Desconto_Quantidade Then

                Call Get_Desconto_Quantidade(txt_Produto.Text,
                                             txt_NrQuantidade.Text,
                                             txt_VlUnitario.Text,
                                             txt_VlDesconto,
                                             txt_PrDesconto,
                                             False)

            End If

            Call Formata_Campos()

            ' The discount value is rebuilt from the percentage and the current total: a total of
            ' 200 at 5% gives 10. A zero total, or a percentage not above zero, resets both boxes
            ' to 0.
            If Me.txt_PrDesconto.Text > 0 Then

                If Me.ed_VlTotal.Text > 0 Then
                    Me.txt_VlDesconto.Text = Me.ed_VlTotal.Text * (Me.txt_PrDesconto.Text / 100)
                Else
                    Me.txt_VlDesconto.Text = 0
                    Me.txt_PrDesconto.Text = 0
                End If
            Else
                Me.txt_VlDesconto.Text = 0
                Me.txt_PrDesconto.Text = 0
            End If

            Call Formata_Campos()

        Catch ex As Exception

            ' Closes the recordset only if it is still open, since normal paths may already have
            ' closed it. Then it stops the loading indicator and reports the error with the method
            ' name.
            If RecProduto IsNot Nothing AndAlso RecProduto.State = ADODB.ObjectStateEnum.adStateOpen Then RecProduto.Close()
            Call Loading_Fim(False)

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Recomputes the item total from the material code (0 when blank), MetroQuadradoCalculado,
    ''' quantity and unit price, and writes it to ed_VlTotal. It returns no value and is called
    ''' after the table variation and again once the item is filled.
    ''' </summary>
    Private Function CalculaValorTotalItemValorMetragem()

        Me.ed_VlTotal.Text = Funcoes.CalcularValorTotalMetragem(If(txt_Produto.Text = "", 0, txt_Produto.Text),
                                                                Me.MetroQuadradoCalculado,
                                                                Me.txt_NrQuantidade.Text,
                                                                Me.txt_VlUnitario.Text)

    End Function

#End Region

End Class
