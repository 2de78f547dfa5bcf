' Sets a one-line hint in a status label describing what the search box expects, each time
' txt_Texto gains focus. The handler first calls ComFocus for the box. It then reads the shared
' value Variaveis.frm_Chamou to pick a group of lookups, and reads cmb_Campos.SelectedIndex to
' pick the text for the chosen column. Some groups write the hint to st_Pesquisa and others to
' sta_Info, so the two labels are updated independently. Both values are read at the moment focus
' arrives, so they must already be set when the box is entered. Any exception is passed to
' Trata_Erros instead of escaping the focus event.
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.[Shared]
Imports Mivorio.Empresarial.Repositorio
Imports System.Reflection
Imports System.Data.DataTable
Imports System.Net.Http
Imports System.Data.SqlClient

Partial Public Class frm_PesqPadrao
#Region "Funções"
    ''' <summary>
    ''' Runs on every GotFocus of txt_Texto, whether focus arrives by click, Tab or code. The hint
    ''' therefore reflects frm_Chamou and the combo selection as they stand at that instant, not as
    ''' they were when the form opened.
    ''' </summary>
    Private Sub txt_Texto_GotFocus(sender As Object, e As EventArgs) Handles txt_Texto.GotFocus
        ' The Try covers both the ComFocus call and every label write. A failure in either is
        ' reported through the Catch below, and the focus change itself still completes.
        Try
            ' ComFocus runs before the hint is chosen, so it takes effect even when frm_Chamou
            ' matches no Case below. If it throws, the whole Select is skipped and no hint is
            ' written on that focus.
            Call ComFocus(Me, txt_Texto, "", 0)
            ' Select Case tests the string against each Case list from top to bottom and runs only
            ' the first list that matches. A caller name placed in two lists gets only the earlier
            ' group's hint. A value that matches no list, including an empty string, leaves both
            ' st_Pesquisa and sta_Info with whatever text they already held.
            Select Case Variaveis.frm_Chamou
                ' This caller is the only one whose inner test handles a single index. It uses a
                ' plain If rather than a nested Select.
                Case "frm_Configuracoes_Mivorio_EDoc_Relatorios"
                    ' Only index 0 writes a hint here. Index 1, any higher index, and -1 (nothing
                    ' selected in the combo) all leave st_Pesquisa showing the text from an
                    ' earlier focus or an earlier caller.
                    If cmb_Campos.SelectedIndex = 0 Then
                        ' Example: with frm_Chamou set to
                        ' "frm_Configuracoes_Mivorio_EDoc_Relatorios" and the first combo item
                        ' selected, st_Pesquisa shows "Código.", a bare "code" with no entity
                        ' named.
                        st_Pesquisa.Text = "Código."
                    End If
                ' Three caller names share the culture hints. Example:
                ' "frm_Materiais_Agrotoxicos_Cultura" with SelectedIndex 1 writes "Nome da
                ' Cultura." (culture name) to st_Pesquisa.
                Case "frm_Faturamento_Cultura", "frm_Materiais_Agrotoxicos_Cultura", "frm_Materiais_Agrotoxicos_Cultura_Cultura"
                    ' The inner Select assumes the combo's item 0 is the code column and item 1
                    ' the name column. If the items are loaded in another order, the hint
                    ' describes the wrong column. An index with no Case here changes nothing.
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código da Cultura."
                        Case 1
                            st_Pesquisa.Text = "Nome da Cultura."
                    End Select
                ' Both apportionment-model callers share this pair of hints. Index 1 is described
                ' as "Descrição" (description) rather than "Nome", so the second column is shown
                ' as a description.
                Case "frm_Contabil_Modelo_Rateio", "frm_Custos_Desdobramentos_Modelo_Rateio"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código do Modelo de Rateio."
                        Case 1
                            st_Pesquisa.Text = "Descrição do Modelo de Rateio."
                    End Select
                ' The Case list continues on the next line with a trailing comma. Every name on
                ' both lines gets the order-type hints. Example: "frm_Pedidos_Balcao_Tipo_Pedido"
                ' with index 0 yields "Código do Tipo de Pedido.".
                Case "frm_Tipo_Pedido_Tipo_Pedido", "frm_Pedidos_Faturamento_Agrupado_Tipo_Pedido", "frm_Pedidos_Tipo_Pedido", "frm_Pedidos_Balcao_Tipo_Pedido",
                     "frm_Pedidos_Rapido_Tipo_Pedido", "frm_Rel_Faturamento_Tipo_Pedido"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código do Tipo de Pedido."
                        Case 1
                            st_Pesquisa.Text = "Descrição do Tipo de Pedido."
                    End Select
                ' The order-type and quote-type lists are separate Cases even though their
                ' structure is identical. A caller name must be added to the list whose wording it
                ' needs.
                Case "frm_Tipo_Orcamento_Tipo_Orcamento", "frm_Materiais_Atualiza_Estoque_Minimo_Filial_Tipo_Orcamento", "frm_Orcamentos_Tipo_Orcamento", "frm_Orcamentos_Balcao_Tipo_Orcamento",
                     "frm_Orcamentos_Configuracoes_Tipo_Orcamento"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código do Tipo de Orçamento."
                        Case 1
                            st_Pesquisa.Text = "Descrição do Tipo de Orçamento."
                    End Select
                ' The two PEFIN occurrence callers for write-off reason share these hints. Index 0
                ' describes the code and index 1 the description of the reason.
                Case "frm_Financeiro_PEFIN_Ocorrencias_Motivo_Baixa", "frm_Financeiro_PEFIN_Ocorrencias_Multipla_Motivo_Baixa"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código do Motivo da Baixa."
                        Case 1
                            st_Pesquisa.Text = "Descrição do Motivo da Baixa."
                    End Select
                ' This is the sibling list for the PEFIN nature lookup, keyed by different caller
                ' names. For example, "frm_Financeiro_PEFIN_Ocorrencias_Multipla_Natureza" with
                ' index 1 yields "Descrição da Natureza.".
                Case "frm_Financeiro_PEFIN_Ocorrencias_Natureza", "frm_Financeiro_PEFIN_Ocorrencias_Multipla_Natureza"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código da Natureza."
                        Case 1
                            st_Pesquisa.Text = "Descrição da Natureza."
                    End Select
                ' The cheque "line" callers use "Nome" for the second column. They write to
                ' st_Pesquisa, so sta_Info keeps any earlier text.
                Case "frm_Financeiro_Cheques_Linhas_Linha", "frm_Financeiro_Cheques_Emitidos_Movimentacao_Linha", "frm_Financeiro_Cheques_Recebidos_Movimentacao_Linha"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código da Linha."
                        Case 1
                            st_Pesquisa.Text = "Nome da Linha."
                    End Select
                ' Matching is on the whole caller string, not on its suffix. A new caller whose
                ' name ends in "_FrPagto" shows no hint until it is added to this list. The list
                ' also holds names without that suffix, such as
                ' "frmAcertoFinanceiroContaCaixaFormaPagamento", which get the same payment-method
                ' hints.
                Case "frm_Forma_Pagamento_FrPagto", "frm_Financeiro_Renegociacao_FrPagto", "frm_Pre_Venda_Simplificado_FrPagto", "frm_Outras_Notas_Dinamico_FrPagto",
                     "frm_Impressao_Coletiva_Notas_Fiscais_FrPagto", "frm_Entidades_Manutencao_FrPagto", "frm_Consulta_Estoque_FrPagto", "frm_Consulta_Indices_Venda_Forma_Pagto_FrPagto", "frm_Forma_Pagamento_Vinculadas_FrPagto",
                     "frm_Empresa_Configuracao_Imposto_Retido_CP_FrPagto", "frm_Financeiro_GNRE_CP_FrPagto", "frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento_FrPagto_CP",
                     "frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento_FrPagto_CR",
                     "frm_Requisicao_FrPagto", "frm_Importa_Dados_Ultimos_Lancamentos_FrPagto_Gerar", "frm_Importa_Dados_Ultimos_Lancamentos_FrPagto", "frm_Importar_NFe_FrPagto",
                     "frm_Importar_CTe_FrPagto", "frm_Notas_Faturamento_NFSe_FrPagto", "frm_Ordem_Servico_Manutencao_FrPagto", "frm_Ordem_Servico_Simplificado_FrPagto",
                     "frm_Ordem_Servico_Configuracoes_FrPagto", "frm_Importar_Conferencia_Estoque_FrPagto", "frm_Contratos_Gestao_FrPagto", "frm_Entidades_Dados_Padroes_FrPagto",
                     "frm_Consulta_Documentos_Fiscais_FrPagto", "frm_Requisicao_Configuracoes_FrPagto", "frm_Orcamentos_Balcao_FrPagto", "frm_Contratos_Gestao_Gerar_Nota_Fiscal_FrPagto_Entidade",
                     "frm_Montagem_Cargas_Detalhamento_FrPagto", "frm_Contratos_Gestao_Gerar_Nota_Fiscal_FrPagto", "frm_Materiais_Forma_Pagamento_Autorizada_FrPagto",
                     "frm_Ordem_Servico_Agrupamento_FrPagto", "frm_Ordem_Servico_Agrupamento_FrPagto_OS", "frm_PDV_Configuracoes_FrPagto", "frm_Rel_Materiais_FrPagto",
                     "frm_Financeiro_Agrupamento_Fatura_FrPagto_Boleto", "frm_Financeiro_GNRE_FrPagto", "frm_Financeiro_Impressao_Coletiva_Duplicata_FrPagto", "frm_Tabela_Precos_Manutencao_FrPagto",
                     "frm_Materiais_Promocao_Agrupamento_FrPagto", "frm_NotaFiscal_Entrada_FrPagto", "frm_Pre_Calculo_Importacao_FrPagto", "frm_Notas_Faturamento_FrPagto", "frm_Notas_Faturamento_Simplificado_FrPagto",
                     "frm_Financeiro_Titulos_APagar_FrPagto", "frm_Financeiro_Titulos_AReceber_FrPagto", "frm_Entidades_Condicoes_Especiais_FrPagto", "frm_Orcamentos_FrPagto",
                     "frm_Outras_Notas_FrPagto", "frm_Financeiro_Manutencao_FrPagto", "frm_Filial_Configuracoes_Importar_Folha_Pagamento_FrPagto", "frm_Compras_Ordem_Compra_FrPagto",
                     "frm_Compras_Sugestao_FrPagto", "frm_Compras_Cotacao_FrPagto", "frm_Clientes_FrPagto", "frm_CTe_FrPagto", "frm_Pedidos_Rapido_FrPagto", "frm_Rel_Compras_FrPagto", "frm_Pedidos_FrPagto", "frm_Pedidos_Balcao_FrPagto",
                     "frm_Financeiro_Projecoes_FrPagto", "frm_Ordem_Servico_FrPagto", "frm_Fornecedor_FrPagto", "frm_Pre_Venda_FrPagto", "frm_Importar_Lancamentos_FrPagto", "frm_Financeiro_Baixa_Titulos_FrPagto", "frm_Importar_NFe_NotaFiscal_Entrada_FrPagto",
                     "frm_Importar_NFe_Outras_Notas_FrPagto", "frm_Pedidos_Impressao_Coletiva_FrPagto", "frm_Pedidos_Configuracoes_FrPagto",
                     "frm_Financeiro_Configuracoes_FormaPagamentoCooperado", "frm_Financeiro_Boletos_Impressao_Coletiva_FrPagto",
                     "frm_Rel_Faturamento_FrPagto", "frm_Rel_Contabil_FrPagto", "frm_Rel_Financeiro_FrPagto", "frm_Rel_Fiscal_FrPagto", "frm_Rel_CTE_FrPagto", "frm_Tipo_Documentos_FrPagto",
                     "frm_Tabela_Precos_Itens_FrPagto", "frm_Entidades_Forma_Pagamento_Autorizada_FrPagto", "frm_Financeiro_Configuracoes_FrPagto",
                     "frm_Financeiro_Agrupamento_Fatura_FrPagto", "frm_Pedidos_Faturamento_Agrupado_FrPagto", "frm_Materiais_Promocao_FrPagto", "frm_Requisicao_Simplificada_FrPagto",
                     "frm_Orcamentos_Configuracoes_FrPagto", "frm_Financeiro_Baixa_Titulos_Baixa_FrPagto", "frm_Financeiro_Baixa_Titulos_Baixa_Multipla_FrPagto", "frm_Financeiro_Baixa_Titulos_Baixa_FrPagto_Contas_AReceber",
                     "frm_Financeiro_Baixa_Titulos_Baixa_FrPagto_Contas_APagar", "frm_Contratos_Manutencao_FrPagto", "frm_Entidades_Cota_Capital_FrPagto", "frm_Importar_NFSe_NotaFiscal_Entrada_FormaPagamento",
                     "frm_Importar_NFSe_FormaPagamento", "frmAcertoFinanceiroPesquisaTitulosChequesFormaPagamento", "frmAcertoFinanceiroContaCaixaFormaPagamento",
                     "frmAcertoFinanceiroTitulosTerceirosFormaPagamento", "frm_Pedidos_Faturamento_Agrupado_FormaPagamentoGerarNF"
                    ' Example: frm_Chamou "frm_Pedidos_FrPagto" with SelectedIndex 1 reaches this
                    ' Select and writes "Nome da Forma de Pagamento." to st_Pesquisa. With
                    ' SelectedIndex -1, nothing is written.
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código da Forma de Pagamento."
                        Case 1
                            st_Pesquisa.Text = "Nome da Forma de Pagamento."
                    End Select
                ' The analysis-report and material characteristic callers share one hint pair.
                ' Code is at index 0 and name at index 1.
                Case "frm_Laudo_Analise_Caracteristicas_Caracteristicas", "frm_Laudo_Analise_Caracteristicas_Quimicas_Caracteristicas", "frm_Materiais_Caracteristicas_Caracteristicas"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código da Característica."
                        Case 1
                            st_Pesquisa.Text = "Nome da Característica."
                    End Select
                ' The freight list spans several continuation lines, one of them indented
                ' differently. Indentation does not matter to VB here: every quoted name up to the
                ' last one without a trailing comma belongs to this Case.
                Case "frm_Frete_Frete", "frm_Entidades_Manutencao_Frete", "frm_Importar_Conferencia_Estoque_Frete", "frm_Entidades_Dados_Padroes_Frete",
                     "frm_Requisicao_Configuracoes_Frete", "frm_Orcamentos_Balcao_Frete", "frm_Fornecedor_Frete", "frm_Contratos_Gestao_Gerar_Nota_Fiscal_Frete", "frm_Rel_Faturamento_Frete",
                     "frm_Orcamentos_Frete", "frm_NotaFiscal_Entrada_Frete", "frm_Notas_Faturamento_Simplificado_Frete", "frm_Notas_Faturamento_Configuracoes_Frete", "frm_Notas_Faturamento_Frete",
                     "frm_Outras_Notas_Frete", "frm_Ordem_Servico_Frete", "frm_Importar_Lancamentos_Frete", "frm_Clientes_Frete", "frm_Pedidos_Frete", "frm_Pedidos_Balcao_Frete",
                    "frm_Compras_Ordem_Compra_Frete", "frm_Compras_Cotacao_Frete", "frm_Pedidos_Configuracoes_Frete", "frm_Pedidos_Rapido_Frete", "frm_Pedidos_Faturamento_Agrupado_Frete",
                     "frm_Orcamentos_Configuracoes_Frete", "DeclaracaoImportacaoDadosNFView_Frete"
                    ' Example: "DeclaracaoImportacaoDadosNFView_Frete" with index 0 writes "Código
                    ' do Frete." to st_Pesquisa.
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código do Frete."
                        Case 1
                            st_Pesquisa.Text = "Nome do Frete."
                    End Select
                ' Entity, contact, report and supplier "Tipos" callers land here. Example:
                ' "frm_Clientes_Tipos" with index 0 yields "Código da Tipo." in st_Pesquisa.
                Case "frm_Entidades_Tipos_Tipos", "frm_Entidades_Manutencao_Tipos", "frm_Contatos_Tipos", "frm_Rel_Compras_Tipo_Entidade", "frm_Rel_Faturamento_Tipo_Item",
                     "frm_Rel_Faturamento_Tipo_Entidade", "frm_Rel_Financeiro_Tipos", "frm_Clientes_Tipos", "frm_Rel_Cadastros_Tipos",
                     "frm_Fornecedor_Tipos"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código da Tipo."
                        Case 1
                            st_Pesquisa.Text = "Nome da Tipo."
                    End Select
                ' Unlike most groups, the entity group callers write their hint to sta_Info. After
                ' such a focus, st_Pesquisa still shows whatever it held before.
                Case "frm_Entidades_Grupos_Grupos", "frm_Financeiro_Renegociacao_Grupos", "frm_Entidades_Manutencao_Grupos", "frm_Contratos_Gestao_Gerar_Nota_Fiscal_Grupos", "frm_Clientes_Grupos", "frm_Fornecedor_Grupos", "frm_Financeiro_Baixa_Titulos_Grupos", "frm_Financeiro_Conciliacao_Grupos",
                     "frm_Financeiro_Conciliacao_Extrato_Manual_Grupos", "frm_Financeiro_Manutencao_Grupos", "frm_Rel_Financeiro_Grupos", "frm_Rel_Cadastros_Grupos", "frm_Rel_Faturamento_Grupos",
                     "frm_Rel_Compras_Grupos", "frm_Pedidos_Faturamento_Agrupado_Grupos",
                     "frmAcertoFinanceiroPesquisaTitulosChequesGrupo"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            ' Example: "frm_Financeiro_Conciliacao_Grupos" with index 0 sets
                            ' sta_Info to "Código do Grupo.". Index 2 or -1 leaves sta_Info
                            ' unchanged.
                            sta_Info.Text = "Código do Grupo."
                        Case 1
                            sta_Info.Text = "Nome do Grupo."
                    End Select
                ' The entity classification list is a separate Case from the material
                ' classification list further down. Both write the same two texts to st_Pesquisa,
                ' so which list holds a name affects only where a future wording change applies.
                Case "frm_Entidades_Classificacao_Classificacao", "frm_Entidades_Manutencao_Classificacao", "frm_Contatos_Classificacao", "frm_Clientes_Simplificado_Classificacao", "frm_Rel_Cadastros_Classificacao",
                        "frm_Rel_Faturamento_Classificacao", "frm_Fornecedor_Classificacao", "frm_Grade_Tributaria_Itens_Classificacao", "frm_Tabela_Precos_Manutencao_Classificacao", "frm_Materiais_Promocao_Agrupamento_Classificacao", "frm_Clientes_Classificacao",
                        "frm_Rel_Faturamento_Classificacao_Material", "frm_Notas_Faturamento_Configuracoes_Classificacao_Nacional", "frm_Notas_Faturamento_Configuracoes_Classificacao_Estrangeiro"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código da Classificação."
                        Case 1
                            st_Pesquisa.Text = "Nome da Classificação."
                    End Select
                ' The DARF current-account lookup describes its first column as "Número" (number)
                ' rather than "Código". The hint reads "Número da Conta Corrente." for index 0.
                Case "frm_Notas_Faturamento_Configuracoes_Conta_Corrente_Darf"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Número da Conta Corrente."
                        Case 1
                            st_Pesquisa.Text = "Nome da Conta Corrente."
                    End Select
                ' The DARF ledger-account lookup likewise uses "Número" for index 0 and "Nome" for
                ' index 1, written to st_Pesquisa.
                Case "frm_Notas_Faturamento_Configuracoes_Conta_Contabil_Darf"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Número da Conta Contábil."
                        Case 1
                            st_Pesquisa.Text = "Nome da Conta Contábil."
                    End Select
                ' Material and service-order brand callers write to st_Pesquisa. Some names in
                ' this list do not end in "_Marca", such as "frm_Consulta_Estoque_Almoxarifado",
                ' and they still receive the brand hints because matching is by exact string.
                Case "frm_Materiais_Marca_Marca", "frm_Materiais_Atualiza_Estoque_Minimo_Filial_Marca", "frm_Consulta_Indices_Venda_Forma_Pagto_Marca", "frm_Ordem_Servico_Servicos_Dados_Adicionais_Marca", "frm_Materiais_Conferencia_Estoque_Marca",
                     "frm_Ordem_Servico_Equipamentos_Marca", "frm_Rel_Compras_Marca", "frm_Tabela_Precos_Manutencao_Marca", "frm_Materiais_Promocao_Agrupamento_Marca", "frm_Materiais_Marca",
                     "frm_Ordem_Servico_Marca", "frm_Ordem_Servico_Simplificado_Marca", "frm_Materiais_Etiquetas_Marca", "frm_Rel_Materiais_Marca", "frm_Materiais_Manutencao_Marca",
                     "frm_Rel_Faturamento_Marca", "frm_Rel_Fiscal_Marca", "frm_Ordem_Servico_Produtos_Marca", "frm_Exportar_Outros_Marca",
                     "frm_Consulta_Estoque_Marca", "frm_Compras_Sugestao_Marca", "frm_Materiais_Promocao_Exclusao_Multipla", "frm_Materiais_Manutencao_Estoque_Auditado_Marca", "frm_Consulta_Estoque_Almoxarifado",
                     "frmRelatorioEstoqueLotesSuspensaoTributos"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código da Marca."
                        Case 1
                            st_Pesquisa.Text = "Nome da Marca."
                    End Select
                ' Module lookups write to sta_Info. Example: "frm_Formularios_Modulos" with index
                ' 1 sets sta_Info to "Nome do Módulo.".
                Case "frm_Formularios_Modulos_Modulos", "frm_Formularios_Modulos"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            sta_Info.Text = "Código do Módulo."
                        Case 1
                            sta_Info.Text = "Nome do Módulo."
                    End Select
                ' Warranty-type callers get the code/name pair. Any selection beyond index 1 is
                ' ignored.
                Case "frm_Materiais_Tipo_Garantia_Tipo_Garantia", "frm_Materiais_Tipo_Garantia"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código do Tipo de Garantia."
                        Case 1
                            st_Pesquisa.Text = "Nome do Tipo de Garantia."
                    End Select
                ' The material classification list writes the same texts as the entity
                ' classification list above, "Código da Classificação." and "Nome da
                ' Classificação.", to st_Pesquisa.
                Case "frm_Materiais_Classificacao_Classificacao", "frm_Materiais_Classificacao", "frm_Materiais_Classificacao_Item", "frm_Materiais_Etiquetas_Classificacao", "frm_Materiais_Manutencao_Classificacao",
                     "frm_Rel_Materiais_Classificacao"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código da Classificação."
                        Case 1
                            st_Pesquisa.Text = "Nome da Classificação."
                    End Select
                ' Material "form" lookups share this pair. Example: "frm_Materiais_Formas" with
                ' index 0 yields "Código da Forma.".
                Case "frm_Materiais_Formas_Formas", "frm_Materiais_Formas"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código da Forma."
                        Case 1
                            st_Pesquisa.Text = "Nome da Forma."
                    End Select
                ' Three caller names map to the weighing-device hints, one of them beginning with
                ' "txt_" rather than "frm_". The value is only compared as text, so any string set
                ' in frm_Chamou works as long as it matches exactly.
                Case "frm_Materiais_Formas_Dispositivo_Peso_Dispositivo_Peso", "txt_Dispostivo_Dispositivo_Peso", "frm_Materiais_Formas_Dispositivo_Peso"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código do Dispositivo."
                        Case 1
                            st_Pesquisa.Text = "Nome do Dispositivo."
                    End Select
                ' Job-function callers from the function registry and the employee salaries screen
                ' share these hints in st_Pesquisa.
                Case "frm_Funcao_Funcao", "frm_Entidades_Funcionario_Salarios_Funcao"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código da Função."
                        Case 1
                            st_Pesquisa.Text = "Nome da Função."
                    End Select
                ' Promotion callers, including the labels screen, get the promotion code/name
                ' hints at index 0 and 1.
                Case "frm_Materiais_Promocao_Nome", "frm_Materiais_Etiquetas", "frm_Materiais_Promocao_Agrupamento", "frm_Materiais_Promocao"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código da Promoção."
                        Case 1
                            st_Pesquisa.Text = "Nome da Promoção."
                    End Select
                ' Material and service genre callers share one list. Example:
                ' "frm_Servicos_Genero" with index 1 gives "Nome da Genero.".
                Case "frm_Materiais_Genero_Genero", "frm_Materiais_Genero", "frm_Servicos_Genero"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código da Genero."
                        Case 1
                            st_Pesquisa.Text = "Nome da Genero."
                    End Select
                ' Material and service-order model callers write model hints to st_Pesquisa. The
                ' vehicle model list further down writes to sta_Info instead.
                Case "frm_Materiais_Modelo_Modelo", "frm_Ordem_Servico_Servicos_Dados_Adicionais_Modelo", "frm_Ordem_Servico_Equipamentos_Modelo", "frm_Ordem_Servico_Modelo",
                     "frm_Ordem_Servico_Simplificado_Modelo", "frm_Ordem_Servico_Produtos_Modelo"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código do Modelo."
                        Case 1
                            st_Pesquisa.Text = "Nome do Modelo."
                    End Select
                ' Measurement lookups use the plain code/name pair. An unhandled index leaves the
                ' label as it was.
                Case "frm_Materiais_Medidas_Medidas", "frm_Materiais_Medidas"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código da Medida."
                        Case 1
                            st_Pesquisa.Text = "Nome da Medida."
                    End Select
                ' This single ISS tax-situation caller shows "Código da ST." or "Nome da ST.". The
                ' text is identical to the IPI and PIS/COFINS groups that follow.
                Case "frm_CME_SitTributaria_ISS"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código da ST."
                        Case 1
                            st_Pesquisa.Text = "Nome da ST."
                    End Select
                ' The IPI tax-situation callers, for both material and CME entry/exit screens,
                ' share the same ST texts as the ISS case, each in its own Case.
                Case "frm_Materiais_SitTributaria_IPI_IPI", "frm_CME_SitTributaria_IPI_Entrada_IPI", "frm_CME_SitTributaria_IPI_Saida_IPI"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código da ST."
                        Case 1
                            st_Pesquisa.Text = "Nome da ST."
                    End Select
                ' The PIS/COFINS list covers material, service and CME callers for both entry and
                ' exit. All of them produce the same ST hint pair in st_Pesquisa.
                Case "frm_Materiais_SitTributaria_PIS_COFINS_PIS_COFINS", "frm_Materiais_Dacon_SitTributaria_PIS_COFINS_Entrada", "frm_Servicos_Dacon_SitTributaria_PIS_COFINS_Entrada",
                     "frm_Materiais_Dacon_SitTributaria_PIS_COFINS_Saida", "frm_Materiais_Dacon_SitTributaria_COFINS_Entrada",
                     "frm_Materiais_Dacon_SitTributaria_COFINS_Saida", "frm_Servicos_Dacon_SitTributaria_PIS_COFINS_Saida",
                     "frm_CME_SitTributaria_PIS_COFINS_Entrada_PIS_COFINS", "frm_CME_SitTributaria_PIS_COFINS_Saida_PIS_COFINS",
                     "frm_Materiais_SitTributaria_PIS_COFINS_Saida_PIS", "frm_Materiais_SitTributaria_PIS_COFINS_Saida_COFINS",
                     "frm_CME_SitTributaria_COFINS_Entrada", "frm_CME_SitTributaria_COFINS_Saida"
                    ' Example: "frm_CME_SitTributaria_COFINS_Saida" with index 0 reaches here and
                    ' writes "Código da ST.".
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código da ST."
                        Case 1
                            st_Pesquisa.Text = "Nome da ST."
                    End Select
                ' Material-type callers produce "Código da Tipo." and "Nome da Tipo.", the same
                ' wording as the entity-type list, but through a separate Case.
                Case "frm_Materiais_Tipos_Tipos", "frm_Rel_Materiais_Tipos", "frm_Tabela_Precos_Manutencao_Tipos",
                     "frm_Materiais_Tipos", "frm_Servicos_Tipos", "frm_Rel_Faturamento_Materiais_Tipos"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código da Tipo."
                        Case 1
                            st_Pesquisa.Text = "Nome da Tipo."
                    End Select
                ' Message lookups from fiscal-note, import and SPED screens write to sta_Info.
                ' Their hint therefore appears in a different label from the fiscal-situation
                ' hints above.
                Case "frm_Mensagem_Mensagem", "frm_Pedidos_Mensagens_Pedidos", "frm_Importar_NFe_Mensagem",
                     "frm_Importar_NFCe_Mensagem", "frm_Importar_CTe_Mensagem", "frm_Importar_NFe_NotaFiscal_Entrada_Mensagem", "frm_Importar_NFe_Outras_Notas_Mensagem",
                     "frm_Grade_Tributaria_Itens_Mensagem", "frm_NotaFiscal_Entrada_Mensagem", "frm_PesqCME_Mensagens_Mensagem", "frm_Notas_Faturamento_Mensagem", "frm_Outras_Notas_Mensagem",
                     "frm_NotaFiscal_Entrada_Documento_Arrecadacao_Mensagem", "frm_Notas_Faturamento_NFSe_Mensagem_SPED", "frm_Notas_Faturamento_Mensagem_SPED", "frm_Notas_Faturamento_Simplificado_Mensagem_SPED",
                     "frm_Outras_Notas_Mensagem_SPED", "frm_Tipo_Documentos_Mensagem_SPED", "frm_Notas_Faturamento_Documento_Arrecadacao_Mensagem"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            ' Example: "frm_Outras_Notas_Mensagem_SPED" with index 0 sets sta_Info
                            ' to "Código da Mensagem.". st_Pesquisa is not touched on this path.
                            sta_Info.Text = "Código da Mensagem."
                        Case 1
                            sta_Info.Text = "Nome da Mensagem."
                    End Select
                ' Origin callers from entity, client, supplier, carrier and seller screens write
                ' "Nome da Origem." for index 1 into sta_Info.
                Case "frm_Origem_Origem", "frm_Entidades_Manutencao_Origem", "frm_Contratos_Gestao_Gerar_Nota_Fiscal_Origem",
                     "frm_Clientes_Origem", "frm_Fornecedor_Origem", "frm_Transportador_Origem", "frm_Vendedor_Origem"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            sta_Info.Text = "Código da Origem."
                        Case 1
                            sta_Info.Text = "Nome da Origem."
                    End Select
                ' Event-origin callers also write to sta_Info. They use "Descrição da Origem." for
                ' index 1, so the same origin concept has two wordings depending on which list the
                ' caller is in.
                Case "frm_Origem_Evento_Origem", "frm_Clientes_Eventos_Origem_Evento", "frm_Rel_Cadastros_Entidades_Clientes_Origem_Evento"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            sta_Info.Text = "Código da Origem."
                        Case 1
                            sta_Info.Text = "Descrição da Origem."
                    End Select
                ' Event-status callers show "Código do Status do Evento." or "Descrição do Status
                ' do Evento." in sta_Info.
                Case "frm_Status_Evento_Status", "frm_Clientes_Eventos_Status_Evento", "frm_Rel_Cadastros_Entidades_Clientes_Status_Evento"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            sta_Info.Text = "Código do Status do Evento."
                        Case 1
                            sta_Info.Text = "Descrição do Status do Evento."
                    End Select
                ' Event-type callers, including the users screen, write their two texts to
                ' sta_Info.
                Case "frm_Tipo_Evento_Tipo", "frm_Usuarios_Tipo_Eventos", "frm_Clientes_Eventos_Tipo_Evento", "frm_Rel_Cadastros_Entidades_Clientes_Tipo_Evento"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            sta_Info.Text = "Código do Tipo de Evento."
                        Case 1
                            sta_Info.Text = "Descrição do Tipo de Evento."
                    End Select
                ' PDV printer-model callers reuse the model wording of the material model group,
                ' written to st_Pesquisa.
                Case "frm_PDV_Impressoras_Modelo_Impressoras_Modelo", "frm_PDV_Impressoras_Impressoras_Modelo"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código do Modelo."
                        Case 1
                            st_Pesquisa.Text = "Nome do Modelo."
                    End Select
                ' Route lookups, including "frm_ControleEntrega", write route hints to sta_Info.
                ' Example: index 1 gives "Nome da Rota.".
                Case "frm_Rotas_Rotas", "frm_Rel_Faturamento_Rotas", "frm_Pedidos_Faturamento_Agrupado_Rotas", "frm_Montagem_Cargas_Rotas", "frm_Montagem_Cargas_Detalhamento_Rotas", "frm_ControleEntrega"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            sta_Info.Text = "Código da Rota."
                        Case 1
                            sta_Info.Text = "Nome da Rota."
                    End Select
                ' Vehicle brand callers write to sta_Info. "frm_Materiais_Marca" and the other
                ' material brand callers above write to st_Pesquisa.
                Case "frm_Veiculos_Marca", "frm_Veiculos_Modelo_Marca"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            sta_Info.Text = "Código da Marca."
                        Case 1
                            sta_Info.Text = "Nome da Marca."
                    End Select
                ' The vehicle model lookup handles three combo items, so its combo is expected to
                ' expose a third column after code and name.
                Case "frm_Veiculos_Modelo_Modelo", "frm_Transportador_Veiculos_Modelo"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            sta_Info.Text = "Código da Modelo."
                        Case 1
                            sta_Info.Text = "Nome da Modelo."
                        ' Index 2 writes "Tipo" with no trailing period. It is the only hint in
                        ' this handler without one.
                        Case 2
                            sta_Info.Text = "Tipo"
                    End Select
                ' Region callers from notes, loading, entities and reports all write to sta_Info.
                ' Example: "frm_Rel_Financeiro_Regiao" with index 0 gives "Código da Região.".
                Case "frm_Regiao_Regiao", "frm_Outras_Notas_Dinamico_Regiao", "frm_Impressao_Coletiva_Notas_Fiscais_Regiao", "frm_Montagem_Cargas_Detalhamento_Regiao", "frm_Entidades_Manutencao_Regiao", "frm_Notas_Faturamento_Dinamico_Regiao",
                     "frm_Clientes_Regiao", "frm_Fornecedor_Regiao", "frm_Transportador_Regiao", "frm_Vendedor_Regiao", "frm_Rel_Faturamento_Regiao", "frm_Rel_Financeiro_Regiao",
                     "frm_Rel_Cadastros_Entidades_Regiao"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            sta_Info.Text = "Código da Região."
                        Case 1
                            sta_Info.Text = "Nome da Região."
                    End Select
                ' Sector lookups from the sector registry and the technical sheet write their
                ' hints to sta_Info.
                Case "frm_Setor_Setor", "frm_Materiais_Ficha_Tecnica_Setor"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            sta_Info.Text = "Código do Setor."
                        Case 1
                            sta_Info.Text = "Nome do Setor."
                    End Select
                ' Currency lookups describe index 1 as "Descrição da Moeda." and write to
                ' st_Pesquisa. The list mixes "frm_", "frmAcerto" and "DeclaracaoImportacao"
                ' names, all compared as whole strings.
                Case "frm_Financeiro_Moedas_Moeda", "frm_Financeiro_Renegociacao_Moeda", "frm_Orcamentos_Moeda", "frm_Entidades_Manutencao_Moeda", "frm_Tabela_Precos_Itens_Moeda", "frm_Financeiro_Baixa_Titulos_Baixa_Multipla_Moeda",
                        "frm_Entidades_Dados_Padroes_Moeda", "frm_Forma_Pagamento_Moeda", "frm_Financeiro_Lancamentos_Diarios_Moeda", "frm_Financeiro_Configuracoes_Moeda", "frm_Rel_Financeiro_Moeda", "frm_Financeiro_Baixa_Titulos_Baixa_Moeda",
                        "frm_Financeiro_Baixa_Titulos_Contas_AReceber_Moeda", "frm_Financeiro_Baixa_Titulos_Contas_APagar_Moeda",
                        "frm_Pedidos_Moeda", "frm_Pedidos_Balcao_Moeda", "frm_Compras_Cotacao_Moeda", "frm_Compras_Ordem_Compra_Moeda", "frm_Financeiro_Baixa_Titulos_Moeda",
                        "frm_Financeiro_Boletos_Arquivo_Retorno_Moeda", "frm_Clientes_Moeda", "frm_Financeiro_Conta_Corrente_Transferencias_Moeda", "frm_Pedidos_Configuracoes_Moeda",
                        "frm_Financeiro_Titulos_APagar_Moeda", "frm_Financeiro_Titulos_AReceber_Moeda", "frm_NotaFiscal_Entrada_Moeda", "frm_Pedidos_Rapido_Moeda",
                        "frm_Pre_Calculo_Importacao_Moeda", "frm_Importar_Lancamentos_Moeda", "frm_Notas_Faturamento_Simplificado_Moeda", "frm_Notas_Faturamento_Moeda", "frm_Financeiro_Manutencao_Moeda",
                        "frm_Outras_Notas_Informacao_Importacao_Moeda", "frm_NotaFiscal_Entrada_Informacao_Importacao_Moeda", "frm_Notas_Faturamento_Exportacao_Moeda", "frm_Modelo_Baixa_Titulos_Itens_Moeda",
                        "frm_Importacao_Financeira_Moeda", "DeclaracaoImportacaoView_Moeda",
                        "frmAcertoFinanceiroContaCaixaMoeda", "frmAcertoFinanceiroTitulosTerceirosMoeda", "frmAcertoFinanceiroOperacoesMoeda", "frm_Notas_Faturamento_Configuracoes_Moeda"
                    ' Example: "frm_Financeiro_Titulos_AReceber_Moeda" with SelectedIndex 0 writes
                    ' "Código da Moeda.". SelectedIndex -1 writes nothing.
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código da Moeda."
                        Case 1
                            st_Pesquisa.Text = "Descrição da Moeda."
                    End Select
                ' The billing-portfolio list is the longest in the handler. Names without
                ' "_Carteira" in them, such as "frmAcertoFinanceiroTitulosTerceirosParcelas",
                ' still get the portfolio hints because they appear here.
                Case "frm_Carteira_Carteira", "frm_Financeiro_Renegociacao_Carteira", "frm_Pre_Venda_Simplificado_Carteira", "frm_Outras_Notas_Dinamico_Carteira", "frm_Impressao_Coletiva_Notas_Fiscais_Carteira",
                     "frm_Entidades_Manutencao_Carteira", "frm_Financeiro_Impressao_Coletiva_Duplicata_Carteira_Parcela",
                     "frm_Empresa_Configuracao_Imposto_Retido_CP_Carteira",
                     "frm_Financeiro_GNRE_CP_Carteira", "frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento_Carteira_CP", "frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento_Carteira_CR",
                     "frm_Requisicao_Carteira", "frm_Importa_Dados_Ultimos_Lancamentos_Carteira_Gerar", "frm_Importa_Dados_Ultimos_Lancamentos_Carteira", "frm_Importar_NFe_Carteira",
                     "frm_Importar_CTe_Carteira", "frm_Notas_Faturamento_NFSe_Carteira", "frm_Ordem_Servico_Manutencao_Carteira", "frm_Ordem_Servico_Simplificado_Carteira",
                     "frm_Ordem_Servico_Configuracoes_Carteira", "frm_Importar_Conferencia_Estoque_Carteira", "frm_Contratos_Gestao_Carteira", "frm_Entidades_Dados_Padroes_Carteira",
                     "frm_Consulta_Documentos_Fiscais_Carteira", "frm_Tabela_Precos_Itens_Carteira", "frm_Requisicao_Configuracoes_Carteira",
                     "frm_Financeiro_Projecoes_Carteira", "frm_Orcamentos_Balcao_Carteira", "frm_Contratos_Gestao_Gerar_Nota_Fiscal_Carteira_Entidade",
                     "frm_Montagem_Cargas_Detalhamento_Carteira", "frm_Contratos_Gestao_Gerar_Nota_Fiscal_Carteira", "frm_Materiais_Carteiras_Autorizada_Carteira",
                     "frm_Ordem_Servico_Agrupamento_Carteira", "frm_Ordem_Servico_Agrupamento_Carteira_OS", "frm_Financeiro_Agrupamento_Fatura_Carteira_Boleto", "frm_Financeiro_GNRE_Carteira",
                     "frm_Financeiro_Impressao_Coletiva_Duplicata_Carteira", "frm_NotaFiscal_Entrada_Carteira", "frm_Financeiro_Cheques_Recebidos_Carteira", "frm_Notas_Faturamento_Carteira",
                     "frm_Notas_Faturamento_Simplificado_Carteira", "frm_Financeiro_Titulos_APagar_Carteira", "frm_Financeiro_Titulos_APagar_Parcelas_Carteira", "frm_Financeiro_Titulos_AReceber_Carteira",
                     "frm_Financeiro_Titulos_AReceber_Parcelas_Carteira", "frm_Filial_Configuracoes_Importar_Folha_Pagamento_Carteira", "frm_Orcamentos_Carteira", "frm_Outras_Notas_Carteira",
                     "frm_Compras_Ordem_Compra_Carteira", "frm_Compras_Sugestao_Carteira", "frm_Compras_Cotacao_Carteira",
                     "frm_Clientes_Carteira", "frm_Financeiro_Manutencao_Carteira", "frm_Rel_Compras_Carteira", "frm_Financeiro_Boletos_Arquivo_Remessa_Carteira", "frm_Pedidos_Carteira",
                     "frm_Pedidos_Balcao_Carteira", "frm_Ordem_Servico_Carteira", "frm_Fornecedor_Carteira", "frm_Pre_Venda_Carteira", "frm_Importar_Lancamentos_Carteira",
                     "frm_Financeiro_Baixa_Titulos_Carteira", "frm_Importar_NFe_Outras_Notas_Carteira", "frm_Importar_NFe_NotaFiscal_Entrada_Carteira", "frm_Pedidos_Impressao_Coletiva_Carteira",
                     "frm_Financeiro_Boletos_Impressao_Coletiva_Carteira", "frm_Forma_Pagamento_Carteira", "frm_Pedidos_Rapido_Carteira", "frm_Pedidos_Configuracoes_Carteira", "frm_Rel_Faturamento_Carteira", "frm_Rel_Financeiro_Carteira",
                     "frm_Rel_Financeiro_Carteira_Parcela", "frm_Rel_Contabil_Carteira", "frm_Rel_Fiscal_Carteira", "frm_CTe_Carteira", "frm_Rel_CTE_Carteira", "frm_Notas_Faturamento_Parcelas_Carteira", "frm_Pedidos_Parcelas_Carteira",
                     "frm_Tipo_Documentos_Carteira", "frm_Entidades_Carteiras_Autorizada_Carteira", "frm_Financeiro_Configuracoes_Carteira", "frm_Financeiro_Configuracoes_CarteiraCooperado",
                     "frm_Financeiro_Configuracoes_Carteira_Cheque", "frm_Financeiro_Agrupamento_Fatura_Carteira", "frm_Pedidos_Faturamento_Agrupado_Carteira",
                     "frm_Notas_Faturamento_Dinamico_Carteira", "frm_Requisicao_Simplificada_Carteira", "frm_Orcamentos_Configuracoes_Carteira", "frm_Rel_Cadastros_Carteira", "frm_Contratos_Manutencao_Carteira", "frm_Entidades_Cota_Capital_Carteira",
                     "frm_Importar_NFSe_NotaFiscal_Entrada_Carteira", "frm_Importar_NFSe_Carteira", "frmAcertoFinanceiroPesquisaTitulosChequesCarteira",
                     "frmAcertoFinanceiroChequesRecebidosCarteira", "frmAcertoFinanceiroTitulosTerceirosCarteira", "frm_Pedidos_Faturamento_Agrupado_CarteiraGerarNF", "frmAcertoFinanceiroOperacoesCarteira",
                     "frmAcertoFinanceiroTitulosTerceirosParcelas", "frm_NotaFiscal_Entrada_Parcelas_Carteira", "frm_Financeiro_Baixa_Titulos_CarteiraParcela"
                    ' Portfolio hints use "Descrição" for the second column and are written to
                    ' st_Pesquisa.
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código da Carteira."
                        Case 1
                            st_Pesquisa.Text = "Descrição da Carteira."
                    End Select
                ' For the payroll-import configuration, index 1 is described as the branch name,
                ' "Nome da Filial.", rather than the configuration's own name.
                Case "frm_Filial_Configuracoes_Importar_Folha_Pagamento", "frm_Importar_Folha_Pagamento"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código da Configuração."
                        Case 1
                            st_Pesquisa.Text = "Nome da Filial."
                    End Select
                ' User lookups accept three columns. Example: "frm_Usuarios_Supervisor" with index
                ' 2 shows "Nome de Login." (login name) in st_Pesquisa.
                Case "frm_Usuarios_Usuarios", "frm_Mensagem_Mobile_Usuarios", "frm_Agenda_Compromissos_Filtro_Usuarios", "frm_Rel_Cadastros_Usuarios", "frm_Rel_Compras_Usuarios", "frm_Agenda_Compromissos_Itens_Usuarios",
                     "frm_Computadores_Usuarios", "frm_NotaFiscal_Entrada_Itens_Qualificar_Fornecedor_Comprador", "frm_NotaFiscal_Entrada_Itens_Qualificar_Fornecedor_Conferente", "frm_Usuarios_Supervisor",
                     "frm_Clientes_Eventos_Usuarios"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código do Usuário."
                        Case 1
                            st_Pesquisa.Text = "Nome do Usuário."
                        Case 2
                            st_Pesquisa.Text = "Nome de Login."
                    End Select
                ' Packaging-type callers write to sta_Info, so st_Pesquisa keeps its earlier text
                ' when focus enters from these screens.
                Case "frm_Tipo_Embalagem_Tipo_Embalagem", "frm_Orcamentos_Balcao_Tipo_Embalagem", "frm_Rel_Fiscal_Tipo_Embalagem", "frm_Rel_Faturamento_Tipo_Embalagem",
                     "frm_Pedidos_Itens_Tipo_Embalagem", "frm_Pedidos_Rapido_Tipo_Embalagem", "frm_Pedidos_Balcao_Tipo_Embalagem", "frm_Materiais_Tipo_Embalagem"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            sta_Info.Text = "Código do Tipo de Embalagem."
                        Case 1
                            sta_Info.Text = "Nome do Tipo de Embalagem."
                    End Select
                ' The status list includes "DeclaracaoImportacaoView_Status" and service-order
                ' filter names. All of them write "Código do Status." or "Nome do Status." to
                ' st_Pesquisa.
                Case "frm_Status_Status", "frm_Rel_NFe_Status", "frm_Busca_Orcamentos_Pendentes_Status", "frm_Rel_Compras_Status", "frm_Montagem_Cargas_Status", "frm_Rel_Faturamento_Status",
                     "frm_Ordem_Servico_Configuracoes_Status", "frm_Orcamentos_Configuracoes_Status", "frm_Compras_Cotacao_Status", "frm_Compras_Solicitacao_Status", "frm_Notas_Faturamento_Status",
                     "frm_Rel_Materiais_Status", "frm_Ordem_Servico_Agrupamento_Staus_Filtro", "frm_Busca_Ordem_Servico_Pendentes_Status", "DeclaracaoImportacaoView_Status"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código do Status."
                        Case 1
                            st_Pesquisa.Text = "Nome do Status."
                    End Select
                ' Bearer lookups from financial, note-entry and NF-e import screens share the
                ' bearer code/name hints.
                Case "frm_Financeiro_Portador_Portador", "frm_Financeiro_GNRE_CP_Portador", "frm_NotaFiscal_Entrada_Portador", "frm_Rel_Financeiro_Portador", "frm_Financeiro_GNRE_Portador",
                     "frm_Financeiro_Titulos_APagar_Portador", "frm_Financeiro_Titulos_AReceber_Portador", "frm_Financeiro_Manutencao_Portador", "frm_Importar_NFe_Portador"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código do Portador."
                        Case 1
                            st_Pesquisa.Text = "Nome do Portador."
                    End Select
                ' Tax-grid callers, including NFCom and NFC-e import screens, show "Código da
                ' Grade." or "Nome da Grade.".
                Case "frm_Grade_Tributaria_Grade_Tributaria", "frm_Grade_Tributaria_Manutencao_Grade_Tributaria", "frm_Importar_NFe_Grade_Tributaria", "frm_Simulador_Venda_Grade_Tributaria", "frm_Importar_NFe_NotaFiscal_Entrada_Grade_Tributaria",
                     "frm_Importar_NFe_Outras_Notas_Grade_Tributaria", "frm_Materiais_SubGrupo_Grade_Tributaria", "frm_Materiais_Grade_Tributaria", "DeclaracaoImportacaoImportarView_Grade_Tributaria",
                     "frm_Importar_NFCom_Grade_Tributaria", "frm_Importar_NFCom_NotaFiscal_Entrada_Grade_Tributaria", "frm_Importar_NFCe_Grade_Tributaria"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código da Grade."
                        Case 1
                            st_Pesquisa.Text = "Nome da Grade."
                    End Select
                ' The department list spans lines with uneven indentation. All quoted names
                ' through "frm_Compras_Solicitacao_Departamentos" belong to this Case.
                Case "frm_Departamentos_Departamentos", "frm_Rel_Faturamento_Departamento", "frm_Agenda_Compromissos_Filtro_Departamentos", "frm_Ordem_Servico_Servicos_Departamento", "frm_Orcamentos_Servicos_Departamentos",
                     "frm_Ordem_Servico_Produtos_Departamento", "frm_SubDepartamentos_Departamento", "frm_Contatos_Departamentos", "frm_Usuarios_Departamentos",
                    "frm_Usuarios_Departamentos_Permitidos_Departamentos", "frm_Agenda_Compromissos_Itens_Departamentos", "frm_Entidades_Funcionario_Salarios_Departamentos",
                   "frm_Clientes_Eventos_Departamentos", "frm_Compras_Solicitacao_Departamentos"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código do Departamento."
                        Case 1
                            st_Pesquisa.Text = "Nome do Departamento."
                    End Select
                ' The access-type lookup is a single-caller Case with its own wording.
                Case "frm_TipoAcesso"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código do Tipo de Acesso."
                        Case 1
                            st_Pesquisa.Text = "Nome do Tipo de Acesso."
                    End Select
                ' The exit-purpose lookup is a single-caller Case. Index 0 is the code and index 1
                ' the name of the exit purpose.
                Case "frm_FinalidadeSaida"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código da Finalidade de Saída."
                        Case 1
                            st_Pesquisa.Text = "Nome da Finalidade de Saída."
                    End Select
                ' Accounting-history callers from financial, branch, PDV, import and accounting
                ' screens are gathered in one list. Example:
                ' "frm_Filial_Juros_Pagamento_Historicos" with index 1 gives "Nome do Histórico.".
                Case "frm_Contabil_Historicos_Historicos", "frm_Importar_CTe_Historicos", "frm_Financeiro_Configuracoes_Historico_CTB_Padrao_CHQ_Emitido", "frm_Financeiro_Baixa_Titulos_Dados_Gerar_Agrupamento_Historicos", "frm_Empresa_Historico_Tarifa_TEF", "frm_Rel_Financeiro_Historicos", "frm_Rel_Contabil_Historicos",
                     "frm_Financeiro_Configuracoes_Historicos_CR_Automatico", "frm_Financeiro_Configuracoes_Historicos_CP_Automatico", "frm_Financeiro_Baixa_Titulos_Baixa_Multipla_Historicos",
                     "frm_Financeiro_Pagamento_Maior_Historicos", "frm_Filial_Historico_Devolucao", "frm_Filial_Recebimentos_Adiantamento_Historicos", "frm_Filial_Pagamentos_Adiantamento_Historicos",
                     "frm_Financeiro_Configuracoes_Historicos",
                     "frm_Financeiro_Configuracoes_Historicos_CP", "frm_Materiais_Historicos", "frm_Tabela_Contabil_Historicos", "frm_Financeiro_Conta_Corrente_Transferencias_Historicos",
                     "frm_Financeiro_Cheques_Recebidos_Baixas_Historicos", "frm_Financeiro_Cheques_Emitidos_Historicos", "frm_Financeiro_Cheques_Emitidos_Movimentacao_Historicos",
                     "frm_Financeiro_Cheques_Recebidos_Movimentacao_Historicos", "frm_Financeiro_Titulos_APagar_Historicos", "frm_Filial_Configuracoes_Importar_Folha_Pagamento_Historicos",
                     "frm_Financeiro_Titulos_AReceber_Historicos", "frm_NotaFiscal_Entrada_Itens_Historicos", "frm_Financeiro_Lancamentos_Diarios_Historicos", "frm_Financeiro_Baixa_Titulos_Baixa_Historicos",
                     "frm_Filial_Recebimentos_Historicos", "frm_Filial_Pagamentos_Historicos", "frm_Financeiro_Baixa_Titulos_Historicos", "frm_Filial_Juros_Pagamento_Historicos",
                     "frm_Filial_Multa_Pagamento_Historicos", "frm_Filial_Juros_Recebimentos_Historicos",
                     "frm_Filial_Multa_Recebimentos_Historicos", "frm_Filial_Desconto_Pagamento_Historicos", "frm_Filial_Desconto_Recebimentos_Historicos", "frm_PDV_Impressoras_Historico_PDV_Historicos", "frm_PDV_Impressoras_Historico_Recebimento_TEF_Historicos", "frm_PDV_Impressoras_Historico_Sangria_PDV_Historicos",
                     "frm_Filial_Historico_RecebimentosAVista_Historicos", "frm_Financeiro_Recibos_Historicos", "frm_Financeiro_Boletos_Arquivo_Retorno_Historicos",
                     "frm_Contabil_Lancamentos_CTB_Historicos", "frm_Importar_Folha_Pagamento_Historicos", "frm_Plano_Contas_Gerencial_Historicos", "frm_Importar_NFe_NotaFiscal_Entrada_Historicos",
                     "frm_PDV_Impressoras_Historico_Adiantamentos_TEF_Historicos", "frm_Modelo_Baixa_Titulos_Itens_Historicos", "frm_Importacao_Financeira_Historicos", "frm_Consulta_Lancamentos_Contabeis_Historicos",
                     "frm_Requisicao_Contabilizacao", "frmAcertoFinanceiroContaCaixaHistorico", "frmAcertoFinanceiroTitulosTerceirosHistorico", "frmSituacaoTitulosHistoricoContabilTaxa",
                     "frmSituacaoTitulosHistoricoContabilTransferencia", "frmAcertoFinanceiroOperacoesHistorico", "frm_Notas_Faturamento_Configuracoes_Historico_Contabil_Darf", "frm_Usuarios_Historicos",
                     "frm_Filial_HistoricoVariacaoAtiva", "frm_Filial_HistoricoVariacaoPassiva", "frm_Importar_NFCom_Historicos", "frm_Importar_NFCom_NotaFiscal_Entrada_Historicos"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código do Histórico."
                        Case 1
                            st_Pesquisa.Text = "Nome do Histórico."
                    End Select
                ' Status/situation callers for service orders, quotes and users produce the same
                ' texts as the general status list above. Because they sit in a separate Case,
                ' each list can be reworded on its own.
                Case "frm_Status_Ordem_Servico_Status_Situacao_OS", "frm_Compras_Configuracoes_Status_Situacao_OS", "frm_Ordem_Servico_Manutencao_Situacao", "frm_Busca_Orcamentos_Pendentes_Status_Situacao_OS",
                     "frm_Ordem_Servico_Simplificado_Status_Situacao_OS", "frm_Forma_Pagamento_Status_Situacao", "frm_Usuarios_Status_Situacoes", "frm_Empresa_Fluxograma_Situacoes",
                     "frm_Ordem_Servico_Agrupamento", "frm_Ordem_Servico_Agrupamento_Status_Situacao_Filtro", "frm_Orcamentos_Configuracoes_Status_Situacao_Orcamento",
                     "frm_Orcamentos_Status_Situacao_Orcamento", "frm_Orcamentos_Balcao_Status_Situacao_Orcamento", "frm_Ordem_Servico_Configuracoes_Status_Situacao_OS",
                     "frm_Rel_Faturamento_Status_Situacao_OS", "frm_Ordem_Servico_Status_Situacao_OS", "frm_Busca_Ordem_Servico_Pendentes_Status_Situacao_OS",
                     "frm_Usuarios_Situacoes"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código do Status."
                        Case 1
                            st_Pesquisa.Text = "Nome do Status."
                    End Select
                ' Consumption-table callers from the technical sheet and production order screens
                ' show the table code or name.
                Case "frm_Materiais_Ficha_Tecnica_Tabela_Consumo_Tabela_Consumo", "frm_Materiais_Ficha_Tecnica_Tabela_Consumo", "frm_Materiais_Ordem_Producao_Tabela_Producao_Tabela_Consumo"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código da Tabela."
                        Case 1
                            st_Pesquisa.Text = "Nome da Tabela."
                    End Select
                ' This NF-e status caller is distinct from "frm_Rel_NFe_Status" in the general
                ' status list, and it writes the same two texts.
                Case "frm_Rel_NFe_Status_NFe"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código do Status."
                        Case 1
                            st_Pesquisa.Text = "Nome do Status."
                    End Select
                ' Work-site lookups take three columns: index 0 is a bare code, index 1 the site
                ' name, index 2 the site's own code. The combo must list them in that order for
                ' the hints to match.
                Case "frm_Obras", "frm_Veiculos_Horas_Trabalhadas_Obras", "frm_Custos_Desdobramentos_Obras", "frm_Notas_Faturamento_Servicos_Obras", "frm_Notas_Faturamento_Itens_Obras",
                    "frm_Contratos_Gestao_Obras", "frm_Contratos_Gestao_Valores_Variaveis_Obras", "frm_Pedidos_Obras", "frm_Pedidos_Balcao_Obras", "frm_Pedidos_Rapido_Obras",
                     "frm_Ordem_Servico_Obras", "frm_Ordem_Servico_Simplificado_Obras", "frm_Requisicao_Obras", "frm_Requisicao_Simplificada_Obras", "frm_Rel_Materiais_Obras",
                     "frm_Ordem_Producao_Obras", "frm_Rel_Contabil_Obras", "frm_Rel_Faturamento_Obras", "frm_Orcamentos_Balcao_Obras", "frm_Importar_Lancamentos_Obras", "frm_Compras_Solicitacao_Obras",
                     "frm_Pedidos_Itens_Obras", "frm_Pedidos_Servicos_Obras", "frm_Orcamentos_Itens_Obras", "frm_Orcamentos_Servicos_Obras",
                     "frm_Ordem_Servico_Servicos_Obras", "frm_Ordem_Servico_Produtos_Obras", "frm_Orcamentos_Balcao_Obras_Item", "frm_Importar_NFe",
                     "frm_Importar_NFSe_NotaFiscal_Entrada_Obras", "frm_Importar_NFSe_Obras", "frm_Importar_CTe_Obras"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código."
                        Case 1
                            st_Pesquisa.Text = "Nome da Obra."
                        ' Example: "frm_Pedidos_Obras" with SelectedIndex 2 writes "Código da
                        ' Obra.". SelectedIndex 0 writes just "Código.".
                        Case 2
                            st_Pesquisa.Text = "Código da Obra."
                    End Select
                ' Service-type callers from order, purchasing and report screens share the
                ' service-type hints.
                Case "frm_Tipo_Atendimento", "frm_Compras_Configuracoes_Tipo_Atendimento", "frm_Rel_Faturamento_Tipo_Atendimento", "frm_Ordem_Servico_Tipo_Atendimento", "frm_Ordem_Servico_Simplificado_Tipo_Atendimento"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código do Tipo de Atendimento."
                        Case 1
                            st_Pesquisa.Text = "Nome do Tipo de Atendimento."
                    End Select
                ' The electronic-document configuration lookup describes its columns as user or
                ' e-mail code and name.
                Case "frm_Configuracoes_Mivorio_EDoc"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código do Usuário/Email."
                        Case 1
                            st_Pesquisa.Text = "Nome do Usuário/Email."
                    End Select
                ' User-group lookups write to st_Pesquisa. The entity group list higher up writes
                ' similar "Grupo" texts to sta_Info instead.
                Case "frm_Usuarios_Grupo_Grupo", "frm_Usuarios_Grupo"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código do Grupo."
                        Case 1
                            st_Pesquisa.Text = "Nome do Grupo."
                    End Select
                ' Both import-declaration unit lookups share the unit code/name hints.
                Case "DeclaracaoImportacaoAdicaoItensView_Unidade",
                     "DeclaracaoImportacaoAdicaoItensView_UnidadeConversao"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código da Unidade."
                        Case 1
                            st_Pesquisa.Text = "Nome da Unidade."
                    End Select
                ' For import-declaration additions, index 1 is described as the addition number,
                ' "Nr. da Adição.", rather than a name.
                Case "DeclaracaoImportacaoAdicaoItensView_Adicao"
                    Select Case cmb_Campos.SelectedIndex
                        Case 0
                            st_Pesquisa.Text = "Código da Adição."
                        Case 1
                            st_Pesquisa.Text = "Nr. da Adição."
                    End Select
            End Select
        Catch ex As Exception
            ' Any exception from ComFocus or from a label write is reported once and then
            ' absorbed, so the focus event returns normally. The message is ex.Message, a new
            ' line, "Natureza do Evento: " and this handler's name read by reflection. Me.Name
            ' tells Trata_Erros which form raised it, and Nothing is passed as its third argument.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
End Class
