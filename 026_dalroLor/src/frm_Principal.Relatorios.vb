''' <summary>
''' The report screens the menu opens: each menu item assigns a new instance of its report form
''' (frm_Rel_Faturamento, frm_Rel_Financeiro...) to its own field and hands it to
''' CentraMDIFilho_Relatorio, and the search screens fill that report's filters through the same
''' field. These are the fields the handlers assign that frm_Principal.17, .24 and .25 do not declare.
''' </summary>
Partial Public Class frm_Principal

    ' The container the designer creates the menu images, error provider and timer in.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Disposes the components container only when called with disposing True. The base form's own
    ''' release then runs in every case.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' components stays Nothing when no designer component was created, hence the check.
            ' With disposing False, only the base call runs.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is disposed even if a component throws while
            ' being disposed.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ' The values a report screen sets before calling Centra_Relatorio, which hands them to the
    ' report's formula fields (DT_INICIAL, X_SINTETICO, NR_BOLETIM...) and to the layout name.
    Public Ds_Nome_Relatorio As String = ""
    ''' <summary>
    ''' Unlike the Shared report form fields below, these values are instance fields, reached
    ''' through a frm_Principal instance. Each starts as an empty string.
    ''' </summary>
    Public Dt_Inicial_Relatorios As String = ""
    Public Dt_Final_Relatorios As String = ""
    ''' <summary>
    ''' Kept as text like the rest of this group; nothing here converts it to a Boolean.
    ''' </summary>
    Public X_Sintetico_Relatorios As String = ""
    Public Nr_Boletim As String = ""
    Public Nr_Pagina_Relatorios As String = ""
    Public Nr_Livro_Inventario As String = ""
    Public Ds_Valor_Filtro_Inventario As String = ""
    Public cd_Classificacao_Filtro As String = ""
    ''' <summary>
    ''' Interest and fine percentages are also held as strings, so any numeric parsing happens
    ''' wherever they are read.
    ''' </summary>
    Public Pr_Juros_Relatorios As String = ""
    Public Pr_Multa_Relatorios As String = ""
    Public Nr_Grau_Inadimplencia_Relatorios As String = ""
    ''' <summary>
    ''' Competence dates for the cost reports, kept as text like the period dates above.
    ''' </summary>
    Public Dt_Competencia_Custo As String = ""
    Public Dt_Competencia_Baixa_Custo As String = ""

    ''' <summary>
    ''' Shared fields belong to the class rather than to any one frm_Principal instance, so each
    ''' report has a single slot for the whole application. Each is Nothing until it is first
    ''' assigned, and assigning a new instance replaces the previous reference.
    ''' </summary>
    Public Shared frm_Rel_Cadastros_Contatos_Aniversario As frm_Rel_Cadastros
    Public Shared frm_Rel_Cadastros_Entidades_Aniversario As frm_Rel_Cadastros
    Public Shared frm_Rel_Cadastros_Entidades_Clientes_Cidade As frm_Rel_Cadastros
    Public Shared frm_Rel_Cadastros_Entidades_Clientes_Estado_UF As frm_Rel_Cadastros
    Public Shared frm_Rel_Cadastros_Entidades_Clientes_Melhor_Dia As frm_Rel_Cadastros
    Public Shared frm_Rel_Cadastros_Entidades_Clientes_Origem As frm_Rel_Cadastros
    Public Shared frm_Rel_Cadastros_Entidades_Clientes_Tipo As frm_Rel_Cadastros
    Public Shared frm_Rel_Cadastros_Entidades_Clientes_Vendedor As frm_Rel_Cadastros
    Public Shared frm_Rel_Cadastros_Entidades_Fornecedores As frm_Rel_Cadastros
    Public Shared frm_Rel_Cadastros_Entidades_Funcionarios As frm_Rel_Cadastros
    Public Shared frm_Rel_Cadastros_Entidades_Grafico_CPF_CNPJ As frm_Rel_Cadastros
    Public Shared frm_Rel_Cadastros_Entidades_Mala_Direta As frm_Rel_Cadastros
    Public Shared frm_Rel_Cadastros_Entidades_Todos As frm_Rel_Cadastros
    Public Shared frm_Rel_Cadastros_Entidades_Transportadores As frm_Rel_Cadastros
    Public Shared frm_Rel_Cadastros_Entidades_Vendedores As frm_Rel_Cadastros
    Public Shared frm_Rel_Cadastros_Usuarios_Cadastro As frm_Rel_Cadastros
    Public Shared frm_Rel_Cadastros_Usuarios_Permissoes As frm_Rel_Cadastros
    ''' <summary>
    ''' Purchase report screens, all typed frm_Rel_Compras. Each report has its own field, so two
    ''' reports of the same type never share one instance.
    ''' </summary>
    Public Shared frm_Rel_Compras_Centro_Custo As frm_Rel_Compras
    Public Shared frm_Rel_Compras_CFOP As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Comparativo As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Data_Entrada_Produto As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Documento As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Estado_UF As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Filial As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Fornecedor As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Grupo As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Impostos As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Impostos_Conta_Contabil As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Margem As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Ordem_de_Compra_Comprador As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Ordem_de_Compra_Controle_Parcial As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Ordem_de_Compra_Data_Prevista As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Ordem_de_Compra_Prazo_Entrega As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Outras_Entradas_EstadoUF As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Peso As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Produto As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Qualificacao_Fornecedor As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Solicitacao_Produto As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Solicitacao_Status As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Solicitacao_TRF As frm_Rel_Compras
    Public Shared frm_Rel_Compras_SubGrupo As frm_Rel_Compras
    Public Shared frm_Rel_Compras_Tipo_Item As frm_Rel_Compras
    ''' <summary>
    ''' Accounting report screens. The MOD2 and MOD3 variants are separate fields of the same type,
    ''' so each layout variant keeps its own instance.
    ''' </summary>
    Public Shared frm_Rel_Contabil_Balancete_Conta As frm_Rel_Contabil
    Public Shared frm_Rel_Contabil_Balancete_Mensal As frm_Rel_Contabil
    Public Shared frm_Rel_Contabil_Custos_Centro_Classificacao As frm_Rel_Contabil
    Public Shared frm_Rel_Contabil_Custos_Centro_Classificacao_MOD2 As frm_Rel_Contabil
    Public Shared frm_Rel_Contabil_Custos_Centro_Custos As frm_Rel_Contabil
    Public Shared frm_Rel_Contabil_Custos_Centro_Custos_MOD2 As frm_Rel_Contabil
    Public Shared frm_Rel_Contabil_Custos_Centro_Custos_Veiculo As frm_Rel_Contabil
    Public Shared frm_Rel_Contabil_Custos_Conta_Gerencial As frm_Rel_Contabil
    Public Shared frm_Rel_Contabil_Custos_Conta_Gerencial_MOD2 As frm_Rel_Contabil
    Public Shared frm_Rel_Contabil_Custos_Conta_Gerencial_MOD3 As frm_Rel_Contabil
    Public Shared frm_Rel_Contabil_Custos_Mapa_Gerencial As frm_Rel_Contabil
    Public Shared frm_Rel_Contabil_Custos_Mapa_Gerencial_MOD2 As frm_Rel_Contabil
    Public Shared frm_Rel_Contabil_Custos_Orcado_Versus_Realizado As frm_Rel_Contabil
    Public Shared frm_Rel_Contabil_DRE As frm_Rel_Contabil
    Public Shared frm_Rel_Contabil_Lcto_Contabil_Data As frm_Rel_Contabil
    Public Shared frm_Rel_Contabil_Lcto_Contabil_Entidade As frm_Rel_Contabil
    ''' <summary>
    ''' Billing report screens, all typed frm_Rel_Faturamento. Being Public Shared, any screen can
    ''' reach them as frm_Principal.&lt;field&gt; without holding a reference to the main form.
    ''' </summary>
    Public Shared frm_Rel_Faturamento_Canceladas As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Canceladas_Motivo_Cancelamento As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cargas As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Carteira As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_CFOP As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_CFOP_Produto As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_CFOP_SubGrupo As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cidade As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cliente As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Comissoes_Faturamento As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Comissoes_Faturamento_Vendedor_Indicador As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Comissoes_Faturamento_X_Recebimento As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Comissoes_Recebimento As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Comissoes_Recebimento_Vendedor_Indicador As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Comissoes_Tabela_Preco As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Conferencia As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Confirmacao_Impressao_Entrega As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Contratos_Cabecalho As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Contratos_Detalhamento As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Contratos_Gestao_Cliente As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Contratos_Gestao_Valores As frm_Rel_Faturamento
    ''' <summary>
    ''' The fiscal coupon variants of the billing reports use the same frm_Rel_Faturamento type as
    ''' their invoice counterparts but are held in separate fields.
    ''' </summary>
    Public Shared frm_Rel_Faturamento_Cupom_Cancelado_Documento As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_Carteira As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_CFOP As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_CFOP_Produto As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_CFOP_SubGrupo As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_Cidade As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_Cliente As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_Conferencia As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_CPF_Cliente As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_Documento As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_Documento_Item As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_Filial As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_Forma_de_Pagamento As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_Grupo As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_Impressora As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_Maior_Preco As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_Margem As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_Menor_Preco As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_Peso As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_Produto As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_Produto_Promocao As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_ReducaoZ As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_ReducaoZ_Espelho As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_Regiao As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_SubGrupo As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_UF_Estado As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_UF_Estado_por_Produto As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_Veiculo As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_Vendedor As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_Vendedor_Comissao_Descontos As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_Vendedor_Dois As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Cupom_Fiscal_Visitas As frm_Rel_Faturamento
    ''' <summary>
    ''' The ABC curve reports come in quantity and value pairs, one field for each, so the two can
    ''' be open at once with different filters.
    ''' </summary>
    Public Shared frm_Rel_Faturamento_Curva_ABC As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Curva_ABC_Grupo_Qtde As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Curva_ABC_Grupo_Valor As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Curva_ABC_Marca_Qtde As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Curva_ABC_Marca_Valor As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Curva_ABC_Qtde As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Curva_ABC_SubGrupo_Qtde As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Curva_ABC_SubGrupo_Valor As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Curva_ABC_Valor As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Documento As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Documento_Item As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Forma_de_Pagamento As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Fornecedor_Principal As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Graficos_Faturamento_Cidade As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Graficos_Faturamento_Grupo As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Graficos_Faturamento_Marca As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Graficos_Faturamento_Produto As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Graficos_Faturamento_SubGrupo As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Graficos_Faturamento_UF_Estado As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Grupo As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Historico_de_Movimentacao_Cliente_Com_Movimento As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Historico_de_Movimentacao_Cliente_Sem_Movimento As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_ISS_Municipio As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_ISS_Municipio_Mod2 As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Listagem_Seguradora As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Maior_Preco As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Mapas_Faturamento_Cliente As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Mapas_Faturamento_Conferencia As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Mapas_Faturamento_Produto As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Mapas_Faturamento_Vendedor As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Marca As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Margem As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Menor_Preco As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Metas_Venda_Analise_Comissoes As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Metas_Venda_Analise_Grupo As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Metas_Venda_Analise_Produto As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Metas_Venda_Analise_SubGrupo As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Metas_Venda_Grupo As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Metas_Venda_Produto As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Metas_Venda_SubGrupo As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Metas_Venda_Vendedor As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Montagem_Carga_Comissao As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_NCM As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Numeros_Serie As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Orcamentos_Cliente As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Orcamentos_Desconto_Autorizado As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Orcamentos_Produto As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Orcamentos_Status As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Orcamentos_Vendedor As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Ordem_de_Servico_Carteira As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Ordem_de_Servico_Cliente As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Ordem_de_Servico_DtEmissao As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Ordem_de_Servico_DtEntrega As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Ordem_de_Servico_Produto As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Ordem_de_Servico_Status As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Ordem_de_Servico_Tecnico_Hora As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Ordem_de_Servico_Tipo_Atendimento As frm_Rel_Faturamento
    ''' <summary>
    ''' Order reports. Their fields sit beside those of the budgets, service orders and pre-sales,
    ''' all typed frm_Rel_Faturamento.
    ''' </summary>
    Public Shared frm_Rel_Faturamento_Pedidos_Cargas As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Pedidos_Carteira As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Pedidos_Cidade As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Pedidos_Cliente As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Pedidos_Data_de_Emissao As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Pedidos_Data_de_Entrega As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Pedidos_Forma_Pagamento As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Pedidos_Mapa_Cliente As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Pedidos_Mapa_Produto As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Pedidos_Mapa_Vendedor As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Pedidos_Natureza_Estoque As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Pedidos_Produto As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Pedidos_Regiao As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Pedidos_Status As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Pedidos_Tipo_Embalagem As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Pedidos_Tipo_Pedido As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Pedidos_Vendedor As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Pedidos_Vendedor_Cabecalho As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Peso As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Pre_Venda_Carteira As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Pre_Venda_Cliente As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Pre_Venda_FrPagto As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Pre_Venda_Produto As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Pre_Venda_Status As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Pre_Venda_Vendedor As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Produto As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Produto_Pessoas_Autorizadas As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Produto_Promocao As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Regiao As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_SubGrupo As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Sugestao_Compra As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Sugestao_Compra_Mod2 As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Tipo As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_UF_Estado As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_UF_Estado_por_Produto As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Veiculo As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Vendedor As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Vendedor_Comissao_Descontos As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Vendedor_Dois As frm_Rel_Faturamento
    Public Shared frm_Rel_Faturamento_Visitas As frm_Rel_Faturamento
    ''' <summary>
    ''' Financial report screens, all typed frm_Rel_Financeiro, with one field per report.
    ''' </summary>
    Public Shared frm_Rel_Financeiro_Adiantamentos_Entidade As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Adiantamentos_Recebimento As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Balancete_Gerencial_Emmpresa As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Cheques_Emitidos_Data_Bom_Para As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Cheques_Emitidos_Data_de_Lancamento As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Cheques_Emitidos_Entidade As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Cheques_Recebidos_Data_Bom_Para As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Cheques_Recebidos_Data_Bom_Para_Movimentacao As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Cheques_Recebidos_Data_de_Lancamento As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Cheques_Recebidos_Entidade As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Pagar_Carteira As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Pagar_Centro_Custo As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Pagar_Conta_Gerencial As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Pagar_Moeda As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Receber_Carta_Cobranca_Modelo1 As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Receber_Carta_Cobranca_Modelo2 As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Receber_Carteira_Modelo2 As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Receber_Carteira_Parcela As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Receber_Carteira_Parcela_Modelo2 As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Receber_Centro_Custo As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Receber_Cobranca_Convenio As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Receber_Conta_Gerencial As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Receber_Despesa_Cartao As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Receber_Forma_Pagamento_Modelo2 As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Contas_Receber_Regiao As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Extrato_Conta_Corrente_Conferencia_FrPagto As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Extrato_Conta_Corrente_Conta_Corrente_Layout3 As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Fluxo_Caixa_Previsto_Carteira_Mod2 As frm_Rel_Financeiro
    ''' <summary>
    ''' The ledger reports each have their own field, so the payable and receivable forms and their
    ''' simplified and advance versions are separate instances.
    ''' </summary>
    Public Shared frm_Rel_Financeiro_Livro_Duplicatas_APagar As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Livro_Duplicatas_AReceber As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Livro_Razao_Duplicatas_APagar As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Livro_Razao_Duplicatas_APagar_Adiantamentos As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Livro_Razao_Duplicatas_APagar_Simplificado As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Livro_Razao_Duplicatas_AReceber As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Livro_Razao_Duplicatas_AReceber_Adiantamentos As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Livro_Razao_Duplicatas_AReceber_Simplificado As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Pagamentos_Descontos_Obtidos As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Pagamentos_Juros_Pagos As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Projecoes_DtVencimento As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Projecoes_Entidade As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Projecoes_Previsto_Realizado As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Projecoes_Vendedor As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Recebimentos_Cobranca_Convenio As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Recebimentos_Descontos_Concedidos As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Recebimentos_Juros_Recebidos As frm_Rel_Financeiro
    Public Shared frm_Rel_Financeiro_Recebimentos_Regiao As frm_Rel_Financeiro
    ''' <summary>
    ''' Fiscal report screens, all typed frm_Rel_Fiscal, covering entries, exits and the two
    ''' combined.
    ''' </summary>
    Public Shared frm_Rel_Fiscal_Entradas_CFOP As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Entradas_CFOPProduto As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Entradas_Cidade As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Entradas_Data As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Entradas_DIPJ_Entidade As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Entradas_DIPJProduto As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Entradas_Documento As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Entradas_Documento_Detalhado As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Entradas_Documento_Natureza As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Entradas_DtProduto As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Entradas_Entidade As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Entradas_Entidade_Extrato_IR As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Entradas_Saidas_CFOP As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Entradas_Saidas_CFOPProduto As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Entradas_Saidas_Cidade As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Entradas_Saidas_Data As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Entradas_Saidas_DIPJEntidade As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Entradas_Saidas_DIPJProduto As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Entradas_Saidas_Documento As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Entradas_Saidas_Documento_Natureza As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Entradas_Saidas_DocumentoDetalhado As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Entradas_Saidas_DtProduto As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Entradas_Saidas_Entidade As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Saidas_CFOP As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Saidas_CFOPProduto As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Saidas_Cidade As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Saidas_Data As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Saidas_DIPJEntidade As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Saidas_DIPJProduto As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Saidas_Documento As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Saidas_Documento_Detalhado As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Saidas_Documento_Natureza As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Saidas_DtProduto As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Saidas_Entidade As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Saidas_Policia_Civil As frm_Rel_Fiscal
    Public Shared frm_Rel_Fiscal_Saidas_Retencoes As frm_Rel_Fiscal
    ''' <summary>
    ''' Materials and stock report screens, all typed frm_Rel_Materiais.
    ''' </summary>
    Public Shared frm_Rel_Materiais_Cadastros_Ficha_Tecnica As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Cadastros_Material As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Cadastros_Material_Agregado As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Cadastros_Material_Fornecedor As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Cadastros_Material_Fornecedor_Detalhamento As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Cadastros_Material_Historico_Preco_Markup As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Cadastros_Material_Historico_Preco_Valor_Venda As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Cadastros_Precos_Venda As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Controle_Entrega_Extrato As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Controle_Entrega_Saldos As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Estoque_Geral_Almoxarifado As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Estoque_Geral_Empresa As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Estoque_Geral_Estoque_Minimo As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Estoque_Geral_Grupo As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Estoque_Geral_Lista_Preco As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Estoque_Geral_Minimo_Maximo As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Estoque_Geral_SubGrupo As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Estoque_Movimentacao_Almoxarifado As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Estoque_Movimentacao_Almoxarifado_Mod2 As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Estoque_Movimentacao_Almoxarifado_Transferencia As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Estoque_Movimentacao_Empresa As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Estoque_Movimentacao_Entidade As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Estoque_Movimentacao_Entidade_Layout_2 As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Estoque_Movimentacao_GiroEstoque As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Estoque_Movimentacao_Grupo As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Estoque_Movimentacao_Livro_Movimentacao As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Estoque_Movimentacao_Lote As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Estoque_Movimentacao_Produto As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Estoque_Movimentacao_SubGrupo As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Estoque_Sem_Movimentacao_Produto As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Fracionamento_Conferencia As frm_Rel_Materiais
    ''' <summary>
    ''' Inventory reports. Nr_Livro_Inventario and Ds_Valor_Filtro_Inventario above are the instance
    ''' values named for them.
    ''' </summary>
    Public Shared frm_Rel_Materiais_Inventario_Empresa As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Inventario_Grupo As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Inventario_Marca As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Inventario_NCM As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Inventario_SubGrupo As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Livro_Movimentacao_Produtos_LMP_Entradas As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Livro_Movimentacao_Produtos_LMP_Saidas As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Lotes_Data_Vencimento As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Ordem_Producao_Cliente As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Ordem_Producao_Data_Entrada As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Ordem_Producao_Data_Entrega As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Ordem_Producao_Produto As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Promocao As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Promocao_Marca As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Promocao_SubGrupo As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Requisicoes_Centro_Custo As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Requisicoes_Cliente As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Requisicoes_Conta_Gerencial As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Requisicoes_Data_Emissao As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Requisicoes_Funcionario As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Requisicoes_Produto As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Requisicoes_Status As frm_Rel_Materiais
    Public Shared frm_Rel_Materiais_Requisicoes_Vendedor As frm_Rel_Materiais
    ''' <summary>
    ''' The only field typed frm_Rel_NFe.
    ''' </summary>
    Public Shared frm_Rel_NFe_Status As frm_Rel_NFe

End Class
