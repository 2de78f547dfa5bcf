' Builds and runs the billing report's data load for the current user. Pedidos first validates the
' two date boxes through the shared ErrorProvider on frm_Principal. It then turns every filled
' filter box into two WHERE clauses, one for product item rows and one for service rows. Next it
' deletes the user's previous rows from TMP_PEDIDOS and fills that table with INSERT ... SELECT
' statements, picking the source views and column mapping from cmb_Layout. Only when rows exist
' for Codigo_Usuario does it call Relatorio. Loading_Inicia and Loading_Fim bracket the database
' work, and the status bar shows each stage.
Imports AutoMapper

Partial Public Class frm_Rel_Faturamento
    Inherits Form

#Region "Outros"

    ''' <summary>
    ''' Runs the whole flow in a fixed order: validate, pass filter codes to Codigos_Filtro, build
    ''' the clauses, clear the temp rows, insert, check the count, then report. Any exception in any
    ''' step lands in the Catch and goes to Trata_Erros.
    ''' </summary>
    Private Sub Pedidos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            ' DoEvents lets the status bar repaint before the slower work that follows.
            Application.DoEvents()

            ' Each failed check only marks its control on the shared ErrorProvider. All problems
            ' are then reported together by the Verifica_ErrorProvider test below, so the user
            ' sees every invalid field at once.
            If Not IsDate(txt_DtInicial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtFinal.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)

            ' Guards the CDate calls so they only run when both texts parse as dates; IsDate
            ' itself does not throw on bad text.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                ' When the final date is earlier than the initial one, the error icon goes on the
                ' initial date box, not the final one.
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            ' If any control on this form still carries an error, the user gets a message, focus
            ' moves to the first flagged control and the method returns before touching the
            ' database.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If


            ' Every non-blank code filter is passed to Codigos_Filtro, in this order. The three
            ' filters handled later through Lista_Textos (indicator seller, order type and type)
            ' are not in this list.
            For Each filtroCodigos As String In New String() {ed_Empresa.Text, ed_Filial.Text, txt_Pedido.Text, txt_Entidade.Text, txt_Vendedor.Text, txt_Grupo_Entidade.Text, txt_Produto.Text, txt_Servico.Text, txt_SubGrupo.Text, txt_Grupo.Text, txt_Status.Text, txt_Veiculo.Text, txt_Regiao.Text, txt_Cidade.Text, txt_Estado.Text, txt_Tipo_Embalagem.Text, txt_Tipo_Entidade.Text, txt_Classificacao.Text, txt_Transportador.Text, txt_Frete.Text, txt_Carteira.Text, txt_FrPagto.Text, txt_Obra.Text, txt_Marca.Text}
                If Trim(filtroCodigos) <> "" Then Call Codigos_Filtro(filtroCodigos)
            Next

            ' Paired with Loading_Fim after the inserts. The False argument is passed the same way
            ' to both calls.
            Call Loading_Inicia(False)

            Dim SqlWhereItem As String = String.Empty
            Dim SqlWhereServico As String = String.Empty

            ' Both clauses start with an always-present condition, so each later filter can simply
            ' append " AND (...)" without checking whether it is the first one.
            SqlWhereItem = "(CD_PEDIDO > 0)"
            SqlWhereServico = "(CD_PEDIDO > 0)"

            ' The date box meaning depends on the combo index: 0 is emission, 1 is delivery, 2 is
            ' installment due date, and 3 is item delivery. Index 0 uses a half-open range with
            ' the end moved forward one day, so emissions at any time on the final day are
            ' included. For example, a final date on the 31st becomes "< the 1st of the next month
            ' at 00:00:00".
            Select Case cmb_Data_Filtrar.SelectedIndex
                Case 0
                    SqlWhereItem = SqlWhereItem & " AND (DT_EMISSAO >= CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & " 00:00:00', 120) AND DT_EMISSAO < CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text).AddDays(1.0R), "yyyy-MM-dd") & " 00:00:00', 120))"
                    SqlWhereServico = SqlWhereServico & " AND (DT_EMISSAO >= CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & " 00:00:00', 120) AND DT_EMISSAO < CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text).AddDays(1.0R), "yyyy-MM-dd") & " 00:00:00', 120))"

                Case 1
                    ' Style 102 converts the yyyy-MM-dd text to a midnight datetime. BETWEEN
                    ' includes both ends, so it matches DT_ENTREGA values from midnight of the
                    ' first day up to midnight of the final day.
                    SqlWhereItem = SqlWhereItem & " AND (DT_ENTREGA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                    SqlWhereServico = SqlWhereServico & " AND (DT_ENTREGA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

                Case 2
                    ' Keeps an order when at least one of its rows in TBL_PEDIDOS_PARCELAS falls
                    ' due in the range. Because the test uses IN, an order with several
                    ' installments due in the range still matches only once per row of the view.
                    SqlWhereItem = SqlWhereItem & " AND (CD_PEDIDO IN (SELECT CD_PEDIDO FROM DBO.TBL_PEDIDOS_PARCELAS WHERE (DT_VENCIMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))))"
                    SqlWhereServico = SqlWhereServico & " AND (CD_PEDIDO IN (SELECT CD_PEDIDO FROM DBO.TBL_PEDIDOS_PARCELAS WHERE (DT_VENCIMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))))"

                Case 3
                    ' Only the item clause gets this condition, and the services clause has no
                    ' date filter for index 3. The product and service branches below treat index
                    ' 3 specially for this reason.
                    SqlWhereItem = SqlWhereItem & " AND (DT_ENTREGA_ITEM BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

            End Select

            ' A semicolon-separated list of codes becomes an OR chain inside parentheses, so the
            ' ORs do not break out of the AND chain. For example, "1;3" gives " AND (CD_EMPRESA =
            ' 1 OR CD_EMPRESA = 3)". The codes are inserted unquoted, so they are compared as
            ' numbers.
            If Trim(ed_Empresa.Text) <> "" Then
                SqlWhereItem = SqlWhereItem & " AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
                SqlWhereServico = SqlWhereServico & " AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
            End If

            If Trim(ed_Filial.Text) <> "" Then
                SqlWhereItem = SqlWhereItem & " AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                SqlWhereServico = SqlWhereServico & " AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
            End If

            If Trim(txt_Pedido.Text) <> "" Then
                SqlWhereItem = SqlWhereItem & " AND (CD_PEDIDO = " & Replace(txt_Pedido.Text, ";", " OR CD_PEDIDO = ") & ")"
                SqlWhereServico = SqlWhereServico & " AND (CD_PEDIDO = " & Replace(txt_Pedido.Text, ";", " OR CD_PEDIDO = ") & ")"
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                SqlWhereItem = SqlWhereItem & " AND (CD_CLIENTE = " & Replace(txt_Entidade.Text, ";", " OR CD_CLIENTE = ") & ")"
                SqlWhereServico = SqlWhereServico & " AND (CD_CLIENTE = " & Replace(txt_Entidade.Text, ";", " OR CD_CLIENTE = ") & ")"
            End If

            If Trim(txt_Vendedor.Text) <> "" Then
                SqlWhereItem = SqlWhereItem & " AND (CD_VENDEDOR = " & Replace(txt_Vendedor.Text, ";", " OR CD_VENDEDOR = ") & ")"
                SqlWhereServico = SqlWhereServico & " AND (CD_VENDEDOR = " & Replace(txt_Vendedor.Text, ";", " OR CD_VENDEDOR = ") & ")"
            End If

            If Trim(txt_Grupo_Entidade.Text) <> "" Then
                SqlWhereItem = SqlWhereItem & " AND (CD_GRUPO_ENTIDADE = " & Replace(txt_Grupo_Entidade.Text, ";", " OR CD_GRUPO_ENTIDADE = ") & ")"
                SqlWhereServico = SqlWhereServico & " AND (CD_GRUPO_ENTIDADE = " & Replace(txt_Grupo_Entidade.Text, ";", " OR CD_GRUPO_ENTIDADE = ") & ")"
            End If

            ' The product filter goes only into the item clause, and the service filter on the
            ' next block goes only into the service clause.
            If Trim(txt_Produto.Text) <> "" Then
                SqlWhereItem = SqlWhereItem & " AND (CD_MATERIAL = " & Replace(txt_Produto.Text, ";", " OR CD_MATERIAL = ") & ")"
            End If

            If Trim(txt_Servico.Text) <> "" Then
                SqlWhereServico = SqlWhereServico & " AND (CD_SERVICO = " & Replace(txt_Servico.Text, ";", " OR CD_SERVICO = ") & ")"
            End If

            If Trim(txt_SubGrupo.Text) <> "" Then
                SqlWhereItem = SqlWhereItem & " AND (CD_SUBGRUPO = " & Replace(txt_SubGrupo.Text, ";", " OR CD_SUBGRUPO = ") & ")"
                SqlWhereServico = SqlWhereServico & " AND (CD_SUBGRUPO = " & Replace(txt_SubGrupo.Text, ";", " OR CD_SUBGRUPO = ") & ")"
            End If

            If Trim(txt_Grupo.Text) <> "" Then
                SqlWhereItem = SqlWhereItem & " AND (CD_GRUPO = " & Replace(txt_Grupo.Text, ";", " OR CD_GRUPO = ") & ")"
                SqlWhereServico = SqlWhereServico & " AND (CD_GRUPO = " & Replace(txt_Grupo.Text, ";", " OR CD_GRUPO = ") & ")"
            End If

            If Trim(txt_Status.Text) <> "" Then
                SqlWhereItem = SqlWhereItem & " AND (CD_STATUS = " & Replace(txt_Status.Text, ";", " OR CD_STATUS = ") & ")"
                SqlWhereServico = SqlWhereServico & " AND (CD_STATUS = " & Replace(txt_Status.Text, ";", " OR CD_STATUS = ") & ")"
            End If

            If Trim(txt_Veiculo.Text) <> "" Then
                SqlWhereItem = SqlWhereItem & " AND (CD_VEICULO = " & Replace(txt_Veiculo.Text, ";", " OR CD_VEICULO = ") & ")"
                SqlWhereServico = SqlWhereServico & " AND (CD_VEICULO = " & Replace(txt_Veiculo.Text, ";", " OR CD_VEICULO = ") & ")"
            End If

            If Trim(txt_Regiao.Text) <> "" Then
                ' Region, city, client type and classification filter on client-level columns of
                ' the views, not on order columns.
                SqlWhereItem = SqlWhereItem & " AND (CD_REGIAO_CLIENTE = " & Replace(txt_Regiao.Text, ";", " OR CD_REGIAO_CLIENTE = ") & ")"
                SqlWhereServico = SqlWhereServico & " AND (CD_REGIAO_CLIENTE = " & Replace(txt_Regiao.Text, ";", " OR CD_REGIAO_CLIENTE = ") & ")"
            End If

            If Trim(txt_Cidade.Text) <> "" Then
                SqlWhereItem = SqlWhereItem & " AND (CD_CIDADE_CLIENTE = " & Replace(txt_Cidade.Text, ";", " OR CD_CIDADE_CLIENTE = ") & ")"
                SqlWhereServico = SqlWhereServico & " AND (CD_CIDADE_CLIENTE = " & Replace(txt_Cidade.Text, ";", " OR CD_CIDADE_CLIENTE = ") & ")"
            End If

            If Trim(txt_Estado.Text) <> "" Then
                SqlWhereItem = SqlWhereItem & " AND (CD_ESTADO = " & Replace(txt_Estado.Text, ";", " OR CD_ESTADO = ") & ")"
                SqlWhereServico = SqlWhereServico & " AND (CD_ESTADO = " & Replace(txt_Estado.Text, ";", " OR CD_ESTADO = ") & ")"
            End If

            If Trim(txt_Tipo_Embalagem.Text) <> "" Then
                SqlWhereItem = SqlWhereItem & " AND (CD_TIPO_EMBALAGEM = " & Replace(txt_Tipo_Embalagem.Text, ";", " OR CD_TIPO_EMBALAGEM = ") & ")"
                SqlWhereServico = SqlWhereServico & " AND (CD_TIPO_EMBALAGEM = " & Replace(txt_Tipo_Embalagem.Text, ";", " OR CD_TIPO_EMBALAGEM = ") & ")"
            End If

            If Trim(txt_Tipo_Entidade.Text) <> "" Then
                SqlWhereItem = SqlWhereItem & " AND (CD_TIPO_CLIENTE = " & Replace(txt_Tipo_Entidade.Text, ";", " OR CD_TIPO_CLIENTE = ") & ")"
                SqlWhereServico = SqlWhereServico & " AND (CD_TIPO_CLIENTE = " & Replace(txt_Tipo_Entidade.Text, ";", " OR CD_TIPO_CLIENTE = ") & ")"
            End If

            If Trim(txt_Classificacao.Text) <> "" Then
                SqlWhereItem = SqlWhereItem & " AND (CD_CLASSIFICACAO_CLIENTE = " & Replace(txt_Classificacao.Text, ";", " OR CD_CLASSIFICACAO_CLIENTE = ") & ")"
                SqlWhereServico = SqlWhereServico & " AND (CD_CLASSIFICACAO_CLIENTE = " & Replace(txt_Classificacao.Text, ";", " OR CD_CLASSIFICACAO_CLIENTE = ") & ")"
            End If

            If Trim(txt_Transportador.Text) <> "" Then
                SqlWhereItem = SqlWhereItem & " AND (CD_TRANSPORTADOR = " & Replace(txt_Transportador.Text, ";", " OR CD_TRANSPORTADOR = ") & ")"
                SqlWhereServico = SqlWhereServico & " AND (CD_TRANSPORTADOR = " & Replace(txt_Transportador.Text, ";", " OR CD_TRANSPORTADOR = ") & ")"
            End If

            If Trim(txt_Frete.Text) <> "" Then
                SqlWhereItem = SqlWhereItem & " AND (CD_FRETE = " & Replace(txt_Frete.Text, ";", " OR CD_FRETE = ") & ")"
                SqlWhereServico = SqlWhereServico & " AND (CD_FRETE = " & Replace(txt_Frete.Text, ";", " OR CD_FRETE = ") & ")"
            End If

            If Trim(txt_Carteira.Text) <> "" Then
                SqlWhereItem = SqlWhereItem & " AND (CD_CARTEIRA = " & Replace(txt_Carteira.Text, ";", " OR CD_CARTEIRA = ") & ")"
                SqlWhereServico = SqlWhereServico & " AND (CD_CARTEIRA = " & Replace(txt_Carteira.Text, ";", " OR CD_CARTEIRA = ") & ")"
            End If

            If Trim(txt_FrPagto.Text) <> "" Then
                SqlWhereItem = SqlWhereItem & " AND (CD_FORMA_PAGAMENTO = " & Replace(txt_FrPagto.Text, ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
                SqlWhereServico = SqlWhereServico & " AND (CD_FORMA_PAGAMENTO = " & Replace(txt_FrPagto.Text, ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
            End If

            If Trim(txt_Obra.Text) <> "" Then
                ' Obra uses a comma IN list and matches the order header's obra or the line's own
                ' obra. For example, "5;7" becomes "(CD_OBRA IN (5,7) OR CD_OBRAITEM IN (5,7) )",
                ' and the services clause uses CD_OBRASERVICO instead.
                SqlWhereItem = SqlWhereItem & " AND (CD_OBRA IN (" & Replace(txt_Obra.Text, ";", ",") & ") OR CD_OBRAITEM IN (" & Replace(txt_Obra.Text, ";", ",") & ") )"
                SqlWhereServico = SqlWhereServico & " AND (CD_OBRA IN (" & Replace(txt_Obra.Text, ";", ",") & ") OR CD_OBRASERVICO IN (" & Replace(txt_Obra.Text, ";", ",") & ") )"
            End If

            If Trim(txt_Vendedor_Indicador_Venda.Text) <> "" Then
                ' Lista_Textos gets the raw box text and the column name. Whatever it returns is
                ' placed directly after "CD_VENDEDOR_INDICADOR = " inside the parentheses.
                SqlWhereItem = SqlWhereItem & " AND (CD_VENDEDOR_INDICADOR = " & Lista_Textos(txt_Vendedor_Indicador_Venda.Text, "CD_VENDEDOR_INDICADOR") & ")"
                SqlWhereServico = SqlWhereServico & " AND (CD_VENDEDOR_INDICADOR = " & Lista_Textos(txt_Vendedor_Indicador_Venda.Text, "CD_VENDEDOR_INDICADOR") & ")"
            End If

            If Trim(txt_Tipo_Pedido.Text) <> "" Then
                SqlWhereItem = SqlWhereItem & " AND (CD_TIPO_PEDIDO = " & Lista_Textos(txt_Tipo_Pedido.Text, "CD_TIPO_PEDIDO") & ")"
                SqlWhereServico = SqlWhereServico & " AND (CD_TIPO_PEDIDO = " & Lista_Textos(txt_Tipo_Pedido.Text, "CD_TIPO_PEDIDO") & ")"
            End If

            If Trim(txt_Marca.Text) <> "" Then
                ' Brand is not a column of the views, so a subquery on TBL_MATERIAIS supplies the
                ' codes. The services clause compares CD_SERVICO against the CD_MATERIAL values of
                ' that brand.
                SqlWhereItem = SqlWhereItem & " AND CD_MATERIAL IN ( SELECT CD_MATERIAL FROM TBL_MATERIAIS WHERE (CD_MARCA = " & Replace(txt_Marca.Text, ";", " OR CD_MARCA = ") & "))"
                SqlWhereServico = SqlWhereServico & " AND CD_SERVICO IN ( SELECT CD_MATERIAL FROM TBL_MATERIAIS WHERE (CD_MARCA = " & Replace(txt_Marca.Text, ";", " OR CD_MARCA = ") & "))"
            End If

            If Trim(txt_Tipo.Text) <> "" Then
                ' CD_TIPO restricts only item rows. Service rows are not filtered by it.
                SqlWhereItem = SqlWhereItem & " AND (CD_TIPO = " & Lista_Textos(txt_Tipo.Text, "CD_TIPO") & ")"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Deletes only this user's rows, so other users' data in the shared temp table stays
            ' intact. It must run before the inserts, or rows from the previous run would mix into
            ' this report.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_PEDIDOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            ' The layout chooses the source views and how their columns map into TMP_PEDIDOS.
            Select Case cmb_Layout.Text
                Case "Vendedor - Cabeçalho"

                    ' The product load runs when there is no service filter, when a product filter
                    ' is set, or when filtering by item delivery date. For example, a service
                    ' filter alone skips products, while setting both filters loads both.
                    If Trim(txt_Servico.Text) = "" Or Trim(txt_Produto.Text) <> "" Or cmb_Data_Filtrar.SelectedIndex = 3 Then
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Produtos."
                        Application.DoEvents()

                        ' The helper gets the layout, the INSERT column list, the SELECT, the view
                        ' name, the payment-form table and the key column, and its returned SQL is
                        ' executed. In this layout CD_VENDEDOR_CABECALHO fills CD_VENDEDOR. The
                        ' VL_TOTAL_ITEM target gets the recomposed total: item 100, ST 10, IPI 5,
                        ' freight 3, other 0, insurance 2, pro-rated discount 4 and item discount
                        ' 1 gives 100+10+5+3+0+2-(4+1)=115. VL_TOTAL gets the raw VL_TOTAL_ITEM.
                        ConexaoBd.CnBanco.Execute(RetornarSqlFiltroMultiplasFormasPagamentoFaturamento(cmb_Layout.Text, "INSERT INTO dbo.TMP_PEDIDOS(CD_USUARIO,          CD_PEDIDO, CD_ORCAMENTO, CD_STATUS, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_GRUPO_ENTIDADE, CD_GRUPO, CD_VENDEDOR,           CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, DT_ENTREGA, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL_ITEM, VL_FRETE, VL_TOTAL,      NR_PESO_BRUTO, PR_COMISSAO,          DT_ENTREGA_ITEM, AL_ICMS, PR_REDUCAO, PR_REDUCAO_ST, AL_IPI, Al_ICMS_SUBST, AL_MARGEM_SUBST, AL_PIS, AL_COFINS, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBST, VL_BASE_IPI, Vl_IPI, Vl_PIS, Vl_COFINS, VL_COMISSAO, PR_DESCONTO, VL_DESCONTO, VL_DESCONTO_ITEM, VL_DESCONTO_RATEADO, VL_FRETE_ITEM, VL_SEGURO, VL_OUTRAS, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, NR_PESO_LIQUIDO, VL_DESCONTO_AUTOMATICO, PR_DESCONTO_AUTOMATICO, VL_UNITARIO_VENDA, DS_OBS_INTERNA, DS_OBS, DS_OBS_ITENS, VL_M2, NR_ALTURA_ITEM, NR_LARGURA_ITEM, VL_M2_CALCULADO, VL_UNITARIO_FRETE, DS_COMANDO, DS_MODELO, VL_MARGEM_CALCULADA, PR_MARGEM_CALCULADA, PR_LUCRO_CALCULADO, VL_UNITARIO_LIQUIDO, VL_TOTAL_LIQUIDO, CD_CME, DS_CME) ",
                                                                                                     $"SELECT {Codigo_Usuario}, CD_PEDIDO, CD_ORCAMENTO, CD_STATUS, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_GRUPO_ENTIDADE, CD_GRUPO, CD_VENDEDOR_CABECALHO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, DT_ENTREGA, NR_QUANTIDADE, VL_UNITARIO, (VL_TOTAL_ITEM + VL_ICMS_SUBST + Vl_IPI + VL_FRETE_ITEM + VL_OUTRAS + VL_SEGURO - (VL_DESCONTO_RATEADO + VL_DESCONTO_ITEM)) VL_TOTAL_ITEM, VL_FRETE, VL_TOTAL_ITEM, NR_PESO_BRUTO, PR_COMISSAO_VENDEDOR, DT_ENTREGA_ITEM, AL_ICMS, PR_REDUCAO, PR_REDUCAO_ST, AL_IPI, Al_ICMS_SUBST, AL_MARGEM_SUBST, AL_PIS, AL_COFINS, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBST, VL_BASE_IPI, Vl_IPI, Vl_PIS, Vl_COFINS, VL_COMISSAO, PR_DESCONTO, VL_DESCONTO, VL_DESCONTO_ITEM, VL_DESCONTO_RATEADO, VL_FRETE_ITEM, VL_SEGURO, VL_OUTRAS, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, NR_PESO_LIQUIDO, VL_DESCONTO_AUTOMATICO, PR_DESCONTO_AUTOMATICO, VL_UNITARIO_VENDA, DS_OBS_INTERNA, DS_OBS, DS_OBS_ITENS, VL_M2, NR_ALTURA_ITEM, NR_LARGURA_ITEM, VL_M2_CALCULADO, VL_UNITARIO_FRETE, DS_COMANDO, DS_MODELO, VL_MARGEM_CALCULADA, PR_MARGEM_CALCULADA, PR_LUCRO_CALCULADO, VL_UNITARIO_LIQUIDO, VL_TOTAL_LIQUIDO, CD_CME, DS_CME FROM DBO.SRE_REL_PEDIDOS WHERE ({SqlWhereItem})",
                                                                                                     "SRE_REL_PEDIDOS",
                                                                                                     "TBL_PEDIDOS_FORMAS_PAGAMENTO",
                                                                                                     "CD_PEDIDO"))
                    End If

                    ' The service load runs when a service filter is set, or when there is no
                    ' product filter and the date mode is not 3. With no filters and index 0 both
                    ' loads run. With index 3 and no service filter only products load.
                    If Trim(txt_Servico.Text) <> "" Or (Trim(txt_Produto.Text) = "" AndAlso cmb_Data_Filtrar.SelectedIndex <> 3) Then
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Serviços."
                        Application.DoEvents()

                        ' CD_SERVICO and DS_SERVICO fill the material columns so that services
                        ' appear alongside products. In this branch VL_TOTAL_ITEM is copied
                        ' without recomposition, and DT_ENTREGA_ITEM is not filled.
                        ConexaoBd.CnBanco.Execute(RetornarSqlFiltroMultiplasFormasPagamentoFaturamento(cmb_Layout.Text, "INSERT INTO dbo.TMP_PEDIDOS(CD_USUARIO,          CD_PEDIDO, CD_ORCAMENTO, CD_STATUS, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_GRUPO_ENTIDADE, CD_GRUPO, CD_VENDEDOR,           CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, DT_ENTREGA, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL_ITEM, VL_FRETE, VL_TOTAL, NR_PESO_BRUTO, PR_COMISSAO,          AL_ICMS, PR_REDUCAO, PR_REDUCAO_ST, AL_IPI, Al_ICMS_SUBST, AL_MARGEM_SUBST, AL_PIS, AL_COFINS, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBST, VL_BASE_IPI, Vl_IPI, Vl_PIS, Vl_COFINS, VL_COMISSAO, PR_DESCONTO, VL_DESCONTO, VL_DESCONTO_ITEM, VL_DESCONTO_RATEADO, VL_FRETE_ITEM, VL_SEGURO, VL_OUTRAS, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, NR_PESO_LIQUIDO, VL_DESCONTO_AUTOMATICO, PR_DESCONTO_AUTOMATICO, VL_UNITARIO_VENDA, DS_OBS_INTERNA, DS_OBS, DS_OBS_ITENS, CD_CME, DS_CME) ",
                                                                                                     $"SELECT {Codigo_Usuario}, CD_PEDIDO, CD_ORCAMENTO, CD_STATUS, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_SERVICO,  CD_CLIENTE, CD_GRUPO_ENTIDADE, CD_GRUPO, CD_VENDEDOR_CABECALHO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_SERVICO,  DS_UNIDADE, DT_EMISSAO, DT_ENTREGA, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL_ITEM, VL_FRETE, VL_TOTAL_ITEM, NR_PESO_BRUTO, PR_COMISSAO_VENDEDOR, AL_ICMS, PR_REDUCAO, PR_REDUCAO_ST, AL_IPI, Al_ICMS_SUBST, AL_MARGEM_SUBST, AL_PIS, AL_COFINS, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBST, VL_BASE_IPI, Vl_IPI, Vl_PIS, Vl_COFINS, VL_COMISSAO, PR_DESCONTO, VL_DESCONTO, VL_DESCONTO_ITEM, VL_DESCONTO_RATEADO, VL_FRETE_ITEM, VL_SEGURO, VL_OUTRAS, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, NR_PESO_LIQUIDO, VL_DESCONTO_AUTOMATICO, PR_DESCONTO_AUTOMATICO, VL_UNITARIO_VENDA, DS_OBS_INTERNA, DS_OBS, DS_OBS_ITENS, CD_CME, DS_CME FROM DBO.SRE_REL_PEDIDOS_SERVICOS WHERE ({SqlWhereServico})",
                                                                                                     "SRE_REL_PEDIDOS_SERVICOS",
                                                                                                     "TBL_PEDIDOS_FORMAS_PAGAMENTO",
                                                                                                     "CD_PEDIDO"))
                    End If

                Case "Carteira", "Forma de Pagamento"

                    ' Here the product load depends only on the service and product filters. The
                    ' actual inserts are built inside InserirDadosTmpRelatorioCarteiraProduto and
                    ' InserirDadosTmpRelatorioCarteiraServico from the clauses passed in.
                    If Trim(txt_Servico.Text) = "" Or Trim(txt_Produto.Text) <> "" Then
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Produtos."
                        Application.DoEvents()
                        InserirDadosTmpRelatorioCarteiraProduto(SqlWhereItem)
                    End If

                    If Trim(txt_Servico.Text) <> "" Or (Trim(txt_Produto.Text) = "" AndAlso cmb_Data_Filtrar.SelectedIndex <> 3) Then
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Serviços."
                        Application.DoEvents()
                        InserirDadosTmpRelatorioCarteiraServico(SqlWhereServico)
                    End If

                Case Else

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Produtos."
                    Application.DoEvents()

                    If Trim(txt_Servico.Text) = "" Or Trim(txt_Produto.Text) <> "" Or cmb_Data_Filtrar.SelectedIndex = 3 Then
                        ' Other layouts share one INSERT column list from ObterSqlInserirPedido,
                        ' with separate SELECT builders for items and services. The same
                        ' product/service conditions as the seller-header layout apply.
                        ConexaoBd.CnBanco.Execute(RetornarSqlFiltroMultiplasFormasPagamentoFaturamento(cmb_Layout.Text, ObterSqlInserirPedido(), ObterSqlConsultaPedidoItem(SqlWhereItem), "SRE_REL_PEDIDOS", "TBL_PEDIDOS_FORMAS_PAGAMENTO", "CD_PEDIDO"))
                    End If

                    If Trim(txt_Servico.Text) <> "" Or (Trim(txt_Produto.Text) = "" AndAlso cmb_Data_Filtrar.SelectedIndex <> 3) Then
                        ConexaoBd.CnBanco.Execute(RetornarSqlFiltroMultiplasFormasPagamentoFaturamento(cmb_Layout.Text, ObterSqlInserirPedido(), ObterSqlConsultaPedidoServico(SqlWhereServico), "SRE_REL_PEDIDOS_SERVICOS", "TBL_PEDIDOS_FORMAS_PAGAMENTO", "CD_PEDIDO"))
                    End If

            End Select

            Select Case cmb_Layout.Text
                ' "Controle Parcial Faturamento" falls into Case Else of the previous Select, so
                ' this adds rows from SRE_REL_PEDIDOS_ITENS_FATURAMENTO on top of the item and
                ' service rows already inserted.
                Case "Controle Parcial Faturamento"
                    'InserindoDadosPedidosComParcialFaturamento

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados - Controle Parcial."
                    Application.DoEvents()

                    ' Unlike the seller-header layout, CD_VENDEDOR is taken directly and VL_TOTAL
                    ' and VL_TOTAL_ITEM are copied to their same-named columns.
                    Dim sqlDadosPedidoComParcialFaturamento = RetornarSqlFiltroMultiplasFormasPagamentoFaturamento(cmb_Layout.Text, "INSERT INTO dbo.TMP_PEDIDOS(CD_USUARIO,          CD_PEDIDO, CD_ORCAMENTO, CD_STATUS, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_GRUPO_ENTIDADE, CD_GRUPO, CD_VENDEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, DT_ENTREGA, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_FRETE, VL_TOTAL_ITEM, NR_PESO_BRUTO, PR_COMISSAO, DT_ENTREGA_ITEM, AL_ICMS, PR_REDUCAO, PR_REDUCAO_ST, AL_IPI, Al_ICMS_SUBST, AL_MARGEM_SUBST, AL_PIS, AL_COFINS, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBST, VL_BASE_IPI, Vl_IPI, Vl_PIS, Vl_COFINS, VL_COMISSAO, PR_DESCONTO, VL_DESCONTO, VL_DESCONTO_ITEM, VL_DESCONTO_RATEADO, VL_FRETE_ITEM, VL_SEGURO, VL_OUTRAS, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, NR_PESO_LIQUIDO, VL_DESCONTO_AUTOMATICO, PR_DESCONTO_AUTOMATICO, VL_UNITARIO_VENDA, DS_OBS_INTERNA, DS_OBS, DS_OBS_ITENS, VL_M2, NR_ALTURA_ITEM, NR_LARGURA_ITEM, VL_M2_CALCULADO, CD_CME, DS_CME) ",
                                                                                                     $"SELECT {Codigo_Usuario}, CD_PEDIDO, CD_ORCAMENTO, CD_STATUS, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_CLIENTE, CD_GRUPO_ENTIDADE, CD_GRUPO, CD_VENDEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DT_EMISSAO, DT_ENTREGA, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_FRETE, VL_TOTAL_ITEM, NR_PESO_BRUTO, PR_COMISSAO, DT_ENTREGA_ITEM, AL_ICMS, PR_REDUCAO, PR_REDUCAO_ST, AL_IPI, Al_ICMS_SUBST, AL_MARGEM_SUBST, AL_PIS, AL_COFINS, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBST, VL_BASE_IPI, Vl_IPI, Vl_PIS, Vl_COFINS, VL_COMISSAO, PR_DESCONTO, VL_DESCONTO, VL_DESCONTO_ITEM, VL_DESCONTO_RATEADO, VL_FRETE_ITEM, VL_SEGURO, VL_OUTRAS, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, NR_PESO_LIQUIDO, VL_DESCONTO_AUTOMATICO, PR_DESCONTO_AUTOMATICO, VL_UNITARIO_VENDA, DS_OBS_INTERNA, DS_OBS, DS_OBS_ITENS, VL_M2, NR_ALTURA_ITEM, NR_LARGURA_ITEM, VL_M2_CALCULADO, CD_CME, DS_CME FROM DBO.SRE_REL_PEDIDOS_ITENS_FATURAMENTO WHERE ({SqlWhereItem})",
                                                                                                     "SRE_REL_PEDIDOS_ITENS_FATURAMENTO",
                                                                                                     "TBL_PEDIDOS_FORMAS_PAGAMENTO",
                                                                                                     "CD_PEDIDO")

                    ' Every occurrence of the text "DISTINCT" is removed from the generated
                    ' statement before it runs, so duplicate rows from the view are not collapsed.
                    ConexaoBd.CnBanco.Execute(sqlDadosPedidoComParcialFaturamento.Replace("DISTINCT", ""))
            End Select

            SqlWhereItem = String.Empty

            ' Ends the loading indicator started by Loading_Inicia. It is only reached when no
            ' step above threw.
            Call Loading_Fim(False)

            ' When the current user has no rows in TMP_PEDIDOS, the method returns without calling
            ' Relatorio.
            If Not Busca_RecordCount("TMP_PEDIDOS", "CD_USUARIO = " & Codigo_Usuario) Then Exit Sub

            ' Relatorio runs only after TMP_PEDIDOS holds this user's rows for the chosen layout
            ' and filters.
            Call Relatorio()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' GetCurrentMethod.Name yields "Pedidos", which is appended so the error handler can
            ' tell which routine failed on this form.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
