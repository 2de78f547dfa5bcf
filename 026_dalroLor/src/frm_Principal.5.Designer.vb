Partial Class frm_Principal
    Inherits System.Windows.Forms.Form

    'Observação: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart8()
        Me.mnu_Financeiro_Relatorios_Pagamentos_Juros_Pagos.Name = "mnu_Financeiro_Relatorios_Pagamentos_Juros_Pagos"
        Me.mnu_Financeiro_Relatorios_Pagamentos_Juros_Pagos.Size = New System.Drawing.Size(212, 26)
        Me.mnu_Financeiro_Relatorios_Pagamentos_Juros_Pagos.Tag = "frm_Rel_Financeiro_Pagamentos_Juros_Pagos"
        Me.mnu_Financeiro_Relatorios_Pagamentos_Juros_Pagos.Text = "Juros Pagos"
        '
        'mnu_Financeiro_Relatorios_Recebimentos
        '
        Me.mnu_Financeiro_Relatorios_Recebimentos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Relatorios_Recebimentos_Cliente, Me.mnu_Financeiro_Relatorios_Recebimentos_DataDeRecebimento, Me.mnu_Financeiro_Relatorios_Recebimentos_Carteira, Me.mnu_Financeiro_Relatorios_Recebimentos_Moeda, Me.mnu_Financeiro_Relatorios_Recebimentos_ContaContabil, Me.mnu_Financeiro_Relatorios_Recebimentos_Cobranca_Convenio, Me.mnu_Financeiro_Relatorios_Recebimentos_Descontos_Concedidos, Me.mnu_Financeiro_Relatorios_Recebimentos_Juros_Recebidos, Me.mnu_Financeiro_Relatorios_Recebimentos_Regiao, Me.QuitaçãoDeDébitosAnualToolStripMenuItem})
        Me.mnu_Financeiro_Relatorios_Recebimentos.Name = "mnu_Financeiro_Relatorios_Recebimentos"
        Me.mnu_Financeiro_Relatorios_Recebimentos.Size = New System.Drawing.Size(304, 26)
        Me.mnu_Financeiro_Relatorios_Recebimentos.Text = "Recebimentos"
        '
        'mnu_Financeiro_Relatorios_Recebimentos_Cliente
        '
        Me.mnu_Financeiro_Relatorios_Recebimentos_Cliente.Name = "mnu_Financeiro_Relatorios_Recebimentos_Cliente"
        Me.mnu_Financeiro_Relatorios_Recebimentos_Cliente.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_Recebimentos_Cliente.Tag = "frm_Rel_Financeiro_Recebimentos_Cliente"
        Me.mnu_Financeiro_Relatorios_Recebimentos_Cliente.Text = "Cliente"
        '
        'mnu_Financeiro_Relatorios_Recebimentos_DataDeRecebimento
        '
        Me.mnu_Financeiro_Relatorios_Recebimentos_DataDeRecebimento.Name = "mnu_Financeiro_Relatorios_Recebimentos_DataDeRecebimento"
        Me.mnu_Financeiro_Relatorios_Recebimentos_DataDeRecebimento.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_Recebimentos_DataDeRecebimento.Tag = "frm_Rel_Financeiro_Recebimentos_DtRecebimento"
        Me.mnu_Financeiro_Relatorios_Recebimentos_DataDeRecebimento.Text = "Data de Recebimento"
        '
        'mnu_Financeiro_Relatorios_Recebimentos_Carteira
        '
        Me.mnu_Financeiro_Relatorios_Recebimentos_Carteira.Name = "mnu_Financeiro_Relatorios_Recebimentos_Carteira"
        Me.mnu_Financeiro_Relatorios_Recebimentos_Carteira.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_Recebimentos_Carteira.Tag = "frm_Rel_Financeiro_Recebimentos_Carteira"
        Me.mnu_Financeiro_Relatorios_Recebimentos_Carteira.Text = "Carteira"
        '
        'mnu_Financeiro_Relatorios_Recebimentos_Moeda
        '
        Me.mnu_Financeiro_Relatorios_Recebimentos_Moeda.Name = "mnu_Financeiro_Relatorios_Recebimentos_Moeda"
        Me.mnu_Financeiro_Relatorios_Recebimentos_Moeda.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_Recebimentos_Moeda.Tag = "frm_Rel_Financeiro_Recebimentos_Moeda"
        Me.mnu_Financeiro_Relatorios_Recebimentos_Moeda.Text = "Moeda"
        '
        'mnu_Financeiro_Relatorios_Recebimentos_ContaContabil
        '
        Me.mnu_Financeiro_Relatorios_Recebimentos_ContaContabil.Name = "mnu_Financeiro_Relatorios_Recebimentos_ContaContabil"
        Me.mnu_Financeiro_Relatorios_Recebimentos_ContaContabil.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_Recebimentos_ContaContabil.Tag = "frm_Rel_Financeiro_Recebimentos_Conta_Contabil"
        Me.mnu_Financeiro_Relatorios_Recebimentos_ContaContabil.Text = "Conta Contábil"
        '
        'mnu_Financeiro_Relatorios_Recebimentos_Cobranca_Convenio
        '
        Me.mnu_Financeiro_Relatorios_Recebimentos_Cobranca_Convenio.Name = "mnu_Financeiro_Relatorios_Recebimentos_Cobranca_Convenio"
        Me.mnu_Financeiro_Relatorios_Recebimentos_Cobranca_Convenio.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_Recebimentos_Cobranca_Convenio.Tag = "frm_Rel_Financeiro_Recebimentos_Cobranca_Convenio"
        Me.mnu_Financeiro_Relatorios_Recebimentos_Cobranca_Convenio.Text = "Cobrança de Convênios"
        '
        'mnu_Financeiro_Relatorios_Recebimentos_Descontos_Concedidos
        '
        Me.mnu_Financeiro_Relatorios_Recebimentos_Descontos_Concedidos.Name = "mnu_Financeiro_Relatorios_Recebimentos_Descontos_Concedidos"
        Me.mnu_Financeiro_Relatorios_Recebimentos_Descontos_Concedidos.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_Recebimentos_Descontos_Concedidos.Tag = "frm_Rel_Financeiro_Recebimentos_Descontos_Concedidos"
        Me.mnu_Financeiro_Relatorios_Recebimentos_Descontos_Concedidos.Text = "Descontos Concedidos"
        '
        'mnu_Financeiro_Relatorios_Recebimentos_Juros_Recebidos
        '
        Me.mnu_Financeiro_Relatorios_Recebimentos_Juros_Recebidos.Name = "mnu_Financeiro_Relatorios_Recebimentos_Juros_Recebidos"
        Me.mnu_Financeiro_Relatorios_Recebimentos_Juros_Recebidos.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_Recebimentos_Juros_Recebidos.Tag = "frm_Rel_Financeiro_Recebimentos_Juros_Recebidos"
        Me.mnu_Financeiro_Relatorios_Recebimentos_Juros_Recebidos.Text = "Juros Recebidos"
        '
        'mnu_Financeiro_Relatorios_Recebimentos_Regiao
        '
        Me.mnu_Financeiro_Relatorios_Recebimentos_Regiao.Name = "mnu_Financeiro_Relatorios_Recebimentos_Regiao"
        Me.mnu_Financeiro_Relatorios_Recebimentos_Regiao.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_Relatorios_Recebimentos_Regiao.Tag = "frm_Rel_Financeiro_Recebimentos_Regiao"
        Me.mnu_Financeiro_Relatorios_Recebimentos_Regiao.Text = "Região"
        '
        'QuitaçãoDeDébitosAnualToolStripMenuItem
        '
        Me.QuitaçãoDeDébitosAnualToolStripMenuItem.Name = "QuitaçãoDeDébitosAnualToolStripMenuItem"
        Me.QuitaçãoDeDébitosAnualToolStripMenuItem.Size = New System.Drawing.Size(303, 26)
        Me.QuitaçãoDeDébitosAnualToolStripMenuItem.Text = "Declaração de Quitação de Débitos"
        '
        'mnu_Financeiro_Relatorios_Pagamentos_Recebimentos
        '
        Me.mnu_Financeiro_Relatorios_Pagamentos_Recebimentos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Relatorios_Pagamentos_Recebimentos_Cliente, Me.mnu_Financeiro_Relatorios_Pagamentos_Recebimentos_Data, Me.mnu_CentroCusto_Competencia})
        Me.mnu_Financeiro_Relatorios_Pagamentos_Recebimentos.Name = "mnu_Financeiro_Relatorios_Pagamentos_Recebimentos"
        Me.mnu_Financeiro_Relatorios_Pagamentos_Recebimentos.Size = New System.Drawing.Size(304, 26)
        Me.mnu_Financeiro_Relatorios_Pagamentos_Recebimentos.Text = "Pagamentos / Recebimentos"
        '
        'mnu_Financeiro_Relatorios_Pagamentos_Recebimentos_Cliente
        '
        Me.mnu_Financeiro_Relatorios_Pagamentos_Recebimentos_Cliente.Name = "mnu_Financeiro_Relatorios_Pagamentos_Recebimentos_Cliente"
        Me.mnu_Financeiro_Relatorios_Pagamentos_Recebimentos_Cliente.Size = New System.Drawing.Size(284, 26)
        Me.mnu_Financeiro_Relatorios_Pagamentos_Recebimentos_Cliente.Tag = "frm_Rel_Financeiro_Pagamentos_Recebimentos_Cliente"
        Me.mnu_Financeiro_Relatorios_Pagamentos_Recebimentos_Cliente.Text = "Cliente"
        '
        'mnu_Financeiro_Relatorios_Pagamentos_Recebimentos_Data
        '
        Me.mnu_Financeiro_Relatorios_Pagamentos_Recebimentos_Data.Name = "mnu_Financeiro_Relatorios_Pagamentos_Recebimentos_Data"
        Me.mnu_Financeiro_Relatorios_Pagamentos_Recebimentos_Data.Size = New System.Drawing.Size(284, 26)
        Me.mnu_Financeiro_Relatorios_Pagamentos_Recebimentos_Data.Tag = "frm_Rel_Financeiro_Pagamentos_Recebimentos_Data"
        Me.mnu_Financeiro_Relatorios_Pagamentos_Recebimentos_Data.Text = "Data"
        '
        'mnu_CentroCusto_Competencia
        '
        Me.mnu_CentroCusto_Competencia.Name = "mnu_CentroCusto_Competencia"
        Me.mnu_CentroCusto_Competencia.Size = New System.Drawing.Size(284, 26)
        Me.mnu_CentroCusto_Competencia.Tag = "frm_Rel_Financeiro_Pagamentos_Recebimentos_CentroCusto"
        Me.mnu_CentroCusto_Competencia.Text = "Centro de Custo - Competência"
        '
        'mnu_Financeiro_Relatorios_Projecoes
        '
        Me.mnu_Financeiro_Relatorios_Projecoes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Relatorios_Projecoes_DataDeVencimento, Me.mnu_Financeiro_Relatorios_Projecoes_Entidade, Me.mnu_Financeiro_Relatorios_Projecoes_Vendedor, Me.mnu_Financeiro_Relatorios_Projecoes_Previsto_Realizado})
        Me.mnu_Financeiro_Relatorios_Projecoes.Name = "mnu_Financeiro_Relatorios_Projecoes"
        Me.mnu_Financeiro_Relatorios_Projecoes.Size = New System.Drawing.Size(304, 26)
        Me.mnu_Financeiro_Relatorios_Projecoes.Text = "Projeções"
        '
        'mnu_Financeiro_Relatorios_Projecoes_DataDeVencimento
        '
        Me.mnu_Financeiro_Relatorios_Projecoes_DataDeVencimento.Name = "mnu_Financeiro_Relatorios_Projecoes_DataDeVencimento"
        Me.mnu_Financeiro_Relatorios_Projecoes_DataDeVencimento.Size = New System.Drawing.Size(214, 26)
        Me.mnu_Financeiro_Relatorios_Projecoes_DataDeVencimento.Tag = "frm_Rel_Financeiro_Projecoes_DtVencimento"
        Me.mnu_Financeiro_Relatorios_Projecoes_DataDeVencimento.Text = "Data de Vencimento"
        '
        'mnu_Financeiro_Relatorios_Projecoes_Entidade
        '
        Me.mnu_Financeiro_Relatorios_Projecoes_Entidade.Name = "mnu_Financeiro_Relatorios_Projecoes_Entidade"
        Me.mnu_Financeiro_Relatorios_Projecoes_Entidade.Size = New System.Drawing.Size(214, 26)
        Me.mnu_Financeiro_Relatorios_Projecoes_Entidade.Tag = "frm_Rel_Financeiro_Projecoes_Entidade"
        Me.mnu_Financeiro_Relatorios_Projecoes_Entidade.Text = "Entidade"
        '
        'mnu_Financeiro_Relatorios_Projecoes_Vendedor
        '
        Me.mnu_Financeiro_Relatorios_Projecoes_Vendedor.Name = "mnu_Financeiro_Relatorios_Projecoes_Vendedor"
        Me.mnu_Financeiro_Relatorios_Projecoes_Vendedor.Size = New System.Drawing.Size(214, 26)
        Me.mnu_Financeiro_Relatorios_Projecoes_Vendedor.Tag = "frm_Rel_Financeiro_Projecoes_Vendedor"
        Me.mnu_Financeiro_Relatorios_Projecoes_Vendedor.Text = "Vendedor"
        '
        'mnu_Financeiro_Relatorios_Projecoes_Previsto_Realizado
        '
        Me.mnu_Financeiro_Relatorios_Projecoes_Previsto_Realizado.Name = "mnu_Financeiro_Relatorios_Projecoes_Previsto_Realizado"
        Me.mnu_Financeiro_Relatorios_Projecoes_Previsto_Realizado.Size = New System.Drawing.Size(214, 26)
        Me.mnu_Financeiro_Relatorios_Projecoes_Previsto_Realizado.Tag = "frm_Rel_Financeiro_Projecoes_Previsto_Realizado"
        Me.mnu_Financeiro_Relatorios_Projecoes_Previsto_Realizado.Text = "Previsto x Realizado"
        '
        'ComissõesRecebimentosToolStripMenuItem
        '
        Me.ComissõesRecebimentosToolStripMenuItem.Name = "ComissõesRecebimentosToolStripMenuItem"
        Me.ComissõesRecebimentosToolStripMenuItem.Size = New System.Drawing.Size(290, 26)
        Me.ComissõesRecebimentosToolStripMenuItem.Text = "Comissões Recebimentos"
        '
        'EcommerceToolStripMenuItem
        '
        Me.EcommerceToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IntegraçãoToolStripMenuItem})
        Me.EcommerceToolStripMenuItem.Name = "EcommerceToolStripMenuItem"
        Me.EcommerceToolStripMenuItem.Size = New System.Drawing.Size(95, 21)
        Me.EcommerceToolStripMenuItem.Text = "Ecommerce"
        '
        'IntegraçãoToolStripMenuItem
        '
        Me.IntegraçãoToolStripMenuItem.Name = "IntegraçãoToolStripMenuItem"
        Me.IntegraçãoToolStripMenuItem.Size = New System.Drawing.Size(156, 26)
        Me.IntegraçãoToolStripMenuItem.Text = "Integração"
        '
        'PluggToStripMenuItem
        '
        Me.PluggToStripMenuItem.Name = "PluggToStripMenuItem"
        Me.PluggToStripMenuItem.Size = New System.Drawing.Size(72, 21)
        Me.PluggToStripMenuItem.Text = "PluggTo"
        '
        'MobileToolStripMenuItem
        '
        Me.MobileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IntegracaoMercosMobileToolStripMenu})
        Me.MobileToolStripMenuItem.Name = "MobileToolStripMenuItem"
        Me.MobileToolStripMenuItem.Size = New System.Drawing.Size(59, 21)
        Me.MobileToolStripMenuItem.Text = "Mobile"
        '
        'IntegracaoMercosMobileToolStripMenu
        '
        Me.IntegracaoMercosMobileToolStripMenu.Name = "IntegracaoMercosMobileToolStripMenu"
        Me.IntegracaoMercosMobileToolStripMenu.Size = New System.Drawing.Size(156, 26)
        Me.IntegracaoMercosMobileToolStripMenu.Text = "Integração"
        '
        'mnu_Estoque
        '
        Me.mnu_Estoque.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Estoque_Cadastros, Me.mnu_Estoque_Apuracao_Inventario_Terceiros, Me.mnu_Estoque_Consultas, Me.mnu_Estoque_Consultas_Rapida, Me.mnu_Estoque_ConsultaEstoquePorLote, Me.mnu_Estoque_ConsultaEstoque_Almoxarifado, Me.mnu_Estoque_Historico_Produtos, Me.mnu_Estoque_Controle_Entrega_Produtos, Me.mnu_Estoque_ConferenciaDeEntregaPDV, Me.mnu_Estoque_Conferencia_Estoque_Inventario, Me.mnu_Estoque_Contagem, Me.mnu_Estoque_Etiquetas, Me.mnu_Estoque_Estoque_Minimo_Filial, Me.mnu_Estoque_GradeTributaria, Me.mnu_Estoque_Industria, Me.mnu_Estoque_Indice_Venda_FrPagto, Me.mnu_Estoque_ProdutosEmPromocao_Nome, Me.mnu_Estoque_ProdutosEmPromocao, Me.mnu_Estoque_Requisicoes, Me.mnu_Estoque_Simulador_Venda, Me.mnu_Estoque_TabelaDePrecos, Me.mnu_Estoque_Transferencia_Almoxarifado, Me.mnu_Estoque_VisualizarEstoqueMinimo, Me.mnu_Estoque_Banco_Dados, Me.mnu_Estoque_Relatorios})
        Me.mnu_Estoque.Name = "mnu_Estoque"
        Me.mnu_Estoque.Size = New System.Drawing.Size(72, 21)
        Me.mnu_Estoque.Text = "&Estoque"
        '
        'mnu_Estoque_Cadastros
        '
        Me.mnu_Estoque_Cadastros.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Estoque_Cadastros_Almoxarifado, Me.CategoriasToolStripMenuItem, Me.mnu_Estoque_Cadastros_Classificacao, Me.ClassificaçãoItemToolStripMenuItem, Me.mnu_Estoque_Cadastros_Formas, Me.mnu_Estoque_Cadastros_FormasDispositivosDePesos, Me.mnu_Estoque_Cadastros_Fornecedor, Me.mnu_Estoque_Cadastros_Grupos, Me.GênerosToolStripMenuItem, Me.mnu_Estoque_Cadastros_Lotes, Me.mnu_Estoque_Cadastros_LocalizacaoDeEstoque, Me.mnu_Ponto_Retirada, Me.mnu_Estoque_Cadastros_NCM, Me.mnu_Estoque_Cadastros_NBS, Me.mnu_Estoque_Cadastros_Marcas, Me.mnu_Estoque_Cadastros_Medidas, Me.mnu_Estoque_Cadastros_Modelos, Me.mnu_Estoque_Cadastros_Produtos, Me.mnu_Estoque_Cadastros_Servicos, Me.mnu_Estoque_Cadastros_Setor, Me.mnu_Estoque_Cadastros_SubGrupos, Me.mnu_Estoque_Cadastros_Tabela_Consumo_Ficha_Tecnica, Me.mnu_Estoque_Cadastros_Tabela_Ordem_Producao, Me.mnu_Estoque_Cadastros_Tipos, Me.mnu_Estoque_Cadastros_Tipos_Servicos, Me.mnu_Estoque_Cadastros_TipoDeEmbalagem, Me.mnu_Estoque_Cadastros_TipoDeGarantia, Me.mnu_Estoque_Cadastros_Unidades, Me.ArmamentoToolStripMenuItem, Me.mnu_ClassificacaoTributariaIBSCBS, Me.CréditoPresumidoIBSCBSToolStripMenuItem})
        Me.mnu_Estoque_Cadastros.Name = "mnu_Estoque_Cadastros"
        Me.mnu_Estoque_Cadastros.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Estoque_Cadastros.Text = "Cadastros"
        '
        'mnu_Estoque_Cadastros_Almoxarifado
        '
        Me.mnu_Estoque_Cadastros_Almoxarifado.Name = "mnu_Estoque_Cadastros_Almoxarifado"
        Me.mnu_Estoque_Cadastros_Almoxarifado.Size = New System.Drawing.Size(432, 26)
        Me.mnu_Estoque_Cadastros_Almoxarifado.Tag = "frm_Materiais_Almoxarifado"
        Me.mnu_Estoque_Cadastros_Almoxarifado.Text = "Almoxarifado"
        '
        'CategoriasToolStripMenuItem
        '
        Me.CategoriasToolStripMenuItem.Name = "CategoriasToolStripMenuItem"
        Me.CategoriasToolStripMenuItem.Size = New System.Drawing.Size(432, 26)
        Me.CategoriasToolStripMenuItem.Tag = "FrmCategoriasMateriais"
        Me.CategoriasToolStripMenuItem.Text = "Categorias"
        '
        'mnu_Estoque_Cadastros_Classificacao
        '
        Me.mnu_Estoque_Cadastros_Classificacao.Name = "mnu_Estoque_Cadastros_Classificacao"
        Me.mnu_Estoque_Cadastros_Classificacao.Size = New System.Drawing.Size(432, 26)
        Me.mnu_Estoque_Cadastros_Classificacao.Tag = "frm_Materiais_Classificacao"
        Me.mnu_Estoque_Cadastros_Classificacao.Text = "Classificação"
        '
        'ClassificaçãoItemToolStripMenuItem
        '
        Me.ClassificaçãoItemToolStripMenuItem.Name = "ClassificaçãoItemToolStripMenuItem"
        Me.ClassificaçãoItemToolStripMenuItem.Size = New System.Drawing.Size(432, 26)
        Me.ClassificaçãoItemToolStripMenuItem.Tag = "frm_Materiais_Classificacao_Item"
        Me.ClassificaçãoItemToolStripMenuItem.Text = "Classificação Item"
        '
        'mnu_Estoque_Cadastros_Formas
        '
        Me.mnu_Estoque_Cadastros_Formas.Name = "mnu_Estoque_Cadastros_Formas"
        Me.mnu_Estoque_Cadastros_Formas.Size = New System.Drawing.Size(432, 26)
        Me.mnu_Estoque_Cadastros_Formas.Tag = "frm_Materiais_Formas"
        Me.mnu_Estoque_Cadastros_Formas.Text = "Formas"
        '
        'mnu_Estoque_Cadastros_FormasDispositivosDePesos
        '
        Me.mnu_Estoque_Cadastros_FormasDispositivosDePesos.Name = "mnu_Estoque_Cadastros_FormasDispositivosDePesos"
        Me.mnu_Estoque_Cadastros_FormasDispositivosDePesos.Size = New System.Drawing.Size(432, 26)
        Me.mnu_Estoque_Cadastros_FormasDispositivosDePesos.Tag = "frm_Materiais_Formas_Dispositivo_Peso"
        Me.mnu_Estoque_Cadastros_FormasDispositivosDePesos.Text = "Formas - Dispositivos de Pesos"
        '
        'mnu_Estoque_Cadastros_Fornecedor
        '
        Me.mnu_Estoque_Cadastros_Fornecedor.Name = "mnu_Estoque_Cadastros_Fornecedor"
        Me.mnu_Estoque_Cadastros_Fornecedor.Size = New System.Drawing.Size(432, 26)
        Me.mnu_Estoque_Cadastros_Fornecedor.Tag = "frm_Fornecedor"
        Me.mnu_Estoque_Cadastros_Fornecedor.Text = "Fornecedores"
        '
        'mnu_Estoque_Cadastros_Grupos
        '
        Me.mnu_Estoque_Cadastros_Grupos.Name = "mnu_Estoque_Cadastros_Grupos"
        Me.mnu_Estoque_Cadastros_Grupos.Size = New System.Drawing.Size(432, 26)
        Me.mnu_Estoque_Cadastros_Grupos.Tag = "frm_Materiais_Grupo"
        Me.mnu_Estoque_Cadastros_Grupos.Text = "Grupos"
        '
        'GênerosToolStripMenuItem
        '
        Me.GênerosToolStripMenuItem.Name = "GênerosToolStripMenuItem"
        Me.GênerosToolStripMenuItem.Size = New System.Drawing.Size(432, 26)
        Me.GênerosToolStripMenuItem.Tag = "frm_Materiais_Genero"
        Me.GênerosToolStripMenuItem.Text = "Gêneros"
        '
        'mnu_Estoque_Cadastros_Lotes
        '
        Me.mnu_Estoque_Cadastros_Lotes.Name = "mnu_Estoque_Cadastros_Lotes"
        Me.mnu_Estoque_Cadastros_Lotes.Size = New System.Drawing.Size(432, 26)
        Me.mnu_Estoque_Cadastros_Lotes.Tag = "frm_Lotes"
        Me.mnu_Estoque_Cadastros_Lotes.Text = "Lotes"
        '
        'mnu_Estoque_Cadastros_LocalizacaoDeEstoque
        '
        Me.mnu_Estoque_Cadastros_LocalizacaoDeEstoque.Name = "mnu_Estoque_Cadastros_LocalizacaoDeEstoque"
        Me.mnu_Estoque_Cadastros_LocalizacaoDeEstoque.Size = New System.Drawing.Size(432, 26)
        Me.mnu_Estoque_Cadastros_LocalizacaoDeEstoque.Tag = "frm_Materiais_Localizacao_Estoque"
        Me.mnu_Estoque_Cadastros_LocalizacaoDeEstoque.Text = "Localização de Estoque"
        '
        'mnu_Ponto_Retirada
        '
        Me.mnu_Ponto_Retirada.Name = "mnu_Ponto_Retirada"
        Me.mnu_Ponto_Retirada.Size = New System.Drawing.Size(432, 26)
        Me.mnu_Ponto_Retirada.Text = "Ponto de Retirada"
        '
        'mnu_Estoque_Cadastros_NCM
        '
        Me.mnu_Estoque_Cadastros_NCM.Name = "mnu_Estoque_Cadastros_NCM"
        Me.mnu_Estoque_Cadastros_NCM.Size = New System.Drawing.Size(432, 26)
        Me.mnu_Estoque_Cadastros_NCM.Tag = "frm_Materiais_NCM"
        Me.mnu_Estoque_Cadastros_NCM.Text = "NCM"
        '
        'mnu_Estoque_Cadastros_NBS
        '
        Me.mnu_Estoque_Cadastros_NBS.Name = "mnu_Estoque_Cadastros_NBS"
        Me.mnu_Estoque_Cadastros_NBS.Size = New System.Drawing.Size(432, 26)
        Me.mnu_Estoque_Cadastros_NBS.Tag = ""
        Me.mnu_Estoque_Cadastros_NBS.Text = "NBS"
        '
        'mnu_Estoque_Cadastros_Marcas
        '
        Me.mnu_Estoque_Cadastros_Marcas.Name = "mnu_Estoque_Cadastros_Marcas"
        Me.mnu_Estoque_Cadastros_Marcas.Size = New System.Drawing.Size(432, 26)
        Me.mnu_Estoque_Cadastros_Marcas.Tag = "frm_Materiais_Marca"
        Me.mnu_Estoque_Cadastros_Marcas.Text = "Marcas"
        '
        'mnu_Estoque_Cadastros_Medidas
        '
        Me.mnu_Estoque_Cadastros_Medidas.Name = "mnu_Estoque_Cadastros_Medidas"
        Me.mnu_Estoque_Cadastros_Medidas.Size = New System.Drawing.Size(432, 26)
        Me.mnu_Estoque_Cadastros_Medidas.Tag = "frm_Materiais_Medidas"
        Me.mnu_Estoque_Cadastros_Medidas.Text = "Medidas"
        '
        'mnu_Estoque_Cadastros_Modelos
        '
        Me.mnu_Estoque_Cadastros_Modelos.Name = "mnu_Estoque_Cadastros_Modelos"
        Me.mnu_Estoque_Cadastros_Modelos.Size = New System.Drawing.Size(432, 26)
        Me.mnu_Estoque_Cadastros_Modelos.Tag = "frm_Materiais_Modelo"
        Me.mnu_Estoque_Cadastros_Modelos.Text = "Modelos"
        '
        'mnu_Estoque_Cadastros_Produtos
        '
        Me.mnu_Estoque_Cadastros_Produtos.Name = "mnu_Estoque_Cadastros_Produtos"
        Me.mnu_Estoque_Cadastros_Produtos.Size = New System.Drawing.Size(432, 26)
        Me.mnu_Estoque_Cadastros_Produtos.Tag = "frm_Materiais"
        Me.mnu_Estoque_Cadastros_Produtos.Text = "Produtos"
        '
        'mnu_Estoque_Cadastros_Servicos
        '
        Me.mnu_Estoque_Cadastros_Servicos.Name = "mnu_Estoque_Cadastros_Servicos"
        Me.mnu_Estoque_Cadastros_Servicos.Size = New System.Drawing.Size(432, 26)
        Me.mnu_Estoque_Cadastros_Servicos.Tag = "frm_Servicos"
        Me.mnu_Estoque_Cadastros_Servicos.Text = "Serviços"
        '
        'mnu_Estoque_Cadastros_Setor
        '
        Me.mnu_Estoque_Cadastros_Setor.Name = "mnu_Estoque_Cadastros_Setor"
        Me.mnu_Estoque_Cadastros_Setor.Size = New System.Drawing.Size(432, 26)
        Me.mnu_Estoque_Cadastros_Setor.Tag = "frm_Setor"
        Me.mnu_Estoque_Cadastros_Setor.Text = "Setor"
        '
        'mnu_Estoque_Cadastros_SubGrupos
        '
        Me.mnu_Estoque_Cadastros_SubGrupos.Name = "mnu_Estoque_Cadastros_SubGrupos"
        Me.mnu_Estoque_Cadastros_SubGrupos.Size = New System.Drawing.Size(432, 26)
        Me.mnu_Estoque_Cadastros_SubGrupos.Tag = "frm_Materiais_SubGrupo"
        Me.mnu_Estoque_Cadastros_SubGrupos.Text = "SubGrupos"
        '
        'mnu_Estoque_Cadastros_Tabela_Consumo_Ficha_Tecnica
        '
        Me.mnu_Estoque_Cadastros_Tabela_Consumo_Ficha_Tecnica.Name = "mnu_Estoque_Cadastros_Tabela_Consumo_Ficha_Tecnica"
        Me.mnu_Estoque_Cadastros_Tabela_Consumo_Ficha_Tecnica.Size = New System.Drawing.Size(432, 26)
        Me.mnu_Estoque_Cadastros_Tabela_Consumo_Ficha_Tecnica.Tag = "frm_Materiais_Ficha_Tecnica_Tabela_Consumo"
        Me.mnu_Estoque_Cadastros_Tabela_Consumo_Ficha_Tecnica.Text = "Tabela de Consumo - Ficha Técnica"
        '
        'mnu_Estoque_Cadastros_Tabela_Ordem_Producao
        '
        Me.mnu_Estoque_Cadastros_Tabela_Ordem_Producao.Name = "mnu_Estoque_Cadastros_Tabela_Ordem_Producao"
        Me.mnu_Estoque_Cadastros_Tabela_Ordem_Producao.Size = New System.Drawing.Size(432, 26)
        Me.mnu_Estoque_Cadastros_Tabela_Ordem_Producao.Tag = "frm_Ordem_Producao"
        Me.mnu_Estoque_Cadastros_Tabela_Ordem_Producao.Text = "Tabela de Ordem de Produção - Produzido / Consumido"
        Me.mnu_Estoque_Cadastros_Tabela_Ordem_Producao.Visible = False
        '
        'mnu_Estoque_Cadastros_Tipos
        '
        Me.mnu_Estoque_Cadastros_Tipos.Name = "mnu_Estoque_Cadastros_Tipos"
        Me.mnu_Estoque_Cadastros_Tipos.Size = New System.Drawing.Size(432, 26)
        Me.mnu_Estoque_Cadastros_Tipos.Tag = "frm_Materiais_Tipos"
        Me.mnu_Estoque_Cadastros_Tipos.Text = "Tipos"
        '
        'mnu_Estoque_Cadastros_Tipos_Servicos
        '
        Me.mnu_Estoque_Cadastros_Tipos_Servicos.Name = "mnu_Estoque_Cadastros_Tipos_Servicos"
        Me.mnu_Estoque_Cadastros_Tipos_Servicos.Size = New System.Drawing.Size(432, 26)
        Me.mnu_Estoque_Cadastros_Tipos_Servicos.Tag = "frm_Materiais_Tipos_Servicos"
        Me.mnu_Estoque_Cadastros_Tipos_Servicos.Text = "Tipos Serviços"
        '
        'mnu_Estoque_Cadastros_TipoDeEmbalagem
        '
        Me.mnu_Estoque_Cadastros_TipoDeEmbalagem.Name = "mnu_Estoque_Cadastros_TipoDeEmbalagem"
        Me.mnu_Estoque_Cadastros_TipoDeEmbalagem.Size = New System.Drawing.Size(432, 26)
        Me.mnu_Estoque_Cadastros_TipoDeEmbalagem.Tag = "frm_Tipo_Embalagem"
        Me.mnu_Estoque_Cadastros_TipoDeEmbalagem.Text = "Tipo de Embalagem"
        '
        'mnu_Estoque_Cadastros_TipoDeGarantia
        '
        Me.mnu_Estoque_Cadastros_TipoDeGarantia.Name = "mnu_Estoque_Cadastros_TipoDeGarantia"
        Me.mnu_Estoque_Cadastros_TipoDeGarantia.Size = New System.Drawing.Size(432, 26)
        Me.mnu_Estoque_Cadastros_TipoDeGarantia.Tag = "frm_Materiais_Tipo_Garantia"
        Me.mnu_Estoque_Cadastros_TipoDeGarantia.Text = "Tipo de Garantia"
        '
        'mnu_Estoque_Cadastros_Unidades
        '
        Me.mnu_Estoque_Cadastros_Unidades.Name = "mnu_Estoque_Cadastros_Unidades"
        Me.mnu_Estoque_Cadastros_Unidades.Size = New System.Drawing.Size(432, 26)
        Me.mnu_Estoque_Cadastros_Unidades.Tag = "frm_Materiais_Unidade"
        Me.mnu_Estoque_Cadastros_Unidades.Text = "Unidades"
        '
        'ArmamentoToolStripMenuItem
        '
        Me.ArmamentoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GrupoMapaArmamentosToolStripMenuItem, Me.TipoDeArmamentoToolStripMenuItem, Me.CalibresArmamentosToolStripMenuItem, Me.ArmamentosToolStripMenuItem})
        Me.ArmamentoToolStripMenuItem.Name = "ArmamentoToolStripMenuItem"
        Me.ArmamentoToolStripMenuItem.Size = New System.Drawing.Size(432, 26)
        Me.ArmamentoToolStripMenuItem.Text = "Armamento"
        '
        'GrupoMapaArmamentosToolStripMenuItem
        '
        Me.GrupoMapaArmamentosToolStripMenuItem.Name = "GrupoMapaArmamentosToolStripMenuItem"
        Me.GrupoMapaArmamentosToolStripMenuItem.Size = New System.Drawing.Size(246, 26)
        Me.GrupoMapaArmamentosToolStripMenuItem.Text = "Grupo Mapa Armamentos"
        '
        'TipoDeArmamentoToolStripMenuItem
        '
        Me.TipoDeArmamentoToolStripMenuItem.Name = "TipoDeArmamentoToolStripMenuItem"
        Me.TipoDeArmamentoToolStripMenuItem.Size = New System.Drawing.Size(246, 26)
        Me.TipoDeArmamentoToolStripMenuItem.Text = "Tipo de Armamento"
        '
        'CalibresArmamentosToolStripMenuItem
        '
        Me.CalibresArmamentosToolStripMenuItem.Name = "CalibresArmamentosToolStripMenuItem"
        Me.CalibresArmamentosToolStripMenuItem.Size = New System.Drawing.Size(246, 26)
        Me.CalibresArmamentosToolStripMenuItem.Text = "Calibres - Armamentos"
        '
        'ArmamentosToolStripMenuItem
        '
        Me.ArmamentosToolStripMenuItem.Name = "ArmamentosToolStripMenuItem"
        Me.ArmamentosToolStripMenuItem.Size = New System.Drawing.Size(246, 26)
        Me.ArmamentosToolStripMenuItem.Text = "Armamentos"
        '
        'mnu_ClassificacaoTributariaIBSCBS
        '
        Me.mnu_ClassificacaoTributariaIBSCBS.Name = "mnu_ClassificacaoTributariaIBSCBS"
        Me.mnu_ClassificacaoTributariaIBSCBS.Size = New System.Drawing.Size(432, 26)
        Me.mnu_ClassificacaoTributariaIBSCBS.Text = "Classificação Tributária IBS/CBS"
        '
        'CréditoPresumidoIBSCBSToolStripMenuItem
        '
        Me.CréditoPresumidoIBSCBSToolStripMenuItem.Name = "CréditoPresumidoIBSCBSToolStripMenuItem"
        Me.CréditoPresumidoIBSCBSToolStripMenuItem.Size = New System.Drawing.Size(432, 26)
        Me.CréditoPresumidoIBSCBSToolStripMenuItem.Text = "Crédito Presumido IBS/CBS"
        '
        'mnu_Estoque_Apuracao_Inventario_Terceiros
        '
        Me.mnu_Estoque_Apuracao_Inventario_Terceiros.Name = "mnu_Estoque_Apuracao_Inventario_Terceiros"
        Me.mnu_Estoque_Apuracao_Inventario_Terceiros.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Estoque_Apuracao_Inventario_Terceiros.Tag = "frm_Apuracao_Estoque_Terceiros"
        Me.mnu_Estoque_Apuracao_Inventario_Terceiros.Text = "Apuração Inventário Terceiros"
        '
        'mnu_Estoque_Consultas
        '
        Me.mnu_Estoque_Consultas.Name = "mnu_Estoque_Consultas"
        Me.mnu_Estoque_Consultas.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Estoque_Consultas.Tag = "frm_Consulta_Estoque"
        Me.mnu_Estoque_Consultas.Text = "Consulta Estoque"
        '
        'mnu_Estoque_Consultas_Rapida
        '
        Me.mnu_Estoque_Consultas_Rapida.Name = "mnu_Estoque_Consultas_Rapida"
        Me.mnu_Estoque_Consultas_Rapida.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Estoque_Consultas_Rapida.Tag = "frm_Consulta_Estoque_Simplificado"
        Me.mnu_Estoque_Consultas_Rapida.Text = "Consulta Estoque Rápida"
        '
        'mnu_Estoque_ConsultaEstoquePorLote
        '
        Me.mnu_Estoque_ConsultaEstoquePorLote.Name = "mnu_Estoque_ConsultaEstoquePorLote"
        Me.mnu_Estoque_ConsultaEstoquePorLote.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Estoque_ConsultaEstoquePorLote.Tag = "frm_Consulta_Estoque_Lotes"
        Me.mnu_Estoque_ConsultaEstoquePorLote.Text = "Consulta Estoque por Lote"
        '
        'mnu_Estoque_ConsultaEstoque_Almoxarifado
        '
        Me.mnu_Estoque_ConsultaEstoque_Almoxarifado.Name = "mnu_Estoque_ConsultaEstoque_Almoxarifado"
        Me.mnu_Estoque_ConsultaEstoque_Almoxarifado.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Estoque_ConsultaEstoque_Almoxarifado.Tag = "frm_Consulta_Estoque_Almoxarifado"
        Me.mnu_Estoque_ConsultaEstoque_Almoxarifado.Text = "Consulta Estoque por Almoxarifado"
        '
        'mnu_Estoque_Historico_Produtos
        '
        Me.mnu_Estoque_Historico_Produtos.Name = "mnu_Estoque_Historico_Produtos"
        Me.mnu_Estoque_Historico_Produtos.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Estoque_Historico_Produtos.Tag = "frm_Historico_Materiais"
        Me.mnu_Estoque_Historico_Produtos.Text = "Consulta Histórico Produtos"
        '
        'mnu_Estoque_Controle_Entrega_Produtos
        '
        Me.mnu_Estoque_Controle_Entrega_Produtos.Name = "mnu_Estoque_Controle_Entrega_Produtos"
        Me.mnu_Estoque_Controle_Entrega_Produtos.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Estoque_Controle_Entrega_Produtos.Tag = "frm_Controle_Entrega"
        Me.mnu_Estoque_Controle_Entrega_Produtos.Text = "Controle de Entrega de Produtos"
        '
        'mnu_Estoque_ConferenciaDeEntregaPDV
        '
        Me.mnu_Estoque_ConferenciaDeEntregaPDV.Name = "mnu_Estoque_ConferenciaDeEntregaPDV"
        Me.mnu_Estoque_ConferenciaDeEntregaPDV.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Estoque_ConferenciaDeEntregaPDV.Tag = "frm_PDV_Conferencia_Entrega"
        Me.mnu_Estoque_ConferenciaDeEntregaPDV.Text = "Conferência de Entrega - PDV/Cupom Fiscal"
        '
        'mnu_Estoque_Conferencia_Estoque_Inventario
        '
        Me.mnu_Estoque_Conferencia_Estoque_Inventario.Name = "mnu_Estoque_Conferencia_Estoque_Inventario"
        Me.mnu_Estoque_Conferencia_Estoque_Inventario.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Estoque_Conferencia_Estoque_Inventario.Tag = "frm_Materiais_Conferencia_Estoque"
        Me.mnu_Estoque_Conferencia_Estoque_Inventario.Text = "Conferência de Estoque - Inventário"
        '
        'mnu_Estoque_Contagem
        '
        Me.mnu_Estoque_Contagem.Name = "mnu_Estoque_Contagem"
        Me.mnu_Estoque_Contagem.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Estoque_Contagem.Tag = "frm_Materiais_Contagem_Estoque"
        Me.mnu_Estoque_Contagem.Text = "Contagem de Estoque"
        '
        'mnu_Estoque_Etiquetas
        '
        Me.mnu_Estoque_Etiquetas.Name = "mnu_Estoque_Etiquetas"
        Me.mnu_Estoque_Etiquetas.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Estoque_Etiquetas.Tag = "frm_Materiais_Etiquetas"
        Me.mnu_Estoque_Etiquetas.Text = "Etiquetas"
        '
        'mnu_Estoque_Estoque_Minimo_Filial
        '
        Me.mnu_Estoque_Estoque_Minimo_Filial.Name = "mnu_Estoque_Estoque_Minimo_Filial"
        Me.mnu_Estoque_Estoque_Minimo_Filial.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Estoque_Estoque_Minimo_Filial.Tag = "frm_Materiais_Estoque_Minimo_Filial"
        Me.mnu_Estoque_Estoque_Minimo_Filial.Text = "Estoque Mínimo/Máximo por Filial"
        '
        'mnu_Estoque_GradeTributaria
        '
        Me.mnu_Estoque_GradeTributaria.Name = "mnu_Estoque_GradeTributaria"
        Me.mnu_Estoque_GradeTributaria.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Estoque_GradeTributaria.Tag = "frm_Grade_Tributaria"
        Me.mnu_Estoque_GradeTributaria.Text = "Grade Tributária"
        '
        'mnu_Estoque_Industria
        '
        Me.mnu_Estoque_Industria.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Estoque_Industria_Ordem_Producao, Me.mnu_Estoque_Industria_Ordem_Producao_Terceiros, Me.mnu_Estoque_Ordem_Producao_Custo_Agregado, Me.OrdemProduçãoRateioAutomáticoDeCustosToolStripMenuItem, Me.mnu_Estoque_Industria_Consulta_Ordem_Producao_Pendente, Me.mnu_Estoque_Industria_Ordem_Producao_Impressao_Coletiva, Me.mnu_Estoque_Industria_Ordem_Producao_Configuracoes, Me.mnuManutencaoMarkupOrdemProducao, Me.ToolStripMenuItem1, Me.mnu_Estoque_Industria_Fracionamento_Producao, Me.mnu_Estoque_Industria_Fracionamento_Producao_Configuracoes, Me.ToolStripMenuItem11, Me.mnu_Estoque_Industria_LaudosDeAnalise, Me.mnu_Estoque_Industria_CaracteristicasLaudosDeAnalise, Me.mnu_Estoque_Industria_Correcao_Apontamentos_Producao_BlocoK, Me.mnu_Estoque_Industria_Correcao_Apontamentos_Estoque_BlocoK})
        Me.mnu_Estoque_Industria.Name = "mnu_Estoque_Industria"
        Me.mnu_Estoque_Industria.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Estoque_Industria.Text = "Indústria"
        '
        'mnu_Estoque_Industria_Ordem_Producao
        '
        Me.mnu_Estoque_Industria_Ordem_Producao.Name = "mnu_Estoque_Industria_Ordem_Producao"
        Me.mnu_Estoque_Industria_Ordem_Producao.Size = New System.Drawing.Size(404, 26)
        Me.mnu_Estoque_Industria_Ordem_Producao.Tag = "frm_Ordem_Producao"
        Me.mnu_Estoque_Industria_Ordem_Producao.Text = "Ordem de Produção"
        '
        'mnu_Estoque_Industria_Ordem_Producao_Terceiros
        '
        Me.mnu_Estoque_Industria_Ordem_Producao_Terceiros.Name = "mnu_Estoque_Industria_Ordem_Producao_Terceiros"
        Me.mnu_Estoque_Industria_Ordem_Producao_Terceiros.Size = New System.Drawing.Size(404, 26)
        Me.mnu_Estoque_Industria_Ordem_Producao_Terceiros.Tag = "frm_Ordem_Producao_Terceiros"
        Me.mnu_Estoque_Industria_Ordem_Producao_Terceiros.Text = "Ordem de Produção - Terceiros"
        '
        'mnu_Estoque_Ordem_Producao_Custo_Agregado
        '
        Me.mnu_Estoque_Ordem_Producao_Custo_Agregado.Name = "mnu_Estoque_Ordem_Producao_Custo_Agregado"
        Me.mnu_Estoque_Ordem_Producao_Custo_Agregado.Size = New System.Drawing.Size(404, 26)
        Me.mnu_Estoque_Ordem_Producao_Custo_Agregado.Tag = "frm_Ordem_Producao_Custos_Agregados"
        Me.mnu_Estoque_Ordem_Producao_Custo_Agregado.Text = "Ordem de Produção - Custos Agregados"
        '
        'OrdemProduçãoRateioAutomáticoDeCustosToolStripMenuItem
        '
        Me.OrdemProduçãoRateioAutomáticoDeCustosToolStripMenuItem.Name = "OrdemProduçãoRateioAutomáticoDeCustosToolStripMenuItem"
        Me.OrdemProduçãoRateioAutomáticoDeCustosToolStripMenuItem.Size = New System.Drawing.Size(404, 26)
        Me.OrdemProduçãoRateioAutomáticoDeCustosToolStripMenuItem.Text = "Ordem de Produção - Rateio Automático de Custos"
        '
        'mnu_Estoque_Industria_Consulta_Ordem_Producao_Pendente
        '
        Me.mnu_Estoque_Industria_Consulta_Ordem_Producao_Pendente.Name = "mnu_Estoque_Industria_Consulta_Ordem_Producao_Pendente"
        Me.mnu_Estoque_Industria_Consulta_Ordem_Producao_Pendente.Size = New System.Drawing.Size(404, 26)
        Me.mnu_Estoque_Industria_Consulta_Ordem_Producao_Pendente.Tag = "frm_Busca_Ordem_Producao_Pendentes"
        Me.mnu_Estoque_Industria_Consulta_Ordem_Producao_Pendente.Text = "Consulta Ordem de Produção Pendente"
        '
        'mnu_Estoque_Industria_Ordem_Producao_Impressao_Coletiva
        '
        Me.mnu_Estoque_Industria_Ordem_Producao_Impressao_Coletiva.Name = "mnu_Estoque_Industria_Ordem_Producao_Impressao_Coletiva"
        Me.mnu_Estoque_Industria_Ordem_Producao_Impressao_Coletiva.Size = New System.Drawing.Size(404, 26)
        Me.mnu_Estoque_Industria_Ordem_Producao_Impressao_Coletiva.Tag = "frm_Ordem_Producao_Impressao_Coletiva"
        Me.mnu_Estoque_Industria_Ordem_Producao_Impressao_Coletiva.Text = "Impressão Coletiva - Ordem Produção"
        '
        'mnu_Estoque_Industria_Ordem_Producao_Configuracoes
        '
        Me.mnu_Estoque_Industria_Ordem_Producao_Configuracoes.Name = "mnu_Estoque_Industria_Ordem_Producao_Configuracoes"
        Me.mnu_Estoque_Industria_Ordem_Producao_Configuracoes.Size = New System.Drawing.Size(404, 26)
        Me.mnu_Estoque_Industria_Ordem_Producao_Configuracoes.Tag = "frm_Ordem_Producao_Configuracoes"
        Me.mnu_Estoque_Industria_Ordem_Producao_Configuracoes.Text = "Ordem de Produção - Configurações"
        '
        'mnuManutencaoMarkupOrdemProducao
        '
        Me.mnuManutencaoMarkupOrdemProducao.Name = "mnuManutencaoMarkupOrdemProducao"
        Me.mnuManutencaoMarkupOrdemProducao.Size = New System.Drawing.Size(404, 26)
        Me.mnuManutencaoMarkupOrdemProducao.Tag = "frm_Ordem_Producao_Manutencao_Markup"
        Me.mnuManutencaoMarkupOrdemProducao.Text = "Manutenção Markup - Ordem Produção"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(401, 6)
        '
        'mnu_Estoque_Industria_Fracionamento_Producao
        '
        Me.mnu_Estoque_Industria_Fracionamento_Producao.Name = "mnu_Estoque_Industria_Fracionamento_Producao"
        Me.mnu_Estoque_Industria_Fracionamento_Producao.Size = New System.Drawing.Size(404, 26)
        Me.mnu_Estoque_Industria_Fracionamento_Producao.Tag = "frm_Fracionamento"
        Me.mnu_Estoque_Industria_Fracionamento_Producao.Text = "Fracionamento da Produção"
        '
        'mnu_Estoque_Industria_Fracionamento_Producao_Configuracoes
        '
        Me.mnu_Estoque_Industria_Fracionamento_Producao_Configuracoes.Name = "mnu_Estoque_Industria_Fracionamento_Producao_Configuracoes"
        Me.mnu_Estoque_Industria_Fracionamento_Producao_Configuracoes.Size = New System.Drawing.Size(404, 26)
        Me.mnu_Estoque_Industria_Fracionamento_Producao_Configuracoes.Tag = "frm_Fracionamento_Configuracoes"
        Me.mnu_Estoque_Industria_Fracionamento_Producao_Configuracoes.Text = "Fracionamento - Configurações"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(401, 6)
        '
        'mnu_Estoque_Industria_LaudosDeAnalise
        '
        Me.mnu_Estoque_Industria_LaudosDeAnalise.Name = "mnu_Estoque_Industria_LaudosDeAnalise"
        Me.mnu_Estoque_Industria_LaudosDeAnalise.Size = New System.Drawing.Size(404, 26)
        Me.mnu_Estoque_Industria_LaudosDeAnalise.Tag = "frm_Lotes"
        Me.mnu_Estoque_Industria_LaudosDeAnalise.Text = "Laudos de Análise"
        '
        'mnu_Estoque_Industria_CaracteristicasLaudosDeAnalise
        '
        Me.mnu_Estoque_Industria_CaracteristicasLaudosDeAnalise.Name = "mnu_Estoque_Industria_CaracteristicasLaudosDeAnalise"
        Me.mnu_Estoque_Industria_CaracteristicasLaudosDeAnalise.Size = New System.Drawing.Size(404, 26)
        Me.mnu_Estoque_Industria_CaracteristicasLaudosDeAnalise.Tag = "frm_Laudo_Analise_Caracteristicas"
        Me.mnu_Estoque_Industria_CaracteristicasLaudosDeAnalise.Text = "Laudos de Análise - Características"
        '
        'mnu_Estoque_Industria_Correcao_Apontamentos_Producao_BlocoK
        '
        Me.mnu_Estoque_Industria_Correcao_Apontamentos_Producao_BlocoK.Name = "mnu_Estoque_Industria_Correcao_Apontamentos_Producao_BlocoK"
        Me.mnu_Estoque_Industria_Correcao_Apontamentos_Producao_BlocoK.Size = New System.Drawing.Size(404, 26)
        Me.mnu_Estoque_Industria_Correcao_Apontamentos_Producao_BlocoK.Tag = "frm_Correcao_Apontamentos_Producao"
        Me.mnu_Estoque_Industria_Correcao_Apontamentos_Producao_BlocoK.Text = "Correção de Apontamentos Produção - Bloco K"
        '
        'mnu_Estoque_Industria_Correcao_Apontamentos_Estoque_BlocoK
        '
        Me.mnu_Estoque_Industria_Correcao_Apontamentos_Estoque_BlocoK.Name = "mnu_Estoque_Industria_Correcao_Apontamentos_Estoque_BlocoK"
        Me.mnu_Estoque_Industria_Correcao_Apontamentos_Estoque_BlocoK.Size = New System.Drawing.Size(404, 26)
        Me.mnu_Estoque_Industria_Correcao_Apontamentos_Estoque_BlocoK.Tag = "frm_Correcao_Apontamentos_Estoque"
        Me.mnu_Estoque_Industria_Correcao_Apontamentos_Estoque_BlocoK.Text = "Correção de Apontamentos Estoque - Bloco K"
        '
        'mnu_Estoque_Indice_Venda_FrPagto
        '
        Me.mnu_Estoque_Indice_Venda_FrPagto.Name = "mnu_Estoque_Indice_Venda_FrPagto"
        Me.mnu_Estoque_Indice_Venda_FrPagto.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Estoque_Indice_Venda_FrPagto.Tag = "frm_Consulta_Indices_Venda_Forma_Pagto"
        Me.mnu_Estoque_Indice_Venda_FrPagto.Text = "Índice de Venda por Forma de Pagamento"
        '
        'mnu_Estoque_ProdutosEmPromocao_Nome
        '
        Me.mnu_Estoque_ProdutosEmPromocao_Nome.Name = "mnu_Estoque_ProdutosEmPromocao_Nome"
        Me.mnu_Estoque_ProdutosEmPromocao_Nome.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Estoque_ProdutosEmPromocao_Nome.Tag = "frm_Materiais_Promocao_Nome"
        Me.mnu_Estoque_ProdutosEmPromocao_Nome.Text = "Nome das Promoções de Produtos"
        '
        'mnu_Estoque_ProdutosEmPromocao
        '
        Me.mnu_Estoque_ProdutosEmPromocao.Name = "mnu_Estoque_ProdutosEmPromocao"
        Me.mnu_Estoque_ProdutosEmPromocao.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Estoque_ProdutosEmPromocao.Tag = "frm_Materiais_Promocao"
        Me.mnu_Estoque_ProdutosEmPromocao.Text = "Produtos em Promoção"
        '
        'mnu_Estoque_Requisicoes
        '
        Me.mnu_Estoque_Requisicoes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Estoque_Requisicoes_Emissao, Me.mnu_Estoque_Requisicoes_Emissao_Simplificada, Me.mnu_Estoque_Requisicoes_Consulta_Pendentes, Me.mnu_Estoque_Requisicoes_Configuracoes, Me.ManutençãoRequisicaoToolStripMenuItem})
        Me.mnu_Estoque_Requisicoes.Name = "mnu_Estoque_Requisicoes"
        Me.mnu_Estoque_Requisicoes.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Estoque_Requisicoes.Text = "Requisições"
        '
        'mnu_Estoque_Requisicoes_Emissao
        '
        Me.mnu_Estoque_Requisicoes_Emissao.Name = "mnu_Estoque_Requisicoes_Emissao"
        Me.mnu_Estoque_Requisicoes_Emissao.Size = New System.Drawing.Size(308, 26)
        Me.mnu_Estoque_Requisicoes_Emissao.Tag = "frm_Requisicao"
        Me.mnu_Estoque_Requisicoes_Emissao.Text = "Emissão de Requisição"
        '
        'mnu_Estoque_Requisicoes_Emissao_Simplificada
        '
        Me.mnu_Estoque_Requisicoes_Emissao_Simplificada.Name = "mnu_Estoque_Requisicoes_Emissao_Simplificada"
        Me.mnu_Estoque_Requisicoes_Emissao_Simplificada.Size = New System.Drawing.Size(308, 26)
        Me.mnu_Estoque_Requisicoes_Emissao_Simplificada.Tag = "frm_Notas_Faturamento_NFSe"
        Me.mnu_Estoque_Requisicoes_Emissao_Simplificada.Text = "Emissão de Requisição - Simplificada"
        '
        'mnu_Estoque_Requisicoes_Consulta_Pendentes
        '
        Me.mnu_Estoque_Requisicoes_Consulta_Pendentes.Name = "mnu_Estoque_Requisicoes_Consulta_Pendentes"
        Me.mnu_Estoque_Requisicoes_Consulta_Pendentes.Size = New System.Drawing.Size(308, 26)
        Me.mnu_Estoque_Requisicoes_Consulta_Pendentes.Tag = "frm_Busca_Requisicao_Pendentes"
        Me.mnu_Estoque_Requisicoes_Consulta_Pendentes.Text = "Consulta Requisições Pendentes"
        '
        'mnu_Estoque_Requisicoes_Configuracoes
        '
        Me.mnu_Estoque_Requisicoes_Configuracoes.Name = "mnu_Estoque_Requisicoes_Configuracoes"
        Me.mnu_Estoque_Requisicoes_Configuracoes.Size = New System.Drawing.Size(308, 26)
        Me.mnu_Estoque_Requisicoes_Configuracoes.Tag = "frm_Requisicao_Configuracoes"
        Me.mnu_Estoque_Requisicoes_Configuracoes.Text = "Configurações"
        '
        'ManutençãoRequisicaoToolStripMenuItem
        '
        Me.ManutençãoRequisicaoToolStripMenuItem.Name = "ManutençãoRequisicaoToolStripMenuItem"
        Me.ManutençãoRequisicaoToolStripMenuItem.Size = New System.Drawing.Size(308, 26)
        Me.ManutençãoRequisicaoToolStripMenuItem.Tag = "FrmManutencaoRequisicao"
        Me.ManutençãoRequisicaoToolStripMenuItem.Text = "Manutenção de Requisição"
        '
        'mnu_Estoque_Simulador_Venda
        '
        Me.mnu_Estoque_Simulador_Venda.Name = "mnu_Estoque_Simulador_Venda"
        Me.mnu_Estoque_Simulador_Venda.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Estoque_Simulador_Venda.Tag = "frm_Simulador_Venda"
        Me.mnu_Estoque_Simulador_Venda.Text = "Simulador de Venda"
        '
        'mnu_Estoque_TabelaDePrecos
        '
        Me.mnu_Estoque_TabelaDePrecos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Estoque_TabelaDePrecos_Cadastro, Me.menuTabelaPreco, Me.mnu_Estoque_TabelaDePrecos_ManutencaoDeDados, Me.mnu_Estoque_TabelaDePrecos_ConsultaTabelaDePreco})
        Me.mnu_Estoque_TabelaDePrecos.Name = "mnu_Estoque_TabelaDePrecos"
        Me.mnu_Estoque_TabelaDePrecos.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Estoque_TabelaDePrecos.Text = "Tabela de Preços"
        '
        'mnu_Estoque_TabelaDePrecos_Cadastro
        '
        Me.mnu_Estoque_TabelaDePrecos_Cadastro.Name = "mnu_Estoque_TabelaDePrecos_Cadastro"
        Me.mnu_Estoque_TabelaDePrecos_Cadastro.Size = New System.Drawing.Size(244, 26)
        Me.mnu_Estoque_TabelaDePrecos_Cadastro.Tag = "frm_Tabela_Precos"
        Me.mnu_Estoque_TabelaDePrecos_Cadastro.Text = "Cadastro"
        '
        'menuTabelaPreco
        '
        Me.menuTabelaPreco.Name = "menuTabelaPreco"
        Me.menuTabelaPreco.Size = New System.Drawing.Size(244, 26)
        Me.menuTabelaPreco.Text = "Incluir Produtos"
        '
        'mnu_Estoque_TabelaDePrecos_ManutencaoDeDados
        '
        Me.mnu_Estoque_TabelaDePrecos_ManutencaoDeDados.Name = "mnu_Estoque_TabelaDePrecos_ManutencaoDeDados"
        Me.mnu_Estoque_TabelaDePrecos_ManutencaoDeDados.Size = New System.Drawing.Size(244, 26)
        Me.mnu_Estoque_TabelaDePrecos_ManutencaoDeDados.Tag = "frm_Tabela_Precos_Manutencao"
        Me.mnu_Estoque_TabelaDePrecos_ManutencaoDeDados.Text = "Manutenção de Dados"
        '
        'mnu_Estoque_TabelaDePrecos_ConsultaTabelaDePreco
        '
        Me.mnu_Estoque_TabelaDePrecos_ConsultaTabelaDePreco.Name = "mnu_Estoque_TabelaDePrecos_ConsultaTabelaDePreco"
        Me.mnu_Estoque_TabelaDePrecos_ConsultaTabelaDePreco.Size = New System.Drawing.Size(244, 26)
        Me.mnu_Estoque_TabelaDePrecos_ConsultaTabelaDePreco.Tag = "frm_Tabela_Precos_Manutencao"
        Me.mnu_Estoque_TabelaDePrecos_ConsultaTabelaDePreco.Text = "Consulta Tabela de Preço"
        '
        'mnu_Estoque_Transferencia_Almoxarifado
        '
        Me.mnu_Estoque_Transferencia_Almoxarifado.Name = "mnu_Estoque_Transferencia_Almoxarifado"
        Me.mnu_Estoque_Transferencia_Almoxarifado.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Estoque_Transferencia_Almoxarifado.Tag = "frm_Materiais_Almoxarifado_Transferencias"
        Me.mnu_Estoque_Transferencia_Almoxarifado.Text = "Transferência entre Almoxarifados"
        '
        'mnu_Estoque_VisualizarEstoqueMinimo
        '
        Me.mnu_Estoque_VisualizarEstoqueMinimo.Name = "mnu_Estoque_VisualizarEstoqueMinimo"
        Me.mnu_Estoque_VisualizarEstoqueMinimo.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Estoque_VisualizarEstoqueMinimo.Tag = "frm_Aviso_Estoque_Minimo"
        Me.mnu_Estoque_VisualizarEstoqueMinimo.Text = "Visualizar Estoque Mínimo"
        '
        'mnu_Estoque_Banco_Dados
        '
        Me.mnu_Estoque_Banco_Dados.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Estoque_Banco_Dados_ManutencaoDeDados, Me.mnu_Estoque_Banco_Dados_Recalcular_Estoque})
        Me.mnu_Estoque_Banco_Dados.Name = "mnu_Estoque_Banco_Dados"
        Me.mnu_Estoque_Banco_Dados.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Estoque_Banco_Dados.Text = "Banco de Dados"
        '
        'mnu_Estoque_Banco_Dados_ManutencaoDeDados
        '
        Me.mnu_Estoque_Banco_Dados_ManutencaoDeDados.Name = "mnu_Estoque_Banco_Dados_ManutencaoDeDados"
        Me.mnu_Estoque_Banco_Dados_ManutencaoDeDados.Size = New System.Drawing.Size(227, 26)
        Me.mnu_Estoque_Banco_Dados_ManutencaoDeDados.Tag = "frm_Materiais_Manutencao"
        Me.mnu_Estoque_Banco_Dados_ManutencaoDeDados.Text = "Manutenção de Dados"
        '
        'mnu_Estoque_Banco_Dados_Recalcular_Estoque
        '
        Me.mnu_Estoque_Banco_Dados_Recalcular_Estoque.Name = "mnu_Estoque_Banco_Dados_Recalcular_Estoque"
        Me.mnu_Estoque_Banco_Dados_Recalcular_Estoque.Size = New System.Drawing.Size(227, 26)
        Me.mnu_Estoque_Banco_Dados_Recalcular_Estoque.Tag = "frm_Recalcula_Estoque"
        Me.mnu_Estoque_Banco_Dados_Recalcular_Estoque.Text = "Recalcular Estoque"
        '
        'mnu_Estoque_Relatorios
        '
        Me.mnu_Estoque_Relatorios.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Estoque_Relatorios_Cadastros, Me.mnu_Estoque_Relatorios_ControleDeEntrega, Me.mnu_Estoque_Relatorios_EstoqueGeral, Me.mnu_Estoque_Relatorios_EstoqueMovimentacao, Me.mnu_Estoque_Relatorios_Fracionamento_Producao, Me.mnu_Estoque_Relatorios_Inventario, Me.mnu_Estoque_Relatorios_LivroDeMovimentacao, Me.mnu_Estoque_Relatorios_Lotes, Me.mnu_Estoque_Relatorios_OrdemDeProducao, Me.mnu_Estoque_Relatorios_Produtos_Promocao, Me.mnu_Estoque_Relatorios_Requisicoes, Me.mnu_Estoque_Relatorios_TabelaDePrecos, Me.ArmamentoToolStripMenuItem1})
        Me.mnu_Estoque_Relatorios.Name = "mnu_Estoque_Relatorios"
        Me.mnu_Estoque_Relatorios.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Estoque_Relatorios.Text = "Relatórios"
        '
        'mnu_Estoque_Relatorios_Cadastros
        '
        Me.mnu_Estoque_Relatorios_Cadastros.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Estoque_Relatorios_Cadastros_Agrotoxicos, Me.mnu_Estoque_Relatorios_Cadastros_FichaTecnica, Me.mnu_Estoque_Relatorios_Cadastros_Material, Me.mnu_Estoque_Relatorios_Cadastros_Material_Agregado, Me.mnu_Estoque_Relatorios_Cadastros_MaterialFornecedor, Me.mnu_Estoque_Relatorios_Cadastros_Material_Fornecedor_Detalhamento, Me.mnu_Estoque_Relatorios_Cadastros_Material_Historico_Preco, Me.mnu_Estoque_Relatorios_Cadastros_Material_Historico_Preco_Venda, Me.mnu_Estoque_Relatorios_Cadastros_PrecosDeVenda})
        Me.mnu_Estoque_Relatorios_Cadastros.Name = "mnu_Estoque_Relatorios_Cadastros"
        Me.mnu_Estoque_Relatorios_Cadastros.Size = New System.Drawing.Size(349, 26)
        Me.mnu_Estoque_Relatorios_Cadastros.Text = "Cadastros"
        '
        'mnu_Estoque_Relatorios_Cadastros_Agrotoxicos
        '
        Me.mnu_Estoque_Relatorios_Cadastros_Agrotoxicos.Name = "mnu_Estoque_Relatorios_Cadastros_Agrotoxicos"
        Me.mnu_Estoque_Relatorios_Cadastros_Agrotoxicos.Size = New System.Drawing.Size(385, 26)
        Me.mnu_Estoque_Relatorios_Cadastros_Agrotoxicos.Tag = "frm_Rel_Materiais_Agrotoxico"
        Me.mnu_Estoque_Relatorios_Cadastros_Agrotoxicos.Text = "Agrotóxicos"
        '
        'mnu_Estoque_Relatorios_Cadastros_FichaTecnica
        '
        Me.mnu_Estoque_Relatorios_Cadastros_FichaTecnica.Name = "mnu_Estoque_Relatorios_Cadastros_FichaTecnica"
        Me.mnu_Estoque_Relatorios_Cadastros_FichaTecnica.Size = New System.Drawing.Size(385, 26)
        Me.mnu_Estoque_Relatorios_Cadastros_FichaTecnica.Tag = "frm_Rel_Materiais_Cadastros_Ficha_Tecnica"
        Me.mnu_Estoque_Relatorios_Cadastros_FichaTecnica.Text = "Ficha Técnica"
        '
        'mnu_Estoque_Relatorios_Cadastros_Material
        '
        Me.mnu_Estoque_Relatorios_Cadastros_Material.Name = "mnu_Estoque_Relatorios_Cadastros_Material"
        Me.mnu_Estoque_Relatorios_Cadastros_Material.Size = New System.Drawing.Size(385, 26)
        Me.mnu_Estoque_Relatorios_Cadastros_Material.Tag = "frm_Rel_Materiais_Cadastros_Material"
        Me.mnu_Estoque_Relatorios_Cadastros_Material.Text = "Material"
        '
        'mnu_Estoque_Relatorios_Cadastros_Material_Agregado
        '
        Me.mnu_Estoque_Relatorios_Cadastros_Material_Agregado.Name = "mnu_Estoque_Relatorios_Cadastros_Material_Agregado"
        Me.mnu_Estoque_Relatorios_Cadastros_Material_Agregado.Size = New System.Drawing.Size(385, 26)
        Me.mnu_Estoque_Relatorios_Cadastros_Material_Agregado.Tag = "frm_Rel_Materiais_Cadastros_Material_Agregado"
        Me.mnu_Estoque_Relatorios_Cadastros_Material_Agregado.Text = "Materiais Agregados"
        '
        'mnu_Estoque_Relatorios_Cadastros_MaterialFornecedor
        '
        Me.mnu_Estoque_Relatorios_Cadastros_MaterialFornecedor.Name = "mnu_Estoque_Relatorios_Cadastros_MaterialFornecedor"
        Me.mnu_Estoque_Relatorios_Cadastros_MaterialFornecedor.Size = New System.Drawing.Size(385, 26)
        Me.mnu_Estoque_Relatorios_Cadastros_MaterialFornecedor.Tag = "frm_Rel_Materiais_Cadastros_Material_Fornecedor"
        Me.mnu_Estoque_Relatorios_Cadastros_MaterialFornecedor.Text = "Material por Fornecedor"
        '
        'mnu_Estoque_Relatorios_Cadastros_Material_Fornecedor_Detalhamento
        '
        Me.mnu_Estoque_Relatorios_Cadastros_Material_Fornecedor_Detalhamento.Name = "mnu_Estoque_Relatorios_Cadastros_Material_Fornecedor_Detalhamento"
        Me.mnu_Estoque_Relatorios_Cadastros_Material_Fornecedor_Detalhamento.Size = New System.Drawing.Size(385, 26)
        Me.mnu_Estoque_Relatorios_Cadastros_Material_Fornecedor_Detalhamento.Tag = "frm_Rel_Materiais_Cadastros_Material_Fornecedor_Detalhamento"
        Me.mnu_Estoque_Relatorios_Cadastros_Material_Fornecedor_Detalhamento.Text = "Material por Fornecedor - Detalhamento"
        '
        'mnu_Estoque_Relatorios_Cadastros_Material_Historico_Preco
        '
        Me.mnu_Estoque_Relatorios_Cadastros_Material_Historico_Preco.Name = "mnu_Estoque_Relatorios_Cadastros_Material_Historico_Preco"
        Me.mnu_Estoque_Relatorios_Cadastros_Material_Historico_Preco.Size = New System.Drawing.Size(385, 26)
        Me.mnu_Estoque_Relatorios_Cadastros_Material_Historico_Preco.Tag = "frm_Rel_Materiais_Cadastros_Material_Historico_Preco_Markup"
        Me.mnu_Estoque_Relatorios_Cadastros_Material_Historico_Preco.Text = "Material - Histórico Alterações de Preço Markup"
        '
        'mnu_Estoque_Relatorios_Cadastros_Material_Historico_Preco_Venda
        '
        Me.mnu_Estoque_Relatorios_Cadastros_Material_Historico_Preco_Venda.Name = "mnu_Estoque_Relatorios_Cadastros_Material_Historico_Preco_Venda"
        Me.mnu_Estoque_Relatorios_Cadastros_Material_Historico_Preco_Venda.Size = New System.Drawing.Size(385, 26)
        Me.mnu_Estoque_Relatorios_Cadastros_Material_Historico_Preco_Venda.Tag = "frm_Rel_Materiais_Cadastros_Material_Historico_Preco_Valor_Venda"
        Me.mnu_Estoque_Relatorios_Cadastros_Material_Historico_Preco_Venda.Text = "Material - Histórico Alterações de Preço de Venda"
        '
        'mnu_Estoque_Relatorios_Cadastros_PrecosDeVenda
        '
        Me.mnu_Estoque_Relatorios_Cadastros_PrecosDeVenda.Name = "mnu_Estoque_Relatorios_Cadastros_PrecosDeVenda"
        Me.mnu_Estoque_Relatorios_Cadastros_PrecosDeVenda.Size = New System.Drawing.Size(385, 26)
        Me.mnu_Estoque_Relatorios_Cadastros_PrecosDeVenda.Tag = "frm_Rel_Materiais_Cadastros_Precos_Venda"
        Me.mnu_Estoque_Relatorios_Cadastros_PrecosDeVenda.Text = "Preços de Venda"
        '
        'mnu_Estoque_Relatorios_ControleDeEntrega
        '
        Me.mnu_Estoque_Relatorios_ControleDeEntrega.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Estoque_Relatorios_ControleDeEntrega_Extrato, Me.mnu_Estoque_Relatorios_ControleDeEntrega_Saldos})
        Me.mnu_Estoque_Relatorios_ControleDeEntrega.Name = "mnu_Estoque_Relatorios_ControleDeEntrega"
        Me.mnu_Estoque_Relatorios_ControleDeEntrega.Size = New System.Drawing.Size(349, 26)
        Me.mnu_Estoque_Relatorios_ControleDeEntrega.Text = "Controle de Entrega"
        '
        'mnu_Estoque_Relatorios_ControleDeEntrega_Extrato
        '
        Me.mnu_Estoque_Relatorios_ControleDeEntrega_Extrato.Name = "mnu_Estoque_Relatorios_ControleDeEntrega_Extrato"
        Me.mnu_Estoque_Relatorios_ControleDeEntrega_Extrato.Size = New System.Drawing.Size(136, 26)
        Me.mnu_Estoque_Relatorios_ControleDeEntrega_Extrato.Tag = "frm_Rel_Materiais_Controle_Entrega_Extrato"
        Me.mnu_Estoque_Relatorios_ControleDeEntrega_Extrato.Text = "Extrato"
        '
        'mnu_Estoque_Relatorios_ControleDeEntrega_Saldos
        '
        Me.mnu_Estoque_Relatorios_ControleDeEntrega_Saldos.Name = "mnu_Estoque_Relatorios_ControleDeEntrega_Saldos"
        Me.mnu_Estoque_Relatorios_ControleDeEntrega_Saldos.Size = New System.Drawing.Size(136, 26)
        Me.mnu_Estoque_Relatorios_ControleDeEntrega_Saldos.Tag = "frm_Rel_Materiais_Controle_Entrega_Saldos"
        Me.mnu_Estoque_Relatorios_ControleDeEntrega_Saldos.Text = "Saldos"
        '
        'mnu_Estoque_Relatorios_EstoqueGeral
        '
        Me.mnu_Estoque_Relatorios_EstoqueGeral.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Estoque_Relatorios_EstoqueGeral_Almoxarifado, Me.mnu_Estoque_Relatorios_EstoqueGeral_Empresa, Me.mnu_Estoque_Relatorios_EstoqueGeral_Estoque_Minimo, Me.mnu_Estoque_Relatorios_EstoqueGeral_Grupo, Me.mnu_Estoque_Relatorios_EstoqueGeral_SubGrupo, Me.mnu_Estoque_Relatorios_EstoqueGeral_ListaDePreco, Me.mnu_Estoque_Relatorios_EstoqueGeral_Minimo_Maximo, Me.ComprasXFaturamentoToolStripMenuItem})
        Me.mnu_Estoque_Relatorios_EstoqueGeral.Name = "mnu_Estoque_Relatorios_EstoqueGeral"
        Me.mnu_Estoque_Relatorios_EstoqueGeral.Size = New System.Drawing.Size(349, 26)
        Me.mnu_Estoque_Relatorios_EstoqueGeral.Text = "Estoque Geral"
        '
        'mnu_Estoque_Relatorios_EstoqueGeral_Almoxarifado
        '
        Me.mnu_Estoque_Relatorios_EstoqueGeral_Almoxarifado.Name = "mnu_Estoque_Relatorios_EstoqueGeral_Almoxarifado"
        Me.mnu_Estoque_Relatorios_EstoqueGeral_Almoxarifado.Size = New System.Drawing.Size(240, 26)
        Me.mnu_Estoque_Relatorios_EstoqueGeral_Almoxarifado.Tag = "frm_Rel_Materiais_Estoque_Geral_Almoxarifado"
        Me.mnu_Estoque_Relatorios_EstoqueGeral_Almoxarifado.Text = "Almoxarifado"
        '
        'mnu_Estoque_Relatorios_EstoqueGeral_Empresa
        '
        Me.mnu_Estoque_Relatorios_EstoqueGeral_Empresa.Name = "mnu_Estoque_Relatorios_EstoqueGeral_Empresa"
        Me.mnu_Estoque_Relatorios_EstoqueGeral_Empresa.Size = New System.Drawing.Size(240, 26)
        Me.mnu_Estoque_Relatorios_EstoqueGeral_Empresa.Tag = "frm_Rel_Materiais_Estoque_Geral_Empresa"
        Me.mnu_Estoque_Relatorios_EstoqueGeral_Empresa.Text = "Empresa"
        '
        'mnu_Estoque_Relatorios_EstoqueGeral_Estoque_Minimo
        '
        Me.mnu_Estoque_Relatorios_EstoqueGeral_Estoque_Minimo.Name = "mnu_Estoque_Relatorios_EstoqueGeral_Estoque_Minimo"
        Me.mnu_Estoque_Relatorios_EstoqueGeral_Estoque_Minimo.Size = New System.Drawing.Size(240, 26)
        Me.mnu_Estoque_Relatorios_EstoqueGeral_Estoque_Minimo.Tag = "frm_Rel_Materiais_Estoque_Geral_Estoque_Minimo"
        Me.mnu_Estoque_Relatorios_EstoqueGeral_Estoque_Minimo.Text = "Estoque Mínimo"
        '
        'mnu_Estoque_Relatorios_EstoqueGeral_Grupo
        '
        Me.mnu_Estoque_Relatorios_EstoqueGeral_Grupo.Name = "mnu_Estoque_Relatorios_EstoqueGeral_Grupo"
        Me.mnu_Estoque_Relatorios_EstoqueGeral_Grupo.Size = New System.Drawing.Size(240, 26)
        Me.mnu_Estoque_Relatorios_EstoqueGeral_Grupo.Tag = "frm_Rel_Materiais_Estoque_Geral_Grupo"
        Me.mnu_Estoque_Relatorios_EstoqueGeral_Grupo.Text = "Grupo"
        '
        'mnu_Estoque_Relatorios_EstoqueGeral_SubGrupo
        '
        Me.mnu_Estoque_Relatorios_EstoqueGeral_SubGrupo.Name = "mnu_Estoque_Relatorios_EstoqueGeral_SubGrupo"
        Me.mnu_Estoque_Relatorios_EstoqueGeral_SubGrupo.Size = New System.Drawing.Size(240, 26)
        Me.mnu_Estoque_Relatorios_EstoqueGeral_SubGrupo.Tag = "frm_Rel_Materiais_Estoque_Geral_SubGrupo"
        Me.mnu_Estoque_Relatorios_EstoqueGeral_SubGrupo.Text = "SubGrupo"
        '
    End Sub
End Class
