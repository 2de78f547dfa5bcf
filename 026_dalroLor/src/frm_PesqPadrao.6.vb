' Handles the information button of frm_PesqPadrao by turning the caller key held in
' Variaveis.frm_Chamou into a pair of table names. It passes that pair, together with the form
' itself, to Informacao_Tabelas. The key is read when the button is clicked, so the code that
' opened the search form must have set it first; this handler keeps no copy of it. Each Case
' gathers every caller key that shares one table, which lets many screens reuse one lookup. A key
' that matches no Case makes the click do nothing, and any exception raised during the lookup goes
' to Trata_Erros instead of leaving the handler.
Partial Public Class frm_PesqPadrao
    ''' <summary>
    ''' Neither sender nor e is read. The only input is the shared Variaveis.frm_Chamou string, and
    ''' the only output is at most one Informacao_Tabelas call, chosen by the Select below.
    ''' </summary>
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs)

        ' The Try covers the whole dispatch, so a failure inside Informacao_Tabelas for any table
        ' lands in the single Catch at the end of the method and does not reach the code that
        ' raised the click event.
        Try

            ' Select Case tests the labels from top to bottom under the project's Option Compare
            ' setting and runs only the first Case that matches. A key listed under two Cases
            ' would therefore always take the upper one. In VB, Nothing compares equal to an empty
            ' string, and no label here is empty, so an unset key falls through every Case and the
            ' method does nothing.
            Select Case Variaveis.frm_Chamou
                ' Keys must match exactly, including the suffix after the form name. A new caller
                ' screen needs its own string added to some Case, or the button silently does
                ' nothing for it.
                Case "frm_Contabil_Modelo_Rateio"
                    Informacao_Tabelas(Me, "TBL_CONTABIL_MODELO_RATEIO", "SEL_CONTABIL_MODELO_RATEIO")
                ' This Case passes the same table pair as the Case above but is kept apart from
                ' it, so editing one pair leaves the other unchanged.
                Case "frm_Custos_Desdobramentos_Modelo_Rateio"
                    Informacao_Tabelas(Me, "TBL_CONTABIL_MODELO_RATEIO", "SEL_CONTABIL_MODELO_RATEIO")
                ' Six caller keys share one lookup. For example, frm_Pedidos_Rapido_Tipo_Pedido
                ' fails the Cases above, matches here, and reaches the TBL_TIPO_PEDIDO call.
                Case "frm_Tipo_Pedido_Tipo_Pedido", "frm_Pedidos_Tipo_Pedido", "frm_Pedidos_Balcao_Tipo_Pedido", "frm_Pedidos_Rapido_Tipo_Pedido", "frm_Rel_Faturamento_Tipo_Pedido", "frm_Pedidos_Configuracoes_Tipo_Pedido"
                    Informacao_Tabelas(Me, "TBL_TIPO_PEDIDO", "SEL_TIPO_PEDIDO")
                ' Five keys, including the estoque-minimo screen, share the TBL_TIPO_ORCAMENTO
                ' pair below; only the exact strings listed reach it.
                Case "frm_Tipo_Orcamento_Tipo_Orcamento", "frm_Materiais_Atualiza_Estoque_Minimo_Filial_Tipo_Orcamento", "frm_Orcamentos_Tipo_Orcamento", "frm_Orcamentos_Balcao_Tipo_Orcamento", "frm_Orcamentos_Configuracoes_Tipo_Orcamento"
                    Informacao_Tabelas(Me, "TBL_TIPO_ORCAMENTO", "SEL_TIPO_ORCAMENTO")
                ' The single and the Multipla variant of each PEFIN caller are listed together, so
                ' both screens reach the same table.
                Case "frm_Financeiro_PEFIN_Ocorrencias_Motivo_Baixa", "frm_Financeiro_PEFIN_Ocorrencias_Multipla_Motivo_Baixa"
                    ' Here the same TBL_ name is passed as both the first and the second argument,
                    ' unlike most Cases, which pair a TBL_ name with a SEL_ name.
                    Informacao_Tabelas(Me, "TBL_FINANCEIRO_PEFIN_MOTIVO_BAIXAS", "TBL_FINANCEIRO_PEFIN_MOTIVO_BAIXAS")
                Case "frm_Financeiro_PEFIN_Ocorrencias_Natureza", "frm_Financeiro_PEFIN_Ocorrencias_Multipla_Natureza"
                    ' As in the Case just above, the first and second arguments are the same TBL_
                    ' name.
                    Informacao_Tabelas(Me, "TBL_FINANCEIRO_PEFIN_NATUREZAS", "TBL_FINANCEIRO_PEFIN_NATUREZAS")
                ' Three caller keys from different cheque screens all resolve to the
                ' TBL_FINANCEIRO_CHEQUES_LINHAS pair.
                Case "frm_Financeiro_Cheques_Linhas_Linha", "frm_Financeiro_Cheques_Emitidos_Movimentacao_Linha", "frm_Financeiro_Cheques_Recebidos_Movimentacao_Linha"
                    Informacao_Tabelas(Me, "TBL_FINANCEIRO_CHEQUES_LINHAS", "SEL_FINANCEIRO_CHEQUES_LINHAS")
                ' This is the largest group, and it runs over many lines through implicit
                ' continuation after each comma, so a lost comma or quote breaks compilation of
                ' the whole Select. Not every key here ends in _FrPagto:
                ' frmAcertoFinanceiroContaCaixaFormaPagamento and frm_Importar_NFCe_Carteira also
                ' land here. The suffix alone therefore does not decide the table; the exact
                ' string does.
                Case "frm_Forma_Pagamento_FrPagto", "frm_Financeiro_Renegociacao_FrPagto", "frm_Pre_Venda_Simplificado_FrPagto", "frm_Outras_Notas_Dinamico_FrPagto", "frm_Impressao_Coletiva_Notas_Fiscais_FrPagto", "frm_Entidades_Manutencao_FrPagto", "frm_Consulta_Estoque_FrPagto", "frm_Consulta_Indices_Venda_Forma_Pagto_FrPagto", "frm_Forma_Pagamento_Vinculadas_FrPagto",
                     "frm_Empresa_Configuracao_Imposto_Retido_CP_FrPagto", "frm_Financeiro_GNRE_CP_FrPagto", "frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento_FrPagto_CP", "frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento_FrPagto_CR", "frm_Requisicao_FrPagto", "frm_Importa_Dados_Ultimos_Lancamentos_FrPagto_Gerar", "frm_Importa_Dados_Ultimos_Lancamentos_FrPagto",
                     "frm_Importar_NFe_FrPagto", "frm_Importar_CTe_FrPagto", "frm_Notas_Faturamento_NFSe_FrPagto", "frm_Ordem_Servico_Manutencao_FrPagto", "frm_Ordem_Servico_Simplificado_FrPagto", "frm_Ordem_Servico_Configuracoes_FrPagto",
                     "frm_Importar_Conferencia_Estoque_FrPagto", "frm_Contratos_Gestao_FrPagto", "frm_Entidades_Dados_Padroes_FrPagto", "frm_Consulta_Documentos_Fiscais_FrPagto", "frm_Requisicao_Configuracoes_FrPagto", "frm_Orcamentos_Balcao_FrPagto", "frm_Contratos_Gestao_Gerar_Nota_Fiscal_FrPagto_Entidade", "frm_Montagem_Cargas_Detalhamento_FrPagto",
                     "frm_Contratos_Gestao_Gerar_Nota_Fiscal_FrPagto", "frm_Materiais_Forma_Pagamento_Autorizada_FrPagto", "frm_Ordem_Servico_Agrupamento_FrPagto", "frm_Ordem_Servico_Agrupamento_FrPagto_OS",
                     "frm_PDV_Configuracoes_FrPagto", "frm_Rel_Materiais_FrPagto",
                     "frm_Financeiro_Agrupamento_Fatura_FrPagto_Boleto", "frm_Financeiro_GNRE_FrPagto", "frm_Financeiro_Impressao_Coletiva_Duplicata_FrPagto",
                     "frm_Tabela_Precos_Manutencao_FrPagto", "frm_Materiais_Promocao_Agrupamento_FrPagto",
                     "frm_NotaFiscal_Entrada_FrPagto", "frm_Pre_Calculo_Importacao_FrPagto", "frm_Notas_Faturamento_FrPagto", "frm_Notas_Faturamento_Simplificado_FrPagto", "frm_Financeiro_Titulos_APagar_FrPagto", "frm_Financeiro_Titulos_AReceber_FrPagto", "frm_Entidades_Condicoes_Especiais_FrPagto",
                     "frm_Orcamentos_FrPagto", "frm_Outras_Notas_FrPagto", "frm_Financeiro_Manutencao_FrPagto", "frm_Filial_Configuracoes_Importar_Folha_Pagamento_FrPagto",
                     "frm_Compras_Ordem_Compra_FrPagto", "frm_Compras_Sugestao_FrPagto", "frm_Compras_Cotacao_FrPagto",
                     "frm_Clientes_FrPagto", "frm_CTe_FrPagto", "frm_Pedidos_Rapido_FrPagto", "frm_Pedidos_Impressao_Coletiva_FrPagto", "frm_Rel_Compras_FrPagto", "frm_Pedidos_FrPagto", "frm_Pedidos_Balcao_FrPagto", "frm_Financeiro_Projecoes_FrPagto", "frm_Ordem_Servico_FrPagto", "frm_Fornecedor_FrPagto", "frm_Pre_Venda_FrPagto",
                     "frm_Importar_Lancamentos_FrPagto", "frm_Financeiro_Baixa_Titulos_FrPagto", "frm_Importar_NFe_NotaFiscal_Entrada_FrPagto", "frm_Importar_NFe_Outras_Notas_FrPagto",
                     "frm_Pedidos_Configuracoes_FrPagto", "frm_Financeiro_Boletos_Impressao_Coletiva_FrPagto", "frm_Rel_Faturamento_FrPagto", "frm_Rel_Financeiro_FrPagto", "frm_Rel_Contabil_FrPagto",
                     "frm_Rel_Fiscal_FrPagto", "frm_Rel_CTE_FrPagto", "frm_Tipo_Documentos_FrPagto", "frm_Tabela_Precos_Itens_FrPagto", "frm_Entidades_Forma_Pagamento_Autorizada_FrPagto",
                     "frm_Financeiro_Configuracoes_FrPagto", "frm_Financeiro_Agrupamento_Fatura_FrPagto", "frm_Pedidos_Faturamento_Agrupado_FrPagto", "frm_Notas_Faturamento_Dinamico_FrPagto", "frm_Materiais_Promocao_FrPagto",
                     "frm_Requisicao_Simplificada_FrPagto", "frm_Orcamentos_Configuracoes_FrPagto", "frm_Financeiro_Baixa_Titulos_Baixa_FrPagto", "frm_Financeiro_Configuracoes_FormaPagamentoCooperado",
                     "frm_Financeiro_Baixa_Titulos_Baixa_Multipla_FrPagto", "frm_Financeiro_Baixa_Titulos_Baixa_FrPagto_Contas_AReceber", "frm_Financeiro_Baixa_Titulos_Baixa_FrPagto_Contas_APagar",
                     "frm_Contratos_Manutencao_FrPagto", "frm_Clientes_Configuracao_Financeira_FrPagto", "frm_Entidades_Cota_Capital_FrPagto", "frm_Importar_NFSe_NotaFiscal_Entrada_FormaPagamento", "frm_Importar_NFSe_FormaPagamento", "frmAcertoFinanceiroPesquisaTitulosChequesFormaPagamento", "frmAcertoFinanceiroContaCaixaFormaPagamento", "frmAcertoFinanceiroTitulosTerceirosFormaPagamento",
                     "frm_Pedidos_Faturamento_Agrupado_FormaPagamentoGerarNF", "frm_Importar_NFCom_FrPagto", "frm_Importar_NFCom_NotaFiscal_Entrada_FrPagto", "frm_Importar_NFCe_FrPagto", "frm_Importar_NFCe_Carteira"
                    ' Worked example: frm_Pedidos_Balcao_FrPagto fails every label above, matches
                    ' this Case, and calls Informacao_Tabelas with TBL_FINANCEIRO_FORMAS_PAGAMENTO
                    ' and SEL_FINANCEIRO_FORMAS_PAGAMENTO. A separate Case near the end, for
                    ' frm_Materiais_Promocao_Exclusao_Multipla_FrPagto, passes this same pair.
                    Informacao_Tabelas(Me, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "SEL_FINANCEIRO_FORMAS_PAGAMENTO")
                ' Three caller keys from the laudo and materiais screens share the
                ' TBL_LAUDO_ANALISE_CARACTERISTICAS pair.
                Case "frm_Laudo_Analise_Caracteristicas_Caracteristicas", "frm_Laudo_Analise_Caracteristicas_Quimicas_Caracteristicas", "frm_Materiais_Caracteristicas_Caracteristicas"
                    Informacao_Tabelas(Me, "TBL_LAUDO_ANALISE_CARACTERISTICAS", "SEL_LAUDO_ANALISE_CARACTERISTICAS")
                ' The list includes DeclaracaoImportacaoDadosNFView_Frete, which has no frm_
                ' prefix, and frm_Clientes_Configuracao_Financeira_, which ends in an underscore.
                ' Both are matched character for character, so the calling code must set exactly
                ' these strings.
                Case "frm_Frete_Frete", "frm_Entidades_Manutencao_Frete", "frm_Importar_Conferencia_Estoque_Frete", "frm_Entidades_Dados_Padroes_Frete", "frm_Requisicao_Configuracoes_Frete", "frm_Orcamentos_Balcao_Frete", "frm_Fornecedor_Frete", "frm_Contratos_Gestao_Gerar_Nota_Fiscal_Frete", "frm_Rel_Faturamento_Frete", "frm_Orcamentos_Frete", "frm_NotaFiscal_Entrada_Frete",
                         "frm_Notas_Faturamento_Frete", "frm_Notas_Faturamento_Simplificado_Frete", "frm_Notas_Faturamento_Configuracoes_Frete", "frm_Outras_Notas_Frete", "frm_Ordem_Servico_Frete", "frm_Importar_Lancamentos_Frete", "frm_Clientes_Frete", "frm_Pedidos_Frete", "frm_Pedidos_Balcao_Frete",
                         "frm_Compras_Ordem_Compra_Frete", "frm_Compras_Cotacao_Frete", "frm_Pedidos_Configuracoes_Frete", "frm_Pedidos_Rapido_Frete", "frm_Pedidos_Faturamento_Agrupado_Frete", "frm_Orcamentos_Configuracoes_Frete", "frm_Clientes_Configuracao_Financeira_", "DeclaracaoImportacaoDadosNFView_Frete"
                    ' Every _Frete key listed above, across notes, orders, purchases and reports,
                    ' receives the same TBL_FRETES and SEL_FRETES pair.
                    Informacao_Tabelas(Me, "TBL_FRETES", "SEL_FRETES")
                ' Keys ending in _Tipos, _Tipo_Entidade and _Tipo_Item all map here.
                ' frm_Rel_Faturamento_Tipo_Item shares this table with the entity-type keys.
                Case "frm_Entidades_Tipos_Tipos", "frm_Entidades_Manutencao_Tipos", "frm_Contatos_Tipos", "frm_Rel_Compras_Tipo_Entidade", "frm_Rel_Faturamento_Tipo_Item", "frm_Rel_Faturamento_Tipo_Entidade", "frm_Rel_Financeiro_Tipos", "frm_Clientes_Tipos", "frm_Rel_Cadastros_Tipos", "frm_Fornecedor_Tipos"
                    Informacao_Tabelas(Me, "TBL_ENTIDADES_TIPO", "SEL_ENTIDADES_TIPO")
                ' frmAcertoFinanceiroPesquisaTitulosChequesGrupo uses the singular Grupo and no
                ' underscores, yet it still lands in this group because it is listed explicitly.
                Case "frm_Entidades_Grupos_Grupos", "frm_Financeiro_Renegociacao_Grupos", "frm_Entidades_Manutencao_Grupos", "frm_Contratos_Gestao_Gerar_Nota_Fiscal_Grupos", "frm_Clientes_Grupos", "frm_Fornecedor_Grupos", "frm_Financeiro_Baixa_Titulos_Grupos", "frm_Financeiro_Conciliacao_Grupos", "frm_Financeiro_Conciliacao_Extrato_Manual_Grupos", "frm_Financeiro_Manutencao_Grupos", "frm_Rel_Financeiro_Grupos", "frm_Rel_Cadastros_Grupos", "frm_Rel_Faturamento_Grupos", "frm_Rel_Compras_Grupos", "frm_Pedidos_Faturamento_Agrupado_Grupos", "frmAcertoFinanceiroPesquisaTitulosChequesGrupo"
                    Informacao_Tabelas(Me, "TBL_ENTIDADES_GRUPO", "SEL_ENTIDADES_GRUPO")
                ' The two Notas_Faturamento_Configuracoes keys for Nacional and Estrangeiro both
                ' resolve to TBL_ENTIDADES_CLASSIFICACAO, the same as the entity screens.
                Case "frm_Entidades_Classificacao_Classificacao", "frm_Entidades_Manutencao_Classificacao", "frm_Contatos_Classificacao", "frm_Clientes_Simplificado_Classificacao", "frm_Rel_Cadastros_Classificacao", "frm_Rel_Faturamento_Classificacao", "frm_Fornecedor_Classificacao", "frm_Grade_Tributaria_Itens_Classificacao", "frm_Tabela_Precos_Manutencao_Classificacao", "frm_Materiais_Promocao_Agrupamento_Classificacao", "frm_Clientes_Classificacao", "frm_Notas_Faturamento_Configuracoes_Classificacao_Nacional", "frm_Notas_Faturamento_Configuracoes_Classificacao_Estrangeiro"
                    Informacao_Tabelas(Me, "TBL_ENTIDADES_CLASSIFICACAO", "SEL_ENTIDADES_CLASSIFICACAO")
                ' Each of the three Darf keys that follow has a Case of its own, because each
                ' points to a different table.
                Case "frm_Notas_Faturamento_Configuracoes_Conta_Corrente_Darf"
                    Informacao_Tabelas(Me, "TBL_FINANCEIRO_CONTA_CORRENTE", "SEL_FINANCEIRO_CONTA_CORRENTE")
                ' This Darf key maps to the plan-of-accounts pair, TBL_CONTABIL_PLANO_CONTAS.
                Case "frm_Notas_Faturamento_Configuracoes_Conta_Contabil_Darf"
                    Informacao_Tabelas(Me, "TBL_CONTABIL_PLANO_CONTAS", "SEL_CONTABIL_PLANO_CONTAS")
                Case "frm_Notas_Faturamento_Configuracoes_Historico_Contabil_Darf"
                    ' The second argument here is SEL_CONTABIL_HISTORICOS, while the larger
                    ' Historicos group further down passes SEL_CONTABIL_HISTORICO with the same
                    ' TBL_ name. The two kinds of caller therefore receive different second
                    ' arguments.
                    Informacao_Tabelas(Me, "TBL_CONTABIL_HISTORICO", "SEL_CONTABIL_HISTORICOS")
                ' Besides the _Marca keys, frm_Consulta_Estoque_Almoxarifado sits at the end of
                ' this list and so gets the TBL_MATERIAIS_MARCA pair.
                Case "frm_Materiais_Marca_Marca", "frm_Materiais_Atualiza_Estoque_Minimo_Filial_Marca", "frm_Consulta_Indices_Venda_Forma_Pagto_Marca", "frm_Ordem_Servico_Servicos_Dados_Adicionais_Marca", "frm_Materiais_Conferencia_Estoque_Marca", "frm_Ordem_Servico_Equipamentos_Marca", "frm_Rel_Compras_Marca", "frm_Tabela_Precos_Manutencao_Marca",
                    "frm_Materiais_Promocao_Agrupamento_Marca", "frm_Materiais_Marca", "frm_Ordem_Servico_Marca", "frm_Ordem_Servico_Simplificado_Marca", "frm_Materiais_Etiquetas_Marca", "frm_Rel_Materiais_Marca", "frm_Materiais_Manutencao_Marca", "frm_Rel_Faturamento_Marca", "frm_Rel_Faturamento_Marca_Equipamento", "frm_Rel_Fiscal_Marca", "frm_Ordem_Servico_Produtos_Marca", "frm_Exportar_Outros_Marca", "frm_Consulta_Estoque_Marca", "frm_Compras_Sugestao_Marca",
                    "frm_Materiais_Promocao_Exclusao_Multipla_Marca", "frm_Materiais_Manutencao_Estoque_Auditado_Marca", "frm_Consulta_Estoque_Almoxarifado"
                    ' Twenty-five caller keys resolve here, the highest count among the materiais
                    ' tables in this Select.
                    Informacao_Tabelas(Me, "TBL_MATERIAIS_MARCA", "SEL_MATERIAIS_MARCA")
                ' Each of the small Cases that follow lists a doubled-suffix key together with a
                ' plain form key. For example, frm_Formularios_Modulos_Modulos and
                ' frm_Formularios_Modulos reach the same pair.
                Case "frm_Formularios_Modulos_Modulos", "frm_Formularios_Modulos"
                    Informacao_Tabelas(Me, "TBL_FORMULARIOS_MODULOS", "SEL_FORMULARIOS_MODULOS")
                ' Both garantia keys map to the TBL_MATERIAIS_TIPO_GARANTIA pair.
                Case "frm_Materiais_Tipo_Garantia_Tipo_Garantia", "frm_Materiais_Tipo_Garantia"
                    Informacao_Tabelas(Me, "TBL_MATERIAIS_TIPO_GARANTIA", "SEL_MATERIAIS_TIPO_GARANTIA")
                ' frm_Rel_Faturamento_Classificacao_Material comes here, while
                ' frm_Rel_Faturamento_Classificacao, without the suffix, went to the entity
                ' classification Case above. A single extra suffix switches the table.
                Case "frm_Materiais_Classificacao_Classificacao", "frm_Materiais_Classificacao", "frm_Materiais_Etiquetas_Classificacao", "frm_Materiais_Manutencao_Classificacao", "frm_Rel_Materiais_Classificacao", "frm_Rel_Faturamento_Classificacao_Material", "frm_Materiais_Promocao_Exclusao_Multipla_Classificacao"
                    Informacao_Tabelas(Me, "TBL_MATERIAIS_CLASSIFICACAO", "SEL_MATERIAIS_CLASSIFICACAO")
                ' Only this one key reaches the item-level classification table.
                Case "frm_Materiais_Classificacao_Item"
                    Informacao_Tabelas(Me, "TBL_MATERIAIS_CLASSIFICACAO_ITEM", "SEL_MATERIAIS_CLASSIFICACAO_ITEM")
                ' Both formas keys share the TBL_MATERIAIS_FORMAS pair.
                Case "frm_Materiais_Formas_Formas", "frm_Materiais_Formas"
                    Informacao_Tabelas(Me, "TBL_MATERIAIS_FORMAS", "SEL_MATERIAIS_FORMAS")
                ' txt_Dispostivo_Dispositivo_Peso starts with txt_ rather than frm_ and must be
                ' set with this exact spelling to match.
                Case "frm_Materiais_Formas_Dispositivo_Peso_Dispositivo_Peso", "txt_Dispostivo_Dispositivo_Peso", "frm_Materiais_Formas_Dispositivo_Peso"
                    Informacao_Tabelas(Me, "TBL_MATERIAIS_FORMAS_DISPOSITIVOS_PESO", "SEL_MATERIAIS_FORMAS_DISPOSITIVOS_PESO")
                ' The salarios screen's Funcao key shares the TBL_ENTIDADES_FUNCOES pair with the
                ' function screen itself.
                Case "frm_Funcao_Funcao", "frm_Entidades_Funcionario_Salarios_Funcao"
                    Informacao_Tabelas(Me, "TBL_ENTIDADES_FUNCOES", "SEL_ENTIDADES_FUNCOES")
                ' frm_Servicos_Genero is grouped with the materiais keys, so the servicos screen
                ' reads the same TBL_MATERIAIS_GENERO pair.
                Case "frm_Materiais_Genero_Genero", "frm_Materiais_Genero", "frm_Servicos_Genero"
                    Informacao_Tabelas(Me, "TBL_MATERIAIS_GENERO", "SEL_MATERIAIS_GENERO")
                ' These keys carry no field suffix. For example, frm_Materiais_Etiquetas reaches
                ' this pair, while frm_Materiais_Etiquetas_Marca was caught by the marca Case
                ' above.
                Case "frm_Materiais_Promocao_Nome", "frm_Materiais_Etiquetas", "frm_Materiais_Promocao_Agrupamento", "frm_Materiais_Promocao"
                    Informacao_Tabelas(Me, "TBL_MATERIAIS_PROMOCAO_NOME", "SEL_MATERIAIS_PROMOCAO_NOME")
                ' The modelo keys from the ordem de servico screens share the TBL_MATERIAIS_MODELO
                ' pair with the materiais modelo screen.
                Case "frm_Materiais_Modelo_Modelo", "frm_Ordem_Servico_Servicos_Dados_Adicionais_Modelo", "frm_Ordem_Servico_Equipamentos_Modelo", "frm_Ordem_Servico_Modelo", "frm_Ordem_Servico_Simplificado_Modelo", "frm_Ordem_Servico_Produtos_Modelo"
                    Informacao_Tabelas(Me, "TBL_MATERIAIS_MODELO", "SEL_MATERIAIS_MODELO")
                ' Both medidas keys map to the TBL_MATERIAIS_MEDIDAS pair.
                Case "frm_Materiais_Medidas_Medidas", "frm_Materiais_Medidas"
                    Informacao_Tabelas(Me, "TBL_MATERIAIS_MEDIDAS", "SEL_MATERIAIS_MEDIDAS")
                ' Only the CME key is routed to the ISS table.
                Case "frm_CME_SitTributaria_ISS"
                    Informacao_Tabelas(Me, "TBL_MATERIAIS_SITTRIBUTARIA_ISS", "SEL_MATERIAIS_SITTRIBUTARIA_ISS")
                ' The materiais IPI key and the CME entry and exit IPI keys all resolve to the
                ' single TBL_MATERIAIS_SITTRIBUTARIA_IPI pair.
                Case "frm_Materiais_SitTributaria_IPI_IPI", "frm_CME_SitTributaria_IPI_Entrada_IPI", "frm_CME_SitTributaria_IPI_Saida_IPI"
                    Informacao_Tabelas(Me, "TBL_MATERIAIS_SITTRIBUTARIA_IPI", "SEL_MATERIAIS_SITTRIBUTARIA_IPI")
                ' The entry and exit variants, for both materiais and servicos, plus the separate
                ' Saida_PIS and Saida_COFINS keys, share one table. Direction and tax do not
                ' change the table chosen here.
                Case "frm_Materiais_SitTributaria_PIS_COFINS_PIS_COFINS", "frm_Materiais_Dacon_SitTributaria_PIS_COFINS_Entrada", "frm_Servicos_Dacon_SitTributaria_PIS_COFINS_Entrada", "frm_Materiais_Dacon_SitTributaria_PIS_COFINS_Saida", "frm_Servicos_Dacon_SitTributaria_PIS_COFINS_Saida",
                    "frm_CME_SitTributaria_PIS_COFINS_Entrada_PIS_COFINS", "frm_CME_SitTributaria_PIS_COFINS_Saida_PIS_COFINS", "frm_Materiais_SitTributaria_PIS_COFINS_Saida_PIS", "frm_Materiais_SitTributaria_PIS_COFINS_Saida_COFINS"
                    Informacao_Tabelas(Me, "TBL_MATERIAIS_SITTRIBUTARIA_PIS_COFINS", "SEL_MATERIAIS_SITTRIBUTARIA_PIS_COFINS")
                ' The materiais, servicos, price-table and report keys for tipos all reach
                ' TBL_MATERIAIS_TIPOS.
                Case "frm_Materiais_Tipos_Tipos", "frm_Rel_Materiais_Tipos", "frm_Tabela_Precos_Manutencao_Tipos", "frm_Materiais_Tipos", "frm_Servicos_Tipos", "frm_Rel_Faturamento_Materiais_Tipos"
                    Informacao_Tabelas(Me, "TBL_MATERIAIS_TIPOS", "SEL_MATERIAIS_TIPOS")
                ' Every _Mensagem and _Mensagem_SPED key, along with
                ' frm_Pedidos_Mensagens_Pedidos, resolves to the same messages pair.
                Case "frm_Pedidos_Mensagens_Pedidos", "frm_Mensagem_Mensagem", "frm_Importar_NFe_Mensagem", "frm_Importar_NFCe_Mensagem", "frm_Importar_CTe_Mensagem", "frm_Importar_NFe_NotaFiscal_Entrada_Mensagem",
                    "frm_Importar_NFe_Outras_Notas_Mensagem", "frm_Grade_Tributaria_Itens_Mensagem", "frm_NotaFiscal_Entrada_Mensagem", "frm_PesqCME_Mensagens_Mensagem",
                    "frm_Notas_Faturamento_Mensagem", "frm_Outras_Notas_Mensagem",
                    "frm_NotaFiscal_Entrada_Documento_Arrecadacao_Mensagem", "frm_Notas_Faturamento_Mensagem_SPED", "frm_Notas_Faturamento_Simplificado_Mensagem_SPED", "frm_Notas_Faturamento_NFSe_Mensagem_SPED", "frm_Outras_Notas_Mensagem_SPED", "frm_Tipo_Documentos_Mensagem_SPED", "frm_Notas_Faturamento_Documento_Arrecadacao_Mensagem", "frm_Importar_NFCom_Mensagem", "frm_Importar_NFCom_NotaFiscal_Entrada_Mensagem"
                    Informacao_Tabelas(Me, "TBL_MENSAGENS", "SEL_MENSAGENS")
                ' The Origem keys for each kind of entity screen (clients, suppliers, carriers,
                ' sellers) reach TBL_ENTIDADES_ORIGENS.
                Case "frm_Origem_Origem", "frm_Entidades_Manutencao_Origem", "frm_Contratos_Gestao_Gerar_Nota_Fiscal_Origem", "frm_Clientes_Origem", "frm_Fornecedor_Origem", "frm_Transportador_Origem", "frm_Vendedor_Origem"
                    Informacao_Tabelas(Me, "TBL_ENTIDADES_ORIGENS", "SEL_ENTIDADES_ORIGENS")
                ' The three event Cases that follow each group a setup screen, the client events
                ' screen and the cadastros report under one table.
                Case "frm_Origem_Evento_Origem", "frm_Clientes_Eventos_Origem_Evento", "frm_Rel_Cadastros_Entidades_Clientes_Origem_Evento"
                    Informacao_Tabelas(Me, "TBL_ORIGEM_EVENTOS", "SEL_ORIGEM_EVENTOS")
                ' The status-of-event keys map to the TBL_STATUS_EVENTOS pair.
                Case "frm_Status_Evento_Status", "frm_Clientes_Eventos_Status_Evento", "frm_Rel_Cadastros_Entidades_Clientes_Status_Evento"
                    Informacao_Tabelas(Me, "TBL_STATUS_EVENTOS", "SEL_STATUS_EVENTOS")
                ' This Case adds frm_Usuarios_Tipo_Eventos to the event-type keys.
                Case "frm_Tipo_Evento_Tipo", "frm_Usuarios_Tipo_Eventos", "frm_Clientes_Eventos_Tipo_Evento", "frm_Rel_Cadastros_Entidades_Clientes_Tipo_Evento"
                    Informacao_Tabelas(Me, "TBL_TIPO_EVENTOS", "SEL_TIPO_EVENTOS")
                ' Both printer-model keys share the TBL_PDV_IMPRESSORAS_MODELOS pair.
                Case "frm_PDV_Impressoras_Modelo_Impressoras_Modelo", "frm_PDV_Impressoras_Impressoras_Modelo"
                    Informacao_Tabelas(Me, "TBL_PDV_IMPRESSORAS_MODELOS", "SEL_PDV_IMPRESSORAS_MODELOS")
                ' frm_ControleEntrega is listed without a suffix and gets the TBL_ROTAS pair
                ' together with the suffixed rota keys.
                Case "frm_Rotas_Rotas", "frm_Rel_Faturamento_Rotas", "frm_Pedidos_Faturamento_Agrupado_Rotas", "frm_Montagem_Cargas_Rotas", "frm_Montagem_Cargas_Detalhamento_Rotas", "frm_ControleEntrega"
                    Informacao_Tabelas(Me, "TBL_ROTAS", "SEL_ROTAS")
                ' frm_Veiculos_Modelo_Marca comes here, while frm_Veiculos_Modelo_Modelo goes to
                ' the next Case. The same screen therefore reaches two different tables depending
                ' on the suffix.
                Case "frm_Veiculos_Marca_Marca", "frm_Veiculos_Modelo_Marca"
                    Informacao_Tabelas(Me, "TBL_ENTIDADES_VEICULOS_MARCAS", "SEL_ENTIDADES_VEICULOS_MARCAS")
                ' The vehicle-model keys from the carrier and vehicle screens map to
                ' TBL_ENTIDADES_VEICULOS_MODELOS.
                Case "frm_Veiculos_Modelo_Modelo", "frm_Transportador_Veiculos_Modelo"
                    Informacao_Tabelas(Me, "TBL_ENTIDADES_VEICULOS_MODELOS", "SEL_ENTIDADES_VEICULOS_MODELOS")
                ' This single caller key is the only one routed to TBL_INSUCESSO_ENTREGA.
                Case "frmInsucessoEntregaNFe"
                    ' An empty second argument is passed in place of a SEL_ name; the same shape
                    ' appears for the acesso and finalidade Cases below.
                    Informacao_Tabelas(Me, "TBL_INSUCESSO_ENTREGA", "")
                ' The _Regiao keys from notes, loads, entity screens and reports all resolve to
                ' the TBL_REGIAO pair.
                Case "frm_Regiao_Regiao", "frm_Outras_Notas_Dinamico_Regiao", "frm_Impressao_Coletiva_Notas_Fiscais_Regiao", "frm_Montagem_Cargas_Detalhamento_Regiao", "frm_Entidades_Manutencao_Regiao", "frm_Notas_Faturamento_Dinamico_Regiao", "frm_Clientes_Regiao", "frm_Fornecedor_Regiao", "frm_Transportador_Regiao", "frm_Vendedor_Regiao",
                        "frm_Rel_Faturamento_Regiao", "frm_Rel_Financeiro_Regiao", "frm_Rel_Cadastros_Entidades_Regiao"
                    Informacao_Tabelas(Me, "TBL_REGIAO", "SEL_REGIAO")
                ' The ficha tecnica screen's setor key shares the TBL_SETOR pair with the setor
                ' screen.
                Case "frm_Setor_Setor", "frm_Materiais_Ficha_Tecnica_Setor"
                    Informacao_Tabelas(Me, "TBL_SETOR", "SEL_SETOR")
                ' Worked example: frm_Pedidos_Moeda fails every Case above and matches here, so
                ' Informacao_Tabelas receives TBL_FINANCEIRO_MOEDAS and SEL_FINANCEIRO_MOEDAS.
                ' DeclaracaoImportacaoView_Moeda and the two frmAcerto keys also land here despite
                ' their different naming.
                Case "frm_Financeiro_Moedas_Moeda", "frm_Financeiro_Renegociacao_Moeda", "frm_Orcamentos_Moeda", "frm_Entidades_Manutencao_Moeda", "frm_Tabela_Precos_Itens_Moeda", "frm_Financeiro_Baixa_Titulos_Baixa_Multipla_Moeda", "frm_Entidades_Dados_Padroes_Moeda", "frm_Forma_Pagamento_Moeda", "frm_Financeiro_Lancamentos_Diarios_Moeda",
                        "frm_Financeiro_Configuracoes_Moeda", "frm_Rel_Financeiro_Moeda", "frm_Financeiro_Baixa_Titulos_Baixa_Moeda", "frm_Financeiro_Baixa_Titulos_Contas_AReceber_Moeda",
                        "frm_Financeiro_Baixa_Titulos_Contas_APagar_Moeda", "frm_Pedidos_Moeda", "frm_Pedidos_Balcao_Moeda", "frm_Compras_Cotacao_Moeda", "frm_Compras_Ordem_Compra_Moeda", "frm_Financeiro_Baixa_Titulos_Moeda", "frm_Financeiro_Boletos_Arquivo_Retorno_Moeda", "frm_Clientes_Moeda",
                        "frm_Financeiro_Conta_Corrente_Transferencias_Moeda", "frm_Pedidos_Configuracoes_Moeda", "frm_Financeiro_Titulos_APagar_Moeda", "frm_Financeiro_Titulos_AReceber_Moeda", "frm_NotaFiscal_Entrada_Moeda",
                        "frm_Pedidos_Rapido_Moeda", "frm_Pre_Calculo_Importacao_Moeda", "frm_Importar_Lancamentos_Moeda", "frm_Notas_Faturamento_Moeda", "frm_Notas_Faturamento_Simplificado_Moeda", "frm_Financeiro_Manutencao_Moeda", "frm_Outras_Notas_Informacao_Importacao_Moeda", "frm_NotaFiscal_Entrada_Informacao_Importacao_Moeda",
                        "frm_Notas_Faturamento_Exportacao_Moeda", "frm_Modelo_Baixa_Titulos_Itens_Moeda", "frm_Importacao_Financeira_Moeda", "frm_Clientes_Configuracao_Financeira_Moeda", "frm_Ordem_Servico_Moeda", "frm_Ordem_Servico_Simplificado_Moeda", "DeclaracaoImportacaoView_Moeda", "frmAcertoFinanceiroContaCaixaMoeda", "frmAcertoFinanceiroTitulosTerceirosMoeda"
                    Informacao_Tabelas(Me, "TBL_FINANCEIRO_MOEDAS", "SEL_FINANCEIRO_MOEDAS")
                ' This is the second-largest group, with indentation that varies across its
                ' continuation lines; only the commas and quotes matter to the compiler.
                ' frm_Importar_NFCe_Carteira is not listed here: it sits in the FrPagto group,
                ' which is reached first.
                Case "frm_Carteira_Carteira", "frm_Financeiro_Renegociacao_Carteira", "frm_Pre_Venda_Simplificado_Carteira", "frm_Outras_Notas_Dinamico_Carteira", "frm_Impressao_Coletiva_Notas_Fiscais_Carteira", "frm_Entidades_Manutencao_Carteira", "frm_Financeiro_Impressao_Coletiva_Duplicata_Carteira_Parcela", "frm_Empresa_Configuracao_Imposto_Retido_CP_Carteira",
                        "frm_Financeiro_GNRE_CP_Carteira", "frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento_Carteira_CP", "frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento_Carteira_CR", "frm_Requisicao_Carteira",
                        "frm_Importa_Dados_Ultimos_Lancamentos_Carteira_Gerar", "frm_Importa_Dados_Ultimos_Lancamentos_Carteira", "frm_Importar_NFe_Carteira", "frm_Importar_CTe_Carteira", "frm_Notas_Faturamento_NFSe_Carteira", "frm_Ordem_Servico_Manutencao_Carteira", "frm_Ordem_Servico_Simplificado_Carteira",
                "frm_Ordem_Servico_Configuracoes_Carteira", "frm_Importar_Conferencia_Estoque_Carteira", "frm_Contratos_Gestao_Carteira", "frm_Entidades_Dados_Padroes_Carteira", "frm_Consulta_Documentos_Fiscais_Carteira", "frm_Tabela_Precos_Itens_Carteira", "frm_Requisicao_Configuracoes_Carteira", "frm_Financeiro_Projecoes_Carteira", "frm_Orcamentos_Balcao_Carteira", "frm_Contratos_Gestao_Gerar_Nota_Fiscal_Carteira_Entidade", "frm_Montagem_Cargas_Detalhamento_Carteira",
                            "frm_Contratos_Gestao_Gerar_Nota_Fiscal_Carteira", "frm_Materiais_Carteiras_Autorizada_Carteira", "frm_Ordem_Servico_Agrupamento_Carteira", "frm_Ordem_Servico_Agrupamento_Carteira_OS", "frm_Financeiro_Agrupamento_Fatura_Carteira_Boleto", "frm_Financeiro_GNRE_Carteira",
                            "frm_Financeiro_Impressao_Coletiva_Duplicata_Carteira", "frm_NotaFiscal_Entrada_Carteira", "frm_Financeiro_Cheques_Recebidos_Carteira", "frm_Notas_Faturamento_Carteira", "frm_Notas_Faturamento_Simplificado_Carteira", "frm_Financeiro_Titulos_APagar_Carteira",
                            "frm_Financeiro_Titulos_AReceber_Carteira", "frm_Financeiro_Titulos_AReceber_Parcelas_Carteira", "frm_Financeiro_Titulos_APagar_Parcelas_Carteira", "frm_Filial_Configuracoes_Importar_Folha_Pagamento_Carteira", "frm_Orcamentos_Carteira",
                        "frm_Outras_Notas_Carteira", "frm_Compras_Ordem_Compra_Carteira", "frm_Compras_Sugestao_Carteira", "frm_Compras_Cotacao_Carteira", "frm_Clientes_Carteira", "frm_Financeiro_Manutencao_Carteira", "frm_Rel_Compras_Carteira", "frm_Financeiro_Boletos_Arquivo_Remessa_Carteira",
                        "frm_Pedidos_Carteira", "frm_Pedidos_Balcao_Carteira", "frm_Ordem_Servico_Carteira", "frm_Fornecedor_Carteira", "frm_Pre_Venda_Carteira", "frm_Importar_Lancamentos_Carteira", "frm_Financeiro_Baixa_Titulos_Carteira", "frm_Importar_NFe_NotaFiscal_Entrada_Carteira",
                        "frm_Importar_NFe_Outras_Notas_Carteira", "frm_Pedidos_Impressao_Coletiva_Carteira", "frm_Financeiro_Boletos_Impressao_Coletiva_Carteira", "frm_Forma_Pagamento_Carteira", "frm_Pedidos_Rapido_Carteira",
                        "frm_Pedidos_Configuracoes_Carteira", "frm_Rel_Faturamento_Carteira", "frm_Rel_Financeiro_Carteira", "frm_Rel_Financeiro_Carteira_Parcela", "frm_Rel_Contabil_Carteira",
                            "frm_Rel_Fiscal_Carteira", "frm_CTe_Carteira", "frm_Rel_CTE_Carteira", "frm_Notas_Faturamento_Parcelas_Carteira", "frm_Pedidos_Parcelas_Carteira",
                            "frm_Tipo_Documentos_Carteira", "frm_Entidades_Carteiras_Autorizada_Carteira", "frm_Financeiro_Configuracoes_Carteira", "frm_Financeiro_Configuracoes_Carteira_Cheque",
                            "frm_Financeiro_Configuracoes_CarteiraCooperado", "frm_Financeiro_Agrupamento_Fatura_Carteira", "frm_Pedidos_Faturamento_Agrupado_Carteira", "frm_Notas_Faturamento_Dinamico_Carteira", "frm_Requisicao_Simplificada_Carteira",
                        "frm_Orcamentos_Configuracoes_Carteira", "frm_Rel_Cadastros_Carteira", "frm_Contratos_Manutencao_Carteira", "frm_Clientes_Configuracao_Financeira_Carteira", "frm_Entidades_Cota_Capital_Carteira", "frm_Importar_NFSe_NotaFiscal_Entrada_Carteira",
                        "frm_Importar_NFSe_Carteira", "frmAcertoFinanceiroPesquisaTitulosChequesCarteira", "frmAcertoFinanceiroChequesRecebidosCarteira", "frmAcertoFinanceiroTitulosTerceirosCarteira", "frm_Pedidos_Faturamento_Agrupado_CarteiraGerarNF",
                            "frmAcertoFinanceiroOperacoesCarteira", "frm_NotaFiscal_Entrada_Parcelas_Carteira", "frm_Importar_NFCom_Carteira", "frm_Importar_NFCom_NotaFiscal_Entrada_Carteira", "frm_Financeiro_Baixa_Titulos_CarteiraParcela"
                    ' Every key in the list above, including the _Parcela and _Cheque variants,
                    ' receives TBL_FINANCEIRO_CARTEIRA and SEL_FINANCEIRO_CARTEIRA.
                    Informacao_Tabelas(Me, "TBL_FINANCEIRO_CARTEIRA", "SEL_FINANCEIRO_CARTEIRA")
                ' frm_Filial_Configuracoes_Importar_Folha_Pagamento_Cateira is spelled as it
                ' stands here. The Carteira-spelled key for the same screen went to the carteira
                ' Case above, so the two spellings reach different tables.
                Case "frm_Filial_Configuracoes_Importar_Folha_Pagamento", "frm_Importar_Folha_Pagamento", "frm_Filial_Configuracoes_Importar_Folha_Pagamento_Cateira"
                    Informacao_Tabelas(Me, "TBL_CONFIGURACOES_IMPORTAR_FOLHA_PAGAMENTO", "SEL_CONFIGURACOES_IMPORTAR_FOLHA_PAGAMENTO")
                ' The comprador and conferente keys of the qualificar-fornecedor screen, and
                ' frm_Usuarios_Supervisor, resolve to the users pair.
                Case "frm_Usuarios_Usuarios", "frm_Mensagem_Mobile_Usuarios", "frm_Agenda_Compromissos_Filtro_Usuarios", "frm_Rel_Cadastros_Usuarios", "frm_Rel_Compras_Usuarios", "frm_Agenda_Compromissos_Itens_Usuarios", "frm_Computadores_Usuarios", "frm_NotaFiscal_Entrada_Itens_Qualificar_Fornecedor_Comprador", "frm_NotaFiscal_Entrada_Itens_Qualificar_Fornecedor_Conferente",
                         "frm_Usuarios_Supervisor", "frm_Clientes_Eventos_Usuarios"
                    Informacao_Tabelas(Me, "TBL_USUARIOS", "SEL_USUARIOS")
                ' The embalagem keys from orders, quotes, reports and materiais share the
                ' TBL_TIPO_EMBALAGEM pair.
                Case "frm_Tipo_Embalagem_Tipo_Embalagem", "frm_Orcamentos_Balcao_Tipo_Embalagem", "frm_Rel_Fiscal_Tipo_Embalagem", "frm_Rel_Faturamento_Tipo_Embalagem", "frm_Pedidos_Itens_Tipo_Embalagem", "frm_Pedidos_Rapido_Tipo_Embalagem", "frm_Pedidos_Balcao_Tipo_Embalagem",
                    "frm_Materiais_Tipo_Embalagem"
                    Informacao_Tabelas(Me, "TBL_TIPO_EMBALAGEM", "SEL_TIPO_EMBALAGEM")
                ' frm_Ordem_Servico_Agrupamento_Staus_Filtro is matched with this exact spelling,
                ' so the calling code must set the same text.
                Case "frm_Status_Status", "frm_Rel_NFe_Status", "frm_Busca_Orcamentos_Pendentes_Status", "frm_Rel_Compras_Status", "frm_Montagem_Cargas_Status", "frm_Rel_Faturamento_Status", "frm_Ordem_Servico_Configuracoes_Status",
                        "frm_Orcamentos_Configuracoes_Status", "frm_Compras_Cotacao_Status", "frm_Compras_Solicitacao_Status", "frm_Notas_Faturamento_Status", "frm_Rel_Materiais_Status", "frm_Ordem_Servico_Agrupamento_Staus_Filtro", "frm_Busca_Ordem_Servico_Pendentes_Status", "DeclaracaoImportacaoView_Status"
                    Informacao_Tabelas(Me, "TBL_STATUS", "SEL_STATUS")
                ' The portador keys from the GNRE, title, maintenance and import screens all
                ' resolve to the TBL_FINANCEIRO_PORTADOR pair.
                Case "frm_Financeiro_Portador_Portador", "frm_Financeiro_GNRE_CP_Portador", "frm_NotaFiscal_Entrada_Portador", "frm_Rel_Financeiro_Portador", "frm_Financeiro_GNRE_Portador", "frm_Financeiro_Titulos_APagar_Portador", "frm_Financeiro_Titulos_AReceber_Portador", "frm_Financeiro_Manutencao_Portador", "frm_Importar_NFe_Portador"
                    Informacao_Tabelas(Me, "TBL_FINANCEIRO_PORTADOR", "SEL_FINANCEIRO_PORTADOR")
                ' The grade tributaria keys from the NFe, NFCom, NFCe and import-declaration
                ' screens share one pair.
                Case "frm_Grade_Tributaria_Grade_Tributaria", "frm_Grade_Tributaria_Manutencao_Grade_Tributaria", "frm_Importar_NFe_Grade_Tributaria", "frm_Simulador_Venda_Grade_Tributaria", "frm_Importar_NFe_NotaFiscal_Entrada_Grade_Tributaria", "frm_Importar_NFe_Outras_Notas_Grade_Tributaria", "frm_Materiais_SubGrupo_Grade_Tributaria", "frm_Materiais_Grade_Tributaria", "DeclaracaoImportacaoImportarView_Grade_Tributaria", "frm_Importar_NFCom_Grade_Tributaria", "frm_Importar_NFCom_NotaFiscal_Entrada_Grade_Tributaria", "frm_Importar_NFCe_Grade_Tributaria"
                    Informacao_Tabelas(Me, "TBL_GRADE_TRIBUTARIA", "SEL_GRADE_TRIBUTARIA")
                ' The list wraps onto single-entry lines partway through; each entry still needs
                ' its trailing comma for the continuation to hold.
                Case "frm_Departamentos_Departamentos", "frm_Rel_Faturamento_Departamento", "frm_Agenda_Compromissos_Filtro_Departamentos", "frm_Ordem_Servico_Servicos_Departamento",
                    "frm_Orcamentos_Servicos_Departamentos",
                    "frm_Ordem_Servico_Produtos_Departamento", "frm_SubDepartamentos_Departamento", "frm_Contatos_Departamentos", "frm_Usuarios_Departamentos", "frm_Usuarios_Departamentos_Permitidos_Departamentos", "frm_Agenda_Compromissos_Itens_Departamentos", "frm_Entidades_Funcionario_Salarios_Departamentos", "frm_Clientes_Eventos_Departamentos"
                    Informacao_Tabelas(Me, "TBL_DEPARTAMENTOS", "SEL_DEPARTAMENTOS")
                ' This pair, like the one below, passes an empty second argument.
                Case "frm_TipoAcesso", "frm_Rel_Fiscal_Tipo_Acesso"
                    Informacao_Tabelas(Me, "TBL_TIPO_ACESSOS", "")
                ' Both finalidade keys share the TBL_FINALIDADE_SAIDA call, which passes an empty
                ' second argument.
                Case "frm_FinalidadeSaida", "frm_Rel_Fiscal_Finalidade_Saida"
                    Informacao_Tabelas(Me, "TBL_FINALIDADE_SAIDA", "")
                ' This long Historicos list also includes keys without that suffix, such as
                ' frm_Requisicao_Contabilizacao and frm_Usuarios_Historicos, so the exact string
                ' decides the table.
                Case "frm_Contabil_Historicos_Historicos", "frm_Importar_CTe_Historicos", "frm_Financeiro_Configuracoes_Historico_CTB_Padrao_CHQ_Emitido", "frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento_Historicos", "frm_Empresa_Historico_Tarifa_TEF", "frm_Rel_Financeiro_Historicos", "frm_Rel_Contabil_Historicos",
                        "frm_Financeiro_Configuracoes_Historicos_CR_Automatico", "frm_Financeiro_Configuracoes_Historicos_CP_Automatico", "frm_Financeiro_Baixa_Titulos_Baixa_Multipla_Historicos",
                        "frm_Financeiro_Pagamento_Maior_Historicos", "frm_Filial_Historico_Devolucao", "frm_Filial_Recebimentos_Adiantamento_Historicos", "frm_Filial_Pagamentos_Adiantamento_Historicos", "frm_Financeiro_Configuracoes_Historicos", "frm_Financeiro_Configuracoes_Historicos_CP", "frm_Materiais_Historicos", "frm_Tabela_Contabil_Historicos",
                        "frm_Financeiro_Conta_Corrente_Transferencias_Historicos", "frm_Financeiro_Cheques_Recebidos_Baixas_Historicos", "frm_Financeiro_Cheques_Emitidos_Historicos", "frm_Financeiro_Cheques_Emitidos_Movimentacao_Historicos", "frm_Financeiro_Cheques_Recebidos_Movimentacao_Historicos", "frm_Financeiro_Titulos_APagar_Historicos", "frm_Filial_Configuracoes_Importar_Folha_Pagamento_Historicos", "frm_Financeiro_Titulos_AReceber_Historicos", "frm_NotaFiscal_Entrada_Itens_Historicos",
                        "frm_Financeiro_Lancamentos_Diarios_Historicos", "frm_Financeiro_Baixa_Titulos_Baixa_Historicos", "frm_Filial_Recebimentos_Historicos", "frm_Filial_Pagamentos_Historicos", "frm_Financeiro_Baixa_Titulos_Historicos", "frm_Filial_Juros_Pagamento_Historicos", "frm_Filial_Multa_Pagamento_Historicos", "frm_Filial_Juros_Recebimentos_Historicos", "frm_Filial_Multa_Recebimentos_Historicos", "frm_Filial_Desconto_Pagamento_Historicos",
                        "frm_Filial_Desconto_Recebimentos_Historicos", "frm_PDV_Impressoras_Historico_PDV_Historicos", "frm_PDV_Impressoras_Historico_Recebimento_TEF_Historicos", "frm_PDV_Impressoras_Historico_Sangria_PDV_Historicos",
                        "frm_Filial_Historico_RecebimentosAVista_Historicos", "frm_Financeiro_Recibos_Historicos", "frm_Financeiro_Boletos_Arquivo_Retorno_Historicos", "frm_Contabil_Lancamentos_CTB_Historicos", "frm_Importar_Folha_Pagamento_Historicos", "frm_Plano_Contas_Gerencial_Historicos", "frm_Importar_NFe_NotaFiscal_Entrada_Historicos", "frm_PDV_Impressoras_Historico_Adiantamentos_TEF_Historicos", "frm_Modelo_Baixa_Titulos_Itens_Historicos", "frm_Importacao_Financeira_Historicos",
                        "frm_Consulta_Lancamentos_Contabeis_Historicos", "frm_Requisicao_Contabilizacao", "frmAcertoFinanceiroContaCaixaHistorico", "frmAcertoFinanceiroTitulosTerceirosHistorico",
                        "frmSituacaoTitulosHistoricoContabilTaxa", "frmSituacaoTitulosHistoricoContabilTransferencia", "frmAcertoFinanceiroOperacoesHistorico", "frm_Usuarios_Historicos", "frm_Filial_HistoricoVariacaoAtiva", "frm_Filial_HistoricoVariacaoPassiva", "frm_Importar_NFCom_Historicos", "frm_Importar_NFCom_NotaFiscal_Entrada_Historicos"
                    ' The TBL_CONTABIL_HISTORICO table is paired here with SEL_CONTABIL_HISTORICO,
                    ' which differs from the Darf Case above.
                    Informacao_Tabelas(Me, "TBL_CONTABIL_HISTORICO", "SEL_CONTABIL_HISTORICO")
                ' The bare key frm_Ordem_Servico_Agrupamento comes here, while its suffixed forms
                ' went to other tables (FrPagto, Carteira, Staus_Filtro).
                Case "frm_Status_Ordem_Servico_Status_Situacao_OS", "frm_Compras_Configuracoes_Status_Situacao_OS", "frm_Ordem_Servico_Manutencao_Situacao", "frm_Busca_Orcamentos_Pendentes_Status_Situacao_OS", "frm_Ordem_Servico_Simplificado_Status_Situacao_OS", "frm_Forma_Pagamento_Status_Situacao", "frm_Usuarios_Status_Situacoes", "frm_Empresa_Fluxograma_Situacoes",
                        "frm_Ordem_Servico_Agrupamento", "frm_Ordem_Servico_Agrupamento_Status_Situacao_Filtro", "frm_Orcamentos_Configuracoes_Status_Situacao_Orcamento", "frm_Orcamentos_Status_Situacao_Orcamento", "frm_Orcamentos_Balcao_Status_Situacao_Orcamento", "frm_Ordem_Servico_Configuracoes_Status_Situacao_OS",
                        "frm_Rel_Faturamento_Status_Situacao_OS", "frm_Ordem_Servico_Status_Situacao_OS", "frm_Busca_Ordem_Servico_Pendentes_Status_Situacao_OS", "frm_Usuarios_Situacoes"
                    ' Every status/situacao key for ordem de servico, orcamentos, compras and
                    ' users receives the TBL_STATUS_ORDEM_SERVICO pair.
                    Informacao_Tabelas(Me, "TBL_STATUS_ORDEM_SERVICO", "SEL_STATUS_ORDEM_SERVICO")
                ' Both tabela-consumo keys map to the TBL_MATERIAIS_TABELA_CONSUMO pair.
                Case "frm_Materiais_Ficha_Tecnica_Tabela_Consumo_Tabela_Consumo", "frm_Materiais_Ficha_Tecnica_Tabela_Consumo"
                    Informacao_Tabelas(Me, "TBL_MATERIAIS_TABELA_CONSUMO", "SEL_MATERIAIS_TABELA_CONSUMO")
                ' The production-order key reaches a produced-product table, not
                ' TBL_MATERIAIS_TABELA_CONSUMO, even though its name ends in Tabela_Consumo.
                Case "frm_Materiais_Ordem_Producao_Tabela_Producao_Tabela_Consumo"
                    Informacao_Tabelas(Me, "TBL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO", "SEL_MATERIAIS_TABELA_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO")
                ' frm_Rel_NFe_Status_NFe comes here, whereas frm_Rel_NFe_Status was caught by the
                ' general status Case above.
                Case "frm_Rel_NFe_Status_NFe"
                    Informacao_Tabelas(Me, "TBL_NFE_STATUS_RETORNO", "SEL_NFE_STATUS_RETORNO")
                ' The bare key frm_Importar_NFe is in this obras group, while the other
                ' frm_Importar_NFe_* keys map elsewhere.
                Case "frm_Obras", "frm_Veiculos_Horas_Trabalhadas_Obras", "frm_Custos_Desdobramentos_Obras", "frm_Notas_Faturamento_Servicos_Obras", "frm_Notas_Faturamento_Itens_Obras", "frm_Contratos_Gestao_Obras",
                    "frm_Contratos_Gestao_Valores_Variaveis_Obras",
                    "frm_Pedidos_Obras", "frm_Pedidos_Balcao_Obras", "frm_Pedidos_Rapido_Obras", "frm_Ordem_Servico_Obras",
                    "frm_Ordem_Servico_Simplificado_Obras", "frm_Requisicao_Obras",
                    "frm_Requisicao_Simplificada_Obras",
                    "frm_Rel_Materiais_Obras", "frm_Ordem_Producao_Obras", "frm_Rel_Contabil_Obras", "frm_Rel_Faturamento_Obras", "frm_Orcamentos_Balcao_Obras",
                    "frm_Importar_Lancamentos_Obras", "frm_Compras_Solicitacao_Obras", "frm_Pedidos_Itens_Obras", "frm_Pedidos_Servicos_Obras", "frm_Orcamentos_Itens_Obras", "frm_Orcamentos_Servicos_Obras",
                    "frm_Ordem_Servico_Servicos_Obras", "frm_Ordem_Servico_Produtos_Obras", "frm_Orcamentos_Balcao_Obras_Item", "frm_Importar_NFe", "frm_Importar_NFSe_Obras", "frm_Importar_CTe_Obras"
                    ' Every obras key above, from orders to imports, receives the TBL_OBRAS and
                    ' SEL_OBRAS pair.
                    Informacao_Tabelas(Me, "TBL_OBRAS", "SEL_OBRAS")
                ' The tipo atendimento keys from the compras, ordem de servico and report screens
                ' share one pair.
                Case "frm_Tipo_Atendimento", "frm_Compras_Configuracoes_Tipo_Atendimento", "frm_Rel_Faturamento_Tipo_Atendimento", "frm_Ordem_Servico_Tipo_Atendimento", "frm_Ordem_Servico_Simplificado_Tipo_Atendimento"
                    Informacao_Tabelas(Me, "TBL_TIPO_ATENDIMENTO", "SEL_TIPO_ATENDIMENTO")
                ' Only this one configuration key reaches the TBL_CONFIGURACOES_EDOC pair.
                Case "frm_Configuracoes_Mivorio_EDoc"
                    Informacao_Tabelas(Me, "TBL_CONFIGURACOES_EDOC", "SEL_CONFIGURACOES_EDOC")
                ' Both user-group keys map to the TBL_USUARIOS_GRUPO pair.
                Case "frm_Usuarios_Grupo_Grupo", "frm_Usuarios_Grupo"
                    Informacao_Tabelas(Me, "TBL_USUARIOS_GRUPO", "SEL_USUARIOS_GRUPO")
                ' This key has a Case of its own, yet it passes the same pair as the large FrPagto
                ' group, so the result matches that group.
                Case "frm_Materiais_Promocao_Exclusao_Multipla_FrPagto"
                    Informacao_Tabelas(Me, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "SEL_FINANCEIRO_FORMAS_PAGAMENTO")
                ' This one key maps to TBL_AVALIACAO_MERCADO.
                Case "frm_Avaliacao_Mercado"
                    Informacao_Tabelas(Me, "TBL_AVALIACAO_MERCADO", "SEL_AVALIACAO_MERCADO")
                ' This one key maps to TBL_CONCORRENTES.
                Case "frm_Concorrente"
                    Informacao_Tabelas(Me, "TBL_CONCORRENTES", "SEL_CONCORRENTES")
                Case "frm_Contabil_Imposto_Variacao"
                    ' The same TBL_ name fills both arguments, as in the PEFIN Cases.
                    Informacao_Tabelas(Me, "TBL_IMPOSTOS_GRUPO", "TBL_IMPOSTOS_GRUPO")
                ' The _Imposto suffix switches this key from TBL_IMPOSTOS_GRUPO to the
                ' retained-tax table.
                Case "frm_Contabil_Imposto_Variacao_Imposto"
                    Informacao_Tabelas(Me, "TBL_IMPOSTOS_RETIDOS", "SEL_IMPOSTOS_RETIDOS")
                ' Both unit keys from the import-declaration item view, including the conversion
                ' one, share the TBL_MATERIAIS_UNIDADE pair.
                Case "DeclaracaoImportacaoAdicaoItensView_Unidade", "DeclaracaoImportacaoAdicaoItensView_UnidadeConversao"
                    Informacao_Tabelas(Me, "TBL_MATERIAIS_UNIDADE", "SEL_MATERIAIS_UNIDADE")
                ' Here the key suffix is written in upper case, ADICAO, and must be matched in
                ' that form.
                Case "DeclaracaoImportacaoAdicaoItensView_ADICAO"
                    Informacao_Tabelas(Me, "TBL_DECLARACAO_IMPORTACAO_ADICOES", "SEL_DECLARACAO_IMPORTACAO_ADICOES")
                ' This is the last Case in the list; any key not matched by it or an earlier Case
                ' leaves the method without a call.
                Case "frm_Operadoras_Celular_Operadoras_Celular"
                    Informacao_Tabelas(Me, "TBL_OPERADORAS_CELULAR", "SEL_OPERADORAS_CELULAR")
            End Select

        Catch ex As Exception
            ' GetCurrentMethod().Name yields btn_Informacao_Click, which is appended after the
            ' exception text; the form's Name and Nothing go to Trata_Erros as well. The exception
            ' is not rethrown.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

End Class
