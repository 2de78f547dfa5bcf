' Routes the information button of a shared three-column search form to a table-information call,
' choosing the table by which form opened the search. The click handler reads the caller's name
' from the shared string Variaveis.frm_Chamou, which the opening form has to set before the button
' is pressed. It matches that name against groups of form names and passes this form, a TBL_ name
' and usually a SEL_ name to Procedures.Informacao_Tabelas. Any exception raised along the way is
' handed to Procedures.Trata_Erros rather than propagating out of the event.
Imports System.Data.OleDb
Imports System.Data.SqlClient

Partial Public Class frm_PesqPadrao_Tres_Colunas
    Inherits System.Windows.Forms.Form

#Region "Botões"

    ''' <summary>
    ''' Runs on each click and does one of two things: it makes exactly one Informacao_Tabelas call
    ''' for a recognised caller, or it does nothing when the caller's name is in no list, because
    ''' there is no Case Else.
    ''' </summary>
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        ' The whole dispatch sits inside the Try, so a failure inside Informacao_Tabelas also ends
        ' up in the Catch below instead of reaching the form's message loop.
        Try
            ' The comparison is by exact string, so a caller must store its name spelled exactly
            ' as listed here. Select Case stops at the first matching group, so each name takes
            ' effect only in the first group where it appears.
            Select Case Variaveis.frm_Chamou
                Case "frm_Outras_Notas_Copia_Declaracao_Adicao"
                    Procedures.Informacao_Tabelas(Me, "TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES", "SEL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES")
                Case "frm_Receita_Realizar"
                    Procedures.Informacao_Tabelas(Me, "TBL_RECEITA_REALIZAR", "SEL_RECEITA_REALIZAR")
                Case "frm_Custos_Orcados"
                    Procedures.Informacao_Tabelas(Me, "TBL_CUSTOS_ORCADOS", "SEL_CUSTOS_ORCADOS")
                Case "frm_Configuracoes_Periodo_Contabil"
                    Procedures.Informacao_Tabelas(Me, "TBL_CONFIGURACOES_PERIODO_CONTABIL", "SEL_CONFIGURACOES_PERIODO_CONTABIL")
                ' Several callers can share one pair of names. Both freight-table forms here lead
                ' to the same TBL_TABELA_FRETE / SEL_TABELA_FRETE call.
                Case "frm_Tabela_Frete_PedidoWeb", "frm_Entidades_Tabela_Frete_Vinculadas"
                    Procedures.Informacao_Tabelas(Me, "TBL_TABELA_FRETE", "SEL_TABELA_FRETE")
                ' This is the largest group: every warehouse-picking caller maps to the same pair.
                ' For example, frm_Chamou = "frm_Pedidos_Itens_Almoxarifado" matches this list and
                ' results in Informacao_Tabelas(Me, "TBL_MATERIAIS_ALMOXARIFADO",
                ' "SEL_MATERIAIS_ALMOXARIFADO").
                Case "frm_Materiais_Almoxarifado", "frm_Notas_Faturamento_Simplificado_Almoxarifado", "frm_Pedidos_Configuracoes_Almoxarifado",
                    "frm_Pedidos_Rapido_Almoxarifado", "frm_Importar_NFe_Almoxarifado", "frm_Importar_CTe_Almoxarifado", "frm_Materiais_Ficha_Tecnica_Almoxarifado",
                    "frm_Importar_NFe_NotaFiscal_Entrada_Almoxarifado", "frm_Importar_NFe_Outras_Notas_Almoxarifado",
                    "frm_Materiais_Almoxarifado_Transferencias_Almoxarifado_Saida", "frm_Materiais_Almoxarifado_Transferencias_Almoxarifado_Entrada",
                    "frm_Consulta_Estoque_Almoxarifado", "frm_Rel_Materiais_Almoxarifado", "frm_Materiais_Contagem_Estoque_Itens_Almoxarifado",
                    "frm_Filial_Almoxarifado", "frm_Fracionamento_Saida_Almoxarifado", "frm_Fracionamento_Entrada_Almoxarifado",
                    "frm_Ordem_Producao_Produto_Produzido_Almoxarifado", "frm_Ordem_Producao_Consumo_Almoxarifado",
                    "frm_Pedidos_Itens_Almoxarifado", "frm_Orcamentos_Itens_Almoxarifado", "frm_Requisicao_Itens_Almoxarifado",
                    "frm_Outras_Notas_Itens_Almoxarifado", "frm_Outras_Notas_Itens_Almoxarifado_Destino", "frm_NotaFiscal_Entrada_Itens_Almoxarifado",
                    "frm_Notas_Faturamento_Itens_Almoxarifado", "frm_Pedidos_Balcao_Almoxarifado", "frm_Vendedor_Almoxarifado",
                    "frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Almoxarifado"
                    Procedures.Informacao_Tabelas(Me, "TBL_MATERIAIS_ALMOXARIFADO", "SEL_MATERIAIS_ALMOXARIFADO")
                ' Fiscal-operation lookups opened from CME, the complementary-note forms or the
                ' integration screen all share the operation table pair.
                Case "frm_CME_Operacao_ST", "frm_NotaFiscal_Entrada_Complementar_Operacao", "frm_Notas_Faturamento_Complementar_Operacao", "frm_Outras_Notas_Complementar_Operacao",
                    "frm_CME_Operacao_Integracao", "frm_CME"
                    Procedures.Informacao_Tabelas(Me, "TBL_OPERACAO_FISCAL", "SEL_OPERACAO_FISCAL")
                Case "frm_Materiais_Promocao_Nome", "frm_Rel_Faturamento_Promocao", "frm_Rel_Materiais_Promocao", "frm_Materiais_Etiquetas", "frm_Materiais_Promocao_Agrupamento",
                    "frm_Materiais_Promocao"
                    Procedures.Informacao_Tabelas(Me, "TBL_MATERIAIS_PROMOCAO_NOME", "SEL_MATERIAIS_PROMOCAO_NOME")
                Case "frm_Financeiro_Cheques_Emitidos_Movimentacao_Linha", "frm_Financeiro_Cheques_Recebidos_Movimentacao_Linha"
                    Procedures.Informacao_Tabelas(Me, "TBL_FINANCEIRO_CHEQUES_LINHAS", "SEL_FINANCEIRO_CHEQUES_LINHAS")
                ' Unit-of-measure lookups, including the import and similar-product screens whose
                ' names lack the frm_ prefix, all lead to the materials-unit pair.
                Case "frm_Materiais_Unidade_Unidade", "frm_Materiais_Unidade_Indice", "frm_Importar_NFe_Produtos_Semelhantes", "frm_Importar_NFe_Produtos_Semelhantes_Multiplo",
                    "DeclaracaoImportacaoProdutosSemelhantes", "frm_Compras_Ordem_Compra_Itens_Unidade", "frm_Ordem_Servico_Materia_Prima_Unidade", "frm_Materiais_Contagem_Estoque_Itens_Unidade",
                    "frm_Outras_Notas_Itens_Unidade", "frm_Servicos_Unidade", "frm_Materiais_Unidade", "frm_Lotes_Unidade", "frm_NotaFiscal_Entrada_Itens_Unidade",
                    "frm_Requisicao_Itens_Unidade", "frm_Materiais_Fornecedor_Unidade", "frm_Materiais_FCI_Unidade"
                    Procedures.Informacao_Tabelas(Me, "TBL_MATERIAIS_UNIDADE", "SEL_MATERIAIS_UNIDADE")
                Case "frm_Atividade_Federal_Atividade_Federal", "frm_Clientes_Atividade_Federal", "frm_Vendedor_Atividade_Federal", "frm_Fornecedor_Atividade_Federal", "frm_Transportador_Atividade_Federal",
                    "frm_Servicos_Atividade_Federal"
                    Procedures.Informacao_Tabelas(Me, "TBL_ATIVIDADE_FEDERAL", "SEL_ATIVIDADE_FEDERAL")
                Case "frm_Formularios_Formularios", "frm_Programas_Externos_Formularios"
                    Procedures.Informacao_Tabelas(Me, "TBL_FORMULARIOS", "SEL_FORMULARIOS")
                ' Every state (UF) lookup across reports, tax grids, vehicles and entities lands
                ' here. To add a new caller that searches states, append its name to this list
                ' rather than adding a new Case.
                Case "frm_Busca_Dados_SEFAZ_UF", "frm_Estados_Estados", "frm_Grade_Tributaria_Duplicar_UF_Estados", "frm_Transportador_Veiculos_Detalhamento_Estados", "frm_Transportador_Veiculos_Detalhamento_Reboque_Estados",
                    "frm_Transportador_Veiculos_Detalhamento_Reboque_Extra_Estados", "frm_Rel_Faturamento_Estados_Prestacao_Servico", "frm_UF_Consumo_Produto_NF_Estados",
                    "frm_Simulador_Venda_Estados_Origem", "frm_Simulador_Venda_Estados_Destino", "frm_Rel_Fiscal_Estados", "frm_Rel_Faturamento_Estados", "frm_Rel_Faturamento_Estados_Busca",
                    "frm_Transportador_Veiculos_Estados", "frm_Transportador_Veiculos_Reboque_Estados", "frm_Transportador_Veiculos_Reboque_Extra_Estados", "frm_Cidades_Estados",
                    "frm_Grade_Tributaria_Manutencao_Estados", "frm_Grade_Tributaria_Itens_Estados", "frm_Materiais_Indice_Margem_Lucro_Estados", "frm_Filial_Substituto_Tributario_Estados",
                    "frm_Materiais_Margem_ST_Estados_Estados", "frm_Rel_Cadastros_UF_Estados", "frm_NotaFiscal_Entrada_Documento_Arrecadacao_Estados", "frm_Entidades_Funcionario_Salarios_Estados",
                    "frm_Entidades_Manutencao_Estados", "frm_Contabilidade_Cadastro_de_Complementares_Estados", "frm_Metas_Estados_Estados", "frm_Rel_Faturamento_Metas_Vendas_Estados",
                    "frm_Rel_Faturamento_Metas_Venda_Analise_Estados", "frm_Filial_Configuracoes_Markup_UF_Estados", "frm_Notas_Faturamento_Documento_Arrecadacao", "frm_Materiais_Aliquota_DIFAL_FCP_Estados",
                    "DeclaracaoImportacaoView_Estados", "frm_Materiais_NBS_Estado_Estados"
                    Procedures.Informacao_Tabelas(Me, "TBL_ENDERECO_ESTADOS", "SEL_ENDERECO_ESTADOS")
                ' Country lookups, including origin and destination on service orders, share the
                ' country pair.
                Case "frm_Pais_Pais", "frm_Estados_Pais", "frm_Ordem_Servico_Pais_Origem", "frm_Ordem_Servico_Pais_Destino", "frm_Ordem_Servico_Pais_Origem_Carga", "frm_Ordem_Servico_Pais_Destino_Carga"
                    Procedures.Informacao_Tabelas(Me, "TBL_ENDERECO_PAIS", "SEL_ENDERECO_PAIS")
                Case "frm_Email_Configuracao_Email_Configuracao", "frm_Usuarios_Email_Configuracao", "frm_Financeiro_Configuracoes_CartaCobranca"
                    Procedures.Informacao_Tabelas(Me, "TBL_CONFIGURACOES_EMAIL", "SEL_CONFIGURACOES_EMAIL")
                Case "frm_CTe_Configuracoes"
                    Procedures.Informacao_Tabelas(Me, "TBL_CTE_CONFIGURACOES", "SEL_CTE_CONFIGURACOES")
                Case "frm_NFe_Configuracoes"
                    Procedures.Informacao_Tabelas(Me, "TBL_NFE_CONFIGURACOES", "SEL_NFE_CONFIGURACOES")
                Case "frm_DCe_Configuracoes"
                    ' This caller passes only the table name; the second argument is an empty
                    ' string.
                    Procedures.Informacao_Tabelas(Me, "TBL_DCE_CONFIGURACOES", "")
                Case "frm_Contratos_Gestao_Indices_Indices", "frm_Contratos_Gestao_Indices", "frmOrcamentosGerarContratos_Indices", "frm_Contratos_Manutencao_Indices"
                    Procedures.Informacao_Tabelas(Me, "TBL_CONTRATOS_GESTAO_INDICES", "SEL_CONTRATOS_GESTAO_INDICES")
                Case "frm_Grade_Tributaria_Grade_Tributaria"
                    Procedures.Informacao_Tabelas(Me, "TBL_GRADE_TRIBUTARIA", "SEL_GRADE_TRIBUTARIA")
                Case "frm_Fracionamento_Entrada_Produto_Saida"
                    Procedures.Informacao_Tabelas(Me, "TBL_FRACIONAMENTO_PRODUCAO_SAIDA", "SEL_FRACIONAMENTO_PRODUCAO_SAIDA")
                Case "frm_CME_EnquadramentoIPI"
                    Procedures.Informacao_Tabelas(Me, "TBL_IPI_ENQUADRAMENTO", "SEL_IPI_ENQUADRAMENTO")
                Case "frm_Materiais_CEST"
                    Procedures.Informacao_Tabelas(Me, "TBL_MATERIAIS_CEST", "SEL_MATERIAIS_CEST")
                Case "frm_CME_Anexo"
                    ' This case passes two TBL_ names instead of a TBL_/SEL_ pair.
                    Procedures.Informacao_Tabelas(Me, "TBL_CME", "TBL_CME_ANEXO")
                Case "frmSituacaoTitulos", "frm_Financeiro_Baixa_TitulosSituacaoTitulo"
                    ' This case passes a SEL_ name as the first argument and leaves the second
                    ' empty.
                    Procedures.Informacao_Tabelas(Me, "SEL_FINANCEIRO_SITUACAO_TITULO", "")
                Case "frm_Materiais_Classificacao_Classificacao_Item", "frm_Materiais_Classificacao_Item_Classificacao_Item"
                    Procedures.Informacao_Tabelas(Me, "TBL_MATERIAIS_CLASSIFICACAO_ITEM", "SEL_MATERIAIS_CLASSIFICACAO_ITEM")
                ' These two callers use the same warehouse table as the large group above but pass
                ' an empty second argument. They are a separate group, so no name in the earlier
                ' list matches them first.
                Case "frm_Atualiza_Almoxarifado_Item", "frm_Atualiza_Almoxarifado_Item_Destino"
                    Procedures.Informacao_Tabelas(Me, "TBL_MATERIAIS_ALMOXARIFADO", "")
            End Select

        Catch ex As Exception
            ' The reported text is the exception message followed by a line naming this handler,
            ' obtained through reflection. The form's own Name is passed as the second argument,
            ' so one log entry identifies both the form and the event.
            Call Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
