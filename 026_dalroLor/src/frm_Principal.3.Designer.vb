Partial Class frm_Principal
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Me.mnu_Faturamento_OS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_OS_Emissao, Me.mnu_Faturamento_OS_Agrupamento, Me.mnu_Faturamento_OS_Emissao_Simplificado, Me.mnu_Faturamento_OS_Consulta_Ordens_Servico_Pendentes, Me.ToolStripMenuItem16, Me.mnu_Faturamento_OS_Manutencao_Dados, Me.ToolStripMenuItem17, Me.mnu_Faturamento_OS_Configuracoes})
        Me.mnu_Faturamento_OS.Name = "mnu_Faturamento_OS"
        Me.mnu_Faturamento_OS.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Faturamento_OS.Text = "Ordem de Serviço"
        '
        'mnu_Faturamento_OS_Emissao
        '
        Me.mnu_Faturamento_OS_Emissao.Name = "mnu_Faturamento_OS_Emissao"
        Me.mnu_Faturamento_OS_Emissao.Size = New System.Drawing.Size(355, 26)
        Me.mnu_Faturamento_OS_Emissao.Tag = "frm_Ordem_Servico"
        Me.mnu_Faturamento_OS_Emissao.Text = "Emissão de Ordem de Serviço"
        '
        'mnu_Faturamento_OS_Agrupamento
        '
        Me.mnu_Faturamento_OS_Agrupamento.Name = "mnu_Faturamento_OS_Agrupamento"
        Me.mnu_Faturamento_OS_Agrupamento.Size = New System.Drawing.Size(355, 26)
        Me.mnu_Faturamento_OS_Agrupamento.Tag = "frm_Ordem_Servico_Agrupamento"
        Me.mnu_Faturamento_OS_Agrupamento.Text = "Agrupamento de Ordem de Serviço"
        '
        'mnu_Faturamento_OS_Emissao_Simplificado
        '
        Me.mnu_Faturamento_OS_Emissao_Simplificado.Name = "mnu_Faturamento_OS_Emissao_Simplificado"
        Me.mnu_Faturamento_OS_Emissao_Simplificado.Size = New System.Drawing.Size(355, 26)
        Me.mnu_Faturamento_OS_Emissao_Simplificado.Tag = "frm_Ordem_Servico_Simplificado"
        Me.mnu_Faturamento_OS_Emissao_Simplificado.Text = "Emissão de Ordem de Serviço - Simplificado"
        '
        'mnu_Faturamento_OS_Consulta_Ordens_Servico_Pendentes
        '
        Me.mnu_Faturamento_OS_Consulta_Ordens_Servico_Pendentes.Name = "mnu_Faturamento_OS_Consulta_Ordens_Servico_Pendentes"
        Me.mnu_Faturamento_OS_Consulta_Ordens_Servico_Pendentes.Size = New System.Drawing.Size(355, 26)
        Me.mnu_Faturamento_OS_Consulta_Ordens_Servico_Pendentes.Tag = "frm_Busca_Ordem_Servico_Pendentes"
        Me.mnu_Faturamento_OS_Consulta_Ordens_Servico_Pendentes.Text = "Consulta Ordens de Serviço Pendentes"
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(352, 6)
        '
        'mnu_Faturamento_OS_Manutencao_Dados
        '
        Me.mnu_Faturamento_OS_Manutencao_Dados.Name = "mnu_Faturamento_OS_Manutencao_Dados"
        Me.mnu_Faturamento_OS_Manutencao_Dados.Size = New System.Drawing.Size(355, 26)
        Me.mnu_Faturamento_OS_Manutencao_Dados.Tag = "frm_Ordem_Servico_Manutencao"
        Me.mnu_Faturamento_OS_Manutencao_Dados.Text = "Manutenção de Dados"
        '
        'ToolStripMenuItem17
        '
        Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
        Me.ToolStripMenuItem17.Size = New System.Drawing.Size(352, 6)
        '
        'mnu_Faturamento_OS_Configuracoes
        '
        Me.mnu_Faturamento_OS_Configuracoes.Name = "mnu_Faturamento_OS_Configuracoes"
        Me.mnu_Faturamento_OS_Configuracoes.Size = New System.Drawing.Size(355, 26)
        Me.mnu_Faturamento_OS_Configuracoes.Tag = "frm_Ordem_Servico_Configuracoes"
        Me.mnu_Faturamento_OS_Configuracoes.Text = "Configurações"
        '
        'mnu_Faturamento_Orcamentos
        '
        Me.mnu_Faturamento_Orcamentos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Orcamentos_Emissao, Me.mnu_Faturamento_Orcamentos_Simplificado_Emissao, Me.mnu_Faturamento_Orcamentos_Conferencia_Entrega, Me.mnu_Faturamento_Orcamentos_Consulta_Pendentes, Me.ToolStripSeparator4, Me.mnu_Faturamento_Orcamentos_Configuracoes})
        Me.mnu_Faturamento_Orcamentos.Name = "mnu_Faturamento_Orcamentos"
        Me.mnu_Faturamento_Orcamentos.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Faturamento_Orcamentos.Text = "Orçamentos - Dav"
        '
        'mnu_Faturamento_Orcamentos_Emissao
        '
        Me.mnu_Faturamento_Orcamentos_Emissao.Name = "mnu_Faturamento_Orcamentos_Emissao"
        Me.mnu_Faturamento_Orcamentos_Emissao.Size = New System.Drawing.Size(352, 26)
        Me.mnu_Faturamento_Orcamentos_Emissao.Tag = "frm_Orcamentos"
        Me.mnu_Faturamento_Orcamentos_Emissao.Text = "Emissão de Orçamento - Dav"
        '
        'mnu_Faturamento_Orcamentos_Simplificado_Emissao
        '
        Me.mnu_Faturamento_Orcamentos_Simplificado_Emissao.Name = "mnu_Faturamento_Orcamentos_Simplificado_Emissao"
        Me.mnu_Faturamento_Orcamentos_Simplificado_Emissao.Size = New System.Drawing.Size(352, 26)
        Me.mnu_Faturamento_Orcamentos_Simplificado_Emissao.Tag = "frm_Orcamentos_Balcao"
        Me.mnu_Faturamento_Orcamentos_Simplificado_Emissao.Text = "Emissão de Orçamento - Dav - Simplificado"
        '
        'mnu_Faturamento_Orcamentos_Conferencia_Entrega
        '
        Me.mnu_Faturamento_Orcamentos_Conferencia_Entrega.Name = "mnu_Faturamento_Orcamentos_Conferencia_Entrega"
        Me.mnu_Faturamento_Orcamentos_Conferencia_Entrega.Size = New System.Drawing.Size(352, 26)
        Me.mnu_Faturamento_Orcamentos_Conferencia_Entrega.Tag = "frm_Orcamentos_Conferencia_Entrega"
        Me.mnu_Faturamento_Orcamentos_Conferencia_Entrega.Text = "Conferência de Entrega de Orçamentos"
        '
        'mnu_Faturamento_Orcamentos_Consulta_Pendentes
        '
        Me.mnu_Faturamento_Orcamentos_Consulta_Pendentes.Name = "mnu_Faturamento_Orcamentos_Consulta_Pendentes"
        Me.mnu_Faturamento_Orcamentos_Consulta_Pendentes.Size = New System.Drawing.Size(352, 26)
        Me.mnu_Faturamento_Orcamentos_Consulta_Pendentes.Tag = "frm_Busca_Orcamentos_Pendentes"
        Me.mnu_Faturamento_Orcamentos_Consulta_Pendentes.Text = "Consulta Orçamentos Pendentes"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(349, 6)
        '
        'mnu_Faturamento_Orcamentos_Configuracoes
        '
        Me.mnu_Faturamento_Orcamentos_Configuracoes.Name = "mnu_Faturamento_Orcamentos_Configuracoes"
        Me.mnu_Faturamento_Orcamentos_Configuracoes.Size = New System.Drawing.Size(352, 26)
        Me.mnu_Faturamento_Orcamentos_Configuracoes.Tag = "frm_Orcamentos_Configuracoes"
        Me.mnu_Faturamento_Orcamentos_Configuracoes.Text = "Configurações"
        '
        'mnu_Faturamento_OutrasNotas
        '
        Me.mnu_Faturamento_OutrasNotas.Name = "mnu_Faturamento_OutrasNotas"
        Me.mnu_Faturamento_OutrasNotas.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Faturamento_OutrasNotas.Tag = "frm_Outras_Notas"
        Me.mnu_Faturamento_OutrasNotas.Text = "Outras Notas"
        '
        'mnu_Faturamento_Pedidos
        '
        Me.mnu_Faturamento_Pedidos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_EmissaoDePedidos, Me.mnu_Faturamento_Pedidos_EmissaoDePedidosRapido, Me.mnu_Faturamento_EmissaoDePedidos_Simplificado, Me.mnu_Faturamento_Pedidos_Faturamento_Agrupado, Me.mnu_Faturamento_Pedidos_Conferencia_Entrega, Me.mnu_Faturamento_ConsultaPedidosPendentes, Me.mnu_Faturamento_Pedidos_ImpressaoColetiva, Me.mnu_Faturamento_Pedidos_Troca_Produtos, Me.ToolStripSeparator3, Me.mnu_Faturamento_Pedidos_Configuracoes})
        Me.mnu_Faturamento_Pedidos.Name = "mnu_Faturamento_Pedidos"
        Me.mnu_Faturamento_Pedidos.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Faturamento_Pedidos.Text = "Pedidos"
        '
        'mnu_Faturamento_EmissaoDePedidos
        '
        Me.mnu_Faturamento_EmissaoDePedidos.Name = "mnu_Faturamento_EmissaoDePedidos"
        Me.mnu_Faturamento_EmissaoDePedidos.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Faturamento_EmissaoDePedidos.Tag = "frm_Pedidos"
        Me.mnu_Faturamento_EmissaoDePedidos.Text = "Emissão de Pedidos"
        '
        'mnu_Faturamento_Pedidos_EmissaoDePedidosRapido
        '
        Me.mnu_Faturamento_Pedidos_EmissaoDePedidosRapido.Name = "mnu_Faturamento_Pedidos_EmissaoDePedidosRapido"
        Me.mnu_Faturamento_Pedidos_EmissaoDePedidosRapido.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Faturamento_Pedidos_EmissaoDePedidosRapido.Tag = "frm_Pedidos_Rapido"
        Me.mnu_Faturamento_Pedidos_EmissaoDePedidosRapido.Text = "Emissão de Pedidos - Rápido"
        '
        'mnu_Faturamento_EmissaoDePedidos_Simplificado
        '
        Me.mnu_Faturamento_EmissaoDePedidos_Simplificado.Name = "mnu_Faturamento_EmissaoDePedidos_Simplificado"
        Me.mnu_Faturamento_EmissaoDePedidos_Simplificado.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Faturamento_EmissaoDePedidos_Simplificado.Tag = "frm_Pedidos_Balcao"
        Me.mnu_Faturamento_EmissaoDePedidos_Simplificado.Text = "Emissão de Pedidos - Simplificado"
        '
        'mnu_Faturamento_Pedidos_Faturamento_Agrupado
        '
        Me.mnu_Faturamento_Pedidos_Faturamento_Agrupado.Name = "mnu_Faturamento_Pedidos_Faturamento_Agrupado"
        Me.mnu_Faturamento_Pedidos_Faturamento_Agrupado.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Faturamento_Pedidos_Faturamento_Agrupado.Tag = "frm_Pedidos_Faturamento_Agrupado"
        Me.mnu_Faturamento_Pedidos_Faturamento_Agrupado.Text = "Faturamento Agrupado de Pedidos"
        '
        'mnu_Faturamento_Pedidos_Conferencia_Entrega
        '
        Me.mnu_Faturamento_Pedidos_Conferencia_Entrega.Name = "mnu_Faturamento_Pedidos_Conferencia_Entrega"
        Me.mnu_Faturamento_Pedidos_Conferencia_Entrega.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Faturamento_Pedidos_Conferencia_Entrega.Tag = "frm_Pedidos_Conferencia_Entrega"
        Me.mnu_Faturamento_Pedidos_Conferencia_Entrega.Text = "Conferência de Entrega de Pedidos"
        '
        'mnu_Faturamento_ConsultaPedidosPendentes
        '
        Me.mnu_Faturamento_ConsultaPedidosPendentes.Name = "mnu_Faturamento_ConsultaPedidosPendentes"
        Me.mnu_Faturamento_ConsultaPedidosPendentes.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Faturamento_ConsultaPedidosPendentes.Tag = "frm_Busca_Pedidos_Pendentes"
        Me.mnu_Faturamento_ConsultaPedidosPendentes.Text = "Consulta Pedidos Pendentes"
        '
        'mnu_Faturamento_Pedidos_ImpressaoColetiva
        '
        Me.mnu_Faturamento_Pedidos_ImpressaoColetiva.Name = "mnu_Faturamento_Pedidos_ImpressaoColetiva"
        Me.mnu_Faturamento_Pedidos_ImpressaoColetiva.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Faturamento_Pedidos_ImpressaoColetiva.Tag = "frm_Pedidos_Impressao_Coletiva"
        Me.mnu_Faturamento_Pedidos_ImpressaoColetiva.Text = "Impressão Coletiva"
        '
        'mnu_Faturamento_Pedidos_Troca_Produtos
        '
        Me.mnu_Faturamento_Pedidos_Troca_Produtos.Name = "mnu_Faturamento_Pedidos_Troca_Produtos"
        Me.mnu_Faturamento_Pedidos_Troca_Produtos.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Faturamento_Pedidos_Troca_Produtos.Tag = "frm_Pedidos_Troca_Item"
        Me.mnu_Faturamento_Pedidos_Troca_Produtos.Text = "Troca de Produtos"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(300, 6)
        '
        'mnu_Faturamento_Pedidos_Configuracoes
        '
        Me.mnu_Faturamento_Pedidos_Configuracoes.Name = "mnu_Faturamento_Pedidos_Configuracoes"
        Me.mnu_Faturamento_Pedidos_Configuracoes.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Faturamento_Pedidos_Configuracoes.Tag = "frm_Pedidos_Configuracoes"
        Me.mnu_Faturamento_Pedidos_Configuracoes.Text = "Configurações"
        '
        'btnPraticagem
        '
        Me.btnPraticagem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnPraticagemCadastros, Me.btnPraticagemManobras, Me.btnPraticagemManutencoes})
        Me.btnPraticagem.Name = "btnPraticagem"
        Me.btnPraticagem.Size = New System.Drawing.Size(357, 26)
        Me.btnPraticagem.Text = "Praticagem"
        Me.btnPraticagem.Visible = False
        '
        'btnPraticagemCadastros
        '
        Me.btnPraticagemCadastros.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnPraticagemCadastrosArmador, Me.btnPraticagemCadastrosBandeira, Me.btnPraticagemCadastrosberco, Me.btnPraticagemCadastrosLanchas, Me.btnPraticagemCadastrosNavios, Me.btnPraticagemCadastrosPortos, Me.btnPraticagemCadastrosPraticante, Me.btnPraticagemCadastrosPratico, Me.btnPraticagemCadastrosPlanoManutencao, Me.btnPraticagemCadastrosRebocadores, Me.btnPraticagemCadastrosTabelaPreco, Me.btnPraticagemCadastrosTiposNavios, Me.btnPraticagemCadastrosTipoRebocador})
        Me.btnPraticagemCadastros.Name = "btnPraticagemCadastros"
        Me.btnPraticagemCadastros.Size = New System.Drawing.Size(171, 26)
        Me.btnPraticagemCadastros.Text = "Cadastros"
        '
        'btnPraticagemCadastrosArmador
        '
        Me.btnPraticagemCadastrosArmador.Name = "btnPraticagemCadastrosArmador"
        Me.btnPraticagemCadastrosArmador.Size = New System.Drawing.Size(202, 26)
        Me.btnPraticagemCadastrosArmador.Tag = "frmPraticagemArmador"
        Me.btnPraticagemCadastrosArmador.Text = "Armador"
        '
        'btnPraticagemCadastrosBandeira
        '
        Me.btnPraticagemCadastrosBandeira.Name = "btnPraticagemCadastrosBandeira"
        Me.btnPraticagemCadastrosBandeira.Size = New System.Drawing.Size(202, 26)
        Me.btnPraticagemCadastrosBandeira.Tag = "frmPraticagemBandeiras"
        Me.btnPraticagemCadastrosBandeira.Text = "Bandeira"
        '
        'btnPraticagemCadastrosberco
        '
        Me.btnPraticagemCadastrosberco.Name = "btnPraticagemCadastrosberco"
        Me.btnPraticagemCadastrosberco.Size = New System.Drawing.Size(202, 26)
        Me.btnPraticagemCadastrosberco.Tag = "frmPraticagemBerco"
        Me.btnPraticagemCadastrosberco.Text = "Berço"
        '
        'btnPraticagemCadastrosLanchas
        '
        Me.btnPraticagemCadastrosLanchas.Name = "btnPraticagemCadastrosLanchas"
        Me.btnPraticagemCadastrosLanchas.Size = New System.Drawing.Size(202, 26)
        Me.btnPraticagemCadastrosLanchas.Tag = "frmPraticagemLanchas"
        Me.btnPraticagemCadastrosLanchas.Text = "Lanchas"
        '
        'btnPraticagemCadastrosNavios
        '
        Me.btnPraticagemCadastrosNavios.Name = "btnPraticagemCadastrosNavios"
        Me.btnPraticagemCadastrosNavios.Size = New System.Drawing.Size(202, 26)
        Me.btnPraticagemCadastrosNavios.Tag = "frmPraticagemNavio"
        Me.btnPraticagemCadastrosNavios.Text = "Navios"
        '
        'btnPraticagemCadastrosPortos
        '
        Me.btnPraticagemCadastrosPortos.Name = "btnPraticagemCadastrosPortos"
        Me.btnPraticagemCadastrosPortos.Size = New System.Drawing.Size(202, 26)
        Me.btnPraticagemCadastrosPortos.Tag = "frmPraticagemPortos"
        Me.btnPraticagemCadastrosPortos.Text = "Portos"
        '
        'btnPraticagemCadastrosPraticante
        '
        Me.btnPraticagemCadastrosPraticante.Name = "btnPraticagemCadastrosPraticante"
        Me.btnPraticagemCadastrosPraticante.Size = New System.Drawing.Size(202, 26)
        Me.btnPraticagemCadastrosPraticante.Tag = "frmPraticagemPraticante"
        Me.btnPraticagemCadastrosPraticante.Text = "Praticante"
        '
        'btnPraticagemCadastrosPratico
        '
        Me.btnPraticagemCadastrosPratico.Name = "btnPraticagemCadastrosPratico"
        Me.btnPraticagemCadastrosPratico.Size = New System.Drawing.Size(202, 26)
        Me.btnPraticagemCadastrosPratico.Tag = "frmPraticagemPratico"
        Me.btnPraticagemCadastrosPratico.Text = "Prático"
        '
        'btnPraticagemCadastrosPlanoManutencao
        '
        Me.btnPraticagemCadastrosPlanoManutencao.Name = "btnPraticagemCadastrosPlanoManutencao"
        Me.btnPraticagemCadastrosPlanoManutencao.Size = New System.Drawing.Size(202, 26)
        Me.btnPraticagemCadastrosPlanoManutencao.Tag = "frmPraticagemPlanoManutencao"
        Me.btnPraticagemCadastrosPlanoManutencao.Text = "Plano Manutenção"
        '
        'btnPraticagemCadastrosRebocadores
        '
        Me.btnPraticagemCadastrosRebocadores.Name = "btnPraticagemCadastrosRebocadores"
        Me.btnPraticagemCadastrosRebocadores.Size = New System.Drawing.Size(202, 26)
        Me.btnPraticagemCadastrosRebocadores.Tag = "frmPraticagemRebocadores"
        Me.btnPraticagemCadastrosRebocadores.Text = "Rebocadores"
        '
        'btnPraticagemCadastrosTabelaPreco
        '
        Me.btnPraticagemCadastrosTabelaPreco.Name = "btnPraticagemCadastrosTabelaPreco"
        Me.btnPraticagemCadastrosTabelaPreco.Size = New System.Drawing.Size(202, 26)
        Me.btnPraticagemCadastrosTabelaPreco.Tag = "frm_Tabela_Precos"
        Me.btnPraticagemCadastrosTabelaPreco.Text = "Tabela Preço"
        '
        'btnPraticagemCadastrosTiposNavios
        '
        Me.btnPraticagemCadastrosTiposNavios.Name = "btnPraticagemCadastrosTiposNavios"
        Me.btnPraticagemCadastrosTiposNavios.Size = New System.Drawing.Size(202, 26)
        Me.btnPraticagemCadastrosTiposNavios.Tag = "frmPraticagemTipoNavio"
        Me.btnPraticagemCadastrosTiposNavios.Text = "Tipo Navios"
        '
        'btnPraticagemCadastrosTipoRebocador
        '
        Me.btnPraticagemCadastrosTipoRebocador.Name = "btnPraticagemCadastrosTipoRebocador"
        Me.btnPraticagemCadastrosTipoRebocador.Size = New System.Drawing.Size(202, 26)
        Me.btnPraticagemCadastrosTipoRebocador.Tag = "frmPraticagemTipoRebocadores"
        Me.btnPraticagemCadastrosTipoRebocador.Text = "Tipo Rebocador"
        '
        'btnPraticagemManobras
        '
        Me.btnPraticagemManobras.Name = "btnPraticagemManobras"
        Me.btnPraticagemManobras.Size = New System.Drawing.Size(171, 26)
        Me.btnPraticagemManobras.Text = "Manobras"
        '
        'btnPraticagemManutencoes
        '
        Me.btnPraticagemManutencoes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnPraticagemManutencoesAbastecimento, Me.btnPraticagemManutencoesLancha, Me.btnPraticagemManutencoesManutGeracao, Me.btnPraticagemManutencoesManutExecução, Me.btnPraticagemManutencoesOrdem})
        Me.btnPraticagemManutencoes.Name = "btnPraticagemManutencoes"
        Me.btnPraticagemManutencoes.Size = New System.Drawing.Size(171, 26)
        Me.btnPraticagemManutencoes.Text = "Manutenções"
        '
        'btnPraticagemManutencoesAbastecimento
        '
        Me.btnPraticagemManutencoesAbastecimento.Name = "btnPraticagemManutencoesAbastecimento"
        Me.btnPraticagemManutencoesAbastecimento.Size = New System.Drawing.Size(312, 26)
        Me.btnPraticagemManutencoesAbastecimento.Tag = "frmPraticagemManutencaoAbastecimento"
        Me.btnPraticagemManutencoesAbastecimento.Text = "Abastecimento"
        '
        'btnPraticagemManutencoesLancha
        '
        Me.btnPraticagemManutencoesLancha.Name = "btnPraticagemManutencoesLancha"
        Me.btnPraticagemManutencoesLancha.Size = New System.Drawing.Size(312, 26)
        Me.btnPraticagemManutencoesLancha.Tag = "frmPraticagemManutencaoApontamento"
        Me.btnPraticagemManutencoesLancha.Text = "Lancha - Horas Trabalhadas"
        '
        'btnPraticagemManutencoesManutGeracao
        '
        Me.btnPraticagemManutencoesManutGeracao.Name = "btnPraticagemManutencoesManutGeracao"
        Me.btnPraticagemManutencoesManutGeracao.Size = New System.Drawing.Size(312, 26)
        Me.btnPraticagemManutencoesManutGeracao.Tag = "frmPraticagemManutencaoOrdemGeracao"
        Me.btnPraticagemManutencoesManutGeracao.Text = "Manutenções Pendentes - Geração"
        '
        'btnPraticagemManutencoesManutExecução
        '
        Me.btnPraticagemManutencoesManutExecução.Name = "btnPraticagemManutencoesManutExecução"
        Me.btnPraticagemManutencoesManutExecução.Size = New System.Drawing.Size(312, 26)
        Me.btnPraticagemManutencoesManutExecução.Tag = "frmPraticagemManutencaoOrdemExecucao"
        Me.btnPraticagemManutencoesManutExecução.Text = "Manutenções Pendentes - Execução"
        '
        'btnPraticagemManutencoesOrdem
        '
        Me.btnPraticagemManutencoesOrdem.Name = "btnPraticagemManutencoesOrdem"
        Me.btnPraticagemManutencoesOrdem.Size = New System.Drawing.Size(312, 26)
        Me.btnPraticagemManutencoesOrdem.Tag = "frmPraticagemManutencaoOrdem"
        Me.btnPraticagemManutencoesOrdem.Text = "Ordem de Manutenção"
        '
        'mnu_Faturamento_PreVenda
        '
        Me.mnu_Faturamento_PreVenda.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_PreVenda_Normal, Me.mnu_Faturamento_PreVenda_Simplificada, Me.ToolStripSeparator2, Me.mnu_Faturamento_PreVenda_Configuracoes})
        Me.mnu_Faturamento_PreVenda.Name = "mnu_Faturamento_PreVenda"
        Me.mnu_Faturamento_PreVenda.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Faturamento_PreVenda.Tag = ""
        Me.mnu_Faturamento_PreVenda.Text = "Pré-Venda"
        '
        'mnu_Faturamento_PreVenda_Normal
        '
        Me.mnu_Faturamento_PreVenda_Normal.Name = "mnu_Faturamento_PreVenda_Normal"
        Me.mnu_Faturamento_PreVenda_Normal.Size = New System.Drawing.Size(298, 26)
        Me.mnu_Faturamento_PreVenda_Normal.Tag = "frm_Pre_Venda"
        Me.mnu_Faturamento_PreVenda_Normal.Text = "Emissão de Pré-Venda"
        '
        'mnu_Faturamento_PreVenda_Simplificada
        '
        Me.mnu_Faturamento_PreVenda_Simplificada.Name = "mnu_Faturamento_PreVenda_Simplificada"
        Me.mnu_Faturamento_PreVenda_Simplificada.Size = New System.Drawing.Size(298, 26)
        Me.mnu_Faturamento_PreVenda_Simplificada.Tag = "frm_Pre_Venda_Simplificado"
        Me.mnu_Faturamento_PreVenda_Simplificada.Text = "Emissão de Pré-Venda Simplificada"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(295, 6)
        '
        'mnu_Faturamento_PreVenda_Configuracoes
        '
        Me.mnu_Faturamento_PreVenda_Configuracoes.Name = "mnu_Faturamento_PreVenda_Configuracoes"
        Me.mnu_Faturamento_PreVenda_Configuracoes.Size = New System.Drawing.Size(298, 26)
        Me.mnu_Faturamento_PreVenda_Configuracoes.Tag = "frm_PreVenda_Configuracoes"
        Me.mnu_Faturamento_PreVenda_Configuracoes.Text = "Configurações"
        '
        'btn_ManutencaoComissao
        '
        Me.btn_ManutencaoComissao.Name = "btn_ManutencaoComissao"
        Me.btn_ManutencaoComissao.Size = New System.Drawing.Size(357, 26)
        Me.btn_ManutencaoComissao.Tag = "frm_Comissao_Manutencao"
        Me.btn_ManutencaoComissao.Text = "Manutenção de Comissão"
        '
        'ControleDeEntregasToolStripMenuItem
        '
        Me.ControleDeEntregasToolStripMenuItem.Name = "ControleDeEntregasToolStripMenuItem"
        Me.ControleDeEntregasToolStripMenuItem.Size = New System.Drawing.Size(357, 26)
        Me.ControleDeEntregasToolStripMenuItem.Text = "Controle de Entregas"
        '
        'mnu_DCe
        '
        Me.mnu_DCe.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_DeclacacaoDeConteudo, Me.mnu_DeclaracaoDeConteudoConfiguracoes})
        Me.mnu_DCe.Name = "mnu_DCe"
        Me.mnu_DCe.Size = New System.Drawing.Size(357, 26)
        Me.mnu_DCe.Text = "Declaração de Conteúdo"
        '
        'mnu_DeclacacaoDeConteudo
        '
        Me.mnu_DeclacacaoDeConteudo.Name = "mnu_DeclacacaoDeConteudo"
        Me.mnu_DeclacacaoDeConteudo.Size = New System.Drawing.Size(285, 26)
        Me.mnu_DeclacacaoDeConteudo.Text = "Declaração de Conteúdo - DC-e"
        '
        'mnu_DeclaracaoDeConteudoConfiguracoes
        '
        Me.mnu_DeclaracaoDeConteudoConfiguracoes.Name = "mnu_DeclaracaoDeConteudoConfiguracoes"
        Me.mnu_DeclaracaoDeConteudoConfiguracoes.Size = New System.Drawing.Size(285, 26)
        Me.mnu_DeclaracaoDeConteudoConfiguracoes.Text = "Configurações"
        '
        'ToolStripMenuItem43
        '
        Me.ToolStripMenuItem43.Name = "ToolStripMenuItem43"
        Me.ToolStripMenuItem43.Size = New System.Drawing.Size(354, 6)
        '
        'mnu_Faturamento_NF_Configuracoes
        '
        Me.mnu_Faturamento_NF_Configuracoes.Name = "mnu_Faturamento_NF_Configuracoes"
        Me.mnu_Faturamento_NF_Configuracoes.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Faturamento_NF_Configuracoes.Tag = "frm_Notas_Faturamento_Configuracoes"
        Me.mnu_Faturamento_NF_Configuracoes.Text = "Configurações"
        '
        'ClienteDadosLgpdToolStripMenuItem
        '
        Me.ClienteDadosLgpdToolStripMenuItem.Name = "ClienteDadosLgpdToolStripMenuItem"
        Me.ClienteDadosLgpdToolStripMenuItem.Size = New System.Drawing.Size(357, 26)
        Me.ClienteDadosLgpdToolStripMenuItem.Text = "Consulta LGPD"
        '
        'ToolStripMenuItem44
        '
        Me.ToolStripMenuItem44.Name = "ToolStripMenuItem44"
        Me.ToolStripMenuItem44.Size = New System.Drawing.Size(354, 6)
        '
        'mnu_Faturamento_Relatorios
        '
        Me.mnu_Faturamento_Relatorios.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Relatorios_Cadastros, Me.mnu_Faturamento_Relatorios_Contratos, Me.mnu_Faturamento_Relatorios_Comissao, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Cancelado, Me.mnu_Faturamento_Relatorios_Faturamento, Me.mnu_Faturamento_Relatorios_Graficos, Me.mnu_Faturamento_Relatorios_Historico_Movimentacao, Me.mnu_Faturamento_Relatorios_Mapas, Me.mnu_Faturamento_Relatorios_Metas_Venda, Me.mnu_Faturamento_Relatorios_Montagem_Cargas, Me.mnu_Faturamento_Relatorios_Notas_Canceladas, Me.mnu_Faturamento_Relatorios_Ordens_Servico, Me.mnu_Faturamento_Relatorios_Orçamentos, Me.mnu_Faturamento_Relatorios_Pedidos, Me.mnu_Faturamento_Relatorios_Pre_Venda})
        Me.mnu_Faturamento_Relatorios.Name = "mnu_Faturamento_Relatorios"
        Me.mnu_Faturamento_Relatorios.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Faturamento_Relatorios.Text = "Relatórios"
        '
        'mnu_Faturamento_Relatorios_Cadastros
        '
        Me.mnu_Faturamento_Relatorios_Cadastros.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Relatorios_Cadastros_Entidades, Me.mnu_Faturamento_Relatorios_Cadastros_Usuarios})
        Me.mnu_Faturamento_Relatorios_Cadastros.Name = "mnu_Faturamento_Relatorios_Cadastros"
        Me.mnu_Faturamento_Relatorios_Cadastros.Size = New System.Drawing.Size(254, 26)
        Me.mnu_Faturamento_Relatorios_Cadastros.Text = "Cadastros"
        '
        'mnu_Faturamento_Relatorios_Cadastros_Entidades
        '
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Todos, Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Clientes, Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesVendedores, Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesTipo, Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesCidade, Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesEstadoUF, Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Clientes_Melhor_Dia_Vencimento, Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Clientes_Origem, Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Fornecedores, Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Transportadores, Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Vendedores, Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Funcionarios, Me.mnu_Faturamento_Relatorios_Cadastros_Enttidades_GraficoCPFCNPJ, Me.ToolStripMenuItem10, Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Mala_Direta, Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Aniversarios, Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Eventos})
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades.Name = "mnu_Faturamento_Relatorios_Cadastros_Entidades"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades.Size = New System.Drawing.Size(149, 26)
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades.Text = "Entidades"
        '
        'mnu_Faturamento_Relatorios_Cadastros_Entidades_Todos
        '
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Todos.Name = "mnu_Faturamento_Relatorios_Cadastros_Entidades_Todos"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Todos.Size = New System.Drawing.Size(307, 26)
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Todos.Tag = "frm_Rel_Cadastros_Entidades_Todos"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Todos.Text = "Todos"
        '
        'mnu_Faturamento_Relatorios_Cadastros_Entidades_Clientes
        '
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Clientes.Name = "mnu_Faturamento_Relatorios_Cadastros_Entidades_Clientes"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Clientes.Size = New System.Drawing.Size(307, 26)
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Clientes.Tag = "frm_Rel_Cadastros_Entidades_Clientes"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Clientes.Text = "Clientes"
        '
        'mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesVendedores
        '
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesVendedores.Name = "mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesVendedores"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesVendedores.Size = New System.Drawing.Size(307, 26)
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesVendedores.Tag = "frm_Rel_Cadastros_Entidades_Clientes_Vendedor"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesVendedores.Text = "Clientes - Vendedores"
        '
        'mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesTipo
        '
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesTipo.Name = "mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesTipo"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesTipo.Size = New System.Drawing.Size(307, 26)
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesTipo.Tag = "frm_Rel_Cadastros_Entidades_Clientes_Tipo"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesTipo.Text = "Clientes - Tipo"
        '
        'mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesCidade
        '
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesCidade.Name = "mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesCidade"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesCidade.Size = New System.Drawing.Size(307, 26)
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesCidade.Tag = "frm_Rel_Cadastros_Entidades_Clientes_Cidade"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesCidade.Text = "Clientes - Cidade"
        '
        'mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesEstadoUF
        '
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesEstadoUF.Name = "mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesEstadoUF"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesEstadoUF.Size = New System.Drawing.Size(307, 26)
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesEstadoUF.Tag = "frm_Rel_Cadastros_Entidades_Clientes_Estado_UF"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_ClientesEstadoUF.Text = "Clientes - Estado/UF"
        '
        'mnu_Faturamento_Relatorios_Cadastros_Entidades_Clientes_Melhor_Dia_Vencimento
        '
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Clientes_Melhor_Dia_Vencimento.Name = "mnu_Faturamento_Relatorios_Cadastros_Entidades_Clientes_Melhor_Dia_Vencimento"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Clientes_Melhor_Dia_Vencimento.Size = New System.Drawing.Size(307, 26)
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Clientes_Melhor_Dia_Vencimento.Tag = "frm_Rel_Cadastros_Entidades_Clientes_Melhor_Dia"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Clientes_Melhor_Dia_Vencimento.Text = "Clientes - Melhor Dia de Vencimento"
        '
        'mnu_Faturamento_Relatorios_Cadastros_Entidades_Clientes_Origem
        '
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Clientes_Origem.Name = "mnu_Faturamento_Relatorios_Cadastros_Entidades_Clientes_Origem"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Clientes_Origem.Size = New System.Drawing.Size(307, 26)
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Clientes_Origem.Tag = "frm_Rel_Cadastros_Entidades_Clientes_Origem"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Clientes_Origem.Text = "Clientes - Origem"
        '
        'mnu_Faturamento_Relatorios_Cadastros_Entidades_Fornecedores
        '
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Fornecedores.Name = "mnu_Faturamento_Relatorios_Cadastros_Entidades_Fornecedores"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Fornecedores.Size = New System.Drawing.Size(307, 26)
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Fornecedores.Tag = "frm_Rel_Cadastros_Entidades_Fornecedores"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Fornecedores.Text = "Fornecedores"
        '
        'mnu_Faturamento_Relatorios_Cadastros_Entidades_Transportadores
        '
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Transportadores.Name = "mnu_Faturamento_Relatorios_Cadastros_Entidades_Transportadores"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Transportadores.Size = New System.Drawing.Size(307, 26)
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Transportadores.Tag = "frm_Rel_Cadastros_Entidades_Transportadores"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Transportadores.Text = "Transportadores"
        '
        'mnu_Faturamento_Relatorios_Cadastros_Entidades_Vendedores
        '
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Vendedores.Name = "mnu_Faturamento_Relatorios_Cadastros_Entidades_Vendedores"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Vendedores.Size = New System.Drawing.Size(307, 26)
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Vendedores.Tag = "frm_Rel_Cadastros_Entidades_Vendedores"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Vendedores.Text = "Vendedores"
        '
        'mnu_Faturamento_Relatorios_Cadastros_Entidades_Funcionarios
        '
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Funcionarios.Name = "mnu_Faturamento_Relatorios_Cadastros_Entidades_Funcionarios"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Funcionarios.Size = New System.Drawing.Size(307, 26)
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Funcionarios.Tag = "frm_Rel_Cadastros_Entidades_Funcionarios"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Funcionarios.Text = "Funcionários"
        '
        'mnu_Faturamento_Relatorios_Cadastros_Enttidades_GraficoCPFCNPJ
        '
        Me.mnu_Faturamento_Relatorios_Cadastros_Enttidades_GraficoCPFCNPJ.Name = "mnu_Faturamento_Relatorios_Cadastros_Enttidades_GraficoCPFCNPJ"
        Me.mnu_Faturamento_Relatorios_Cadastros_Enttidades_GraficoCPFCNPJ.Size = New System.Drawing.Size(307, 26)
        Me.mnu_Faturamento_Relatorios_Cadastros_Enttidades_GraficoCPFCNPJ.Tag = "frm_Rel_Cadastros_Entidades_Grafico_CPF_CNPJ"
        Me.mnu_Faturamento_Relatorios_Cadastros_Enttidades_GraficoCPFCNPJ.Text = "Gráfico - CPF/CNPJ"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(304, 6)
        '
        'mnu_Faturamento_Relatorios_Cadastros_Entidades_Mala_Direta
        '
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Mala_Direta.Name = "mnu_Faturamento_Relatorios_Cadastros_Entidades_Mala_Direta"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Mala_Direta.Size = New System.Drawing.Size(307, 26)
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Mala_Direta.Tag = "frm_Rel_Cadastros_Entidades_Mala_Direta"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Mala_Direta.Text = "Mala Direta"
        '
        'mnu_Faturamento_Relatorios_Cadastros_Entidades_Aniversarios
        '
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Aniversarios.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Aniversarios_Entidades, Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Aniversarios_Contatos})
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Aniversarios.Name = "mnu_Faturamento_Relatorios_Cadastros_Entidades_Aniversarios"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Aniversarios.Size = New System.Drawing.Size(307, 26)
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Aniversarios.Tag = "frm_Rel_Cadastros_Entidades_Aniversario"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Aniversarios.Text = "Aniversários"
        '
        'mnu_Faturamento_Relatorios_Cadastros_Entidades_Aniversarios_Entidades
        '
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Aniversarios_Entidades.Name = "mnu_Faturamento_Relatorios_Cadastros_Entidades_Aniversarios_Entidades"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Aniversarios_Entidades.Size = New System.Drawing.Size(149, 26)
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Aniversarios_Entidades.Tag = "frm_Rel_Cadastros_Entidades_Aniversario"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Aniversarios_Entidades.Text = "Entidades"
        '
        'mnu_Faturamento_Relatorios_Cadastros_Entidades_Aniversarios_Contatos
        '
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Aniversarios_Contatos.Name = "mnu_Faturamento_Relatorios_Cadastros_Entidades_Aniversarios_Contatos"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Aniversarios_Contatos.Size = New System.Drawing.Size(149, 26)
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Aniversarios_Contatos.Tag = "frm_Rel_Cadastros_Contatos_Aniversario"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Aniversarios_Contatos.Text = "Contatos"
        '
        'mnu_Faturamento_Relatorios_Cadastros_Entidades_Eventos
        '
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Eventos.Name = "mnu_Faturamento_Relatorios_Cadastros_Entidades_Eventos"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Eventos.Size = New System.Drawing.Size(307, 26)
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Eventos.Tag = "frm_Rel_Cadastros_Entidades_Clientes"
        Me.mnu_Faturamento_Relatorios_Cadastros_Entidades_Eventos.Text = "Eventos"
        '
        'mnu_Faturamento_Relatorios_Cadastros_Usuarios
        '
        Me.mnu_Faturamento_Relatorios_Cadastros_Usuarios.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Relatorios_Cadastros_Usuarios_Cadastro, Me.mnu_Faturamento_Relatorios_Cadastros_Usuarios_Permissoes})
        Me.mnu_Faturamento_Relatorios_Cadastros_Usuarios.Name = "mnu_Faturamento_Relatorios_Cadastros_Usuarios"
        Me.mnu_Faturamento_Relatorios_Cadastros_Usuarios.Size = New System.Drawing.Size(149, 26)
        Me.mnu_Faturamento_Relatorios_Cadastros_Usuarios.Text = "Usuários"
        '
        'mnu_Faturamento_Relatorios_Cadastros_Usuarios_Cadastro
        '
        Me.mnu_Faturamento_Relatorios_Cadastros_Usuarios_Cadastro.Name = "mnu_Faturamento_Relatorios_Cadastros_Usuarios_Cadastro"
        Me.mnu_Faturamento_Relatorios_Cadastros_Usuarios_Cadastro.Size = New System.Drawing.Size(157, 26)
        Me.mnu_Faturamento_Relatorios_Cadastros_Usuarios_Cadastro.Tag = "frm_Rel_Cadastros_Usuarios_Cadastro"
        Me.mnu_Faturamento_Relatorios_Cadastros_Usuarios_Cadastro.Text = "Cadastro"
        '
        'mnu_Faturamento_Relatorios_Cadastros_Usuarios_Permissoes
        '
        Me.mnu_Faturamento_Relatorios_Cadastros_Usuarios_Permissoes.Name = "mnu_Faturamento_Relatorios_Cadastros_Usuarios_Permissoes"
        Me.mnu_Faturamento_Relatorios_Cadastros_Usuarios_Permissoes.Size = New System.Drawing.Size(157, 26)
        Me.mnu_Faturamento_Relatorios_Cadastros_Usuarios_Permissoes.Tag = "frm_Rel_Cadastros_Usuarios_Permissoes"
        Me.mnu_Faturamento_Relatorios_Cadastros_Usuarios_Permissoes.Text = "Permissões"
        '
        'mnu_Faturamento_Relatorios_Contratos
        '
        Me.mnu_Faturamento_Relatorios_Contratos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Relatorios_Contratos_Entidade, Me.mnu_Faturamento_Relatorios_Contratos_Valores, Me.mnu_Faturamento_Relatorios_Contratos_Cabecalho, Me.mnu_Faturamento_Relatorios_Contratos_Detalhamento, Me.mnu_Faturamento_Relatorios_Contratos_HistoricoReajuste, Me.tmsRelTimeSheetConferenciaLancamentos, Me.tmsTimeSheetRelacaoServicos})
        Me.mnu_Faturamento_Relatorios_Contratos.Name = "mnu_Faturamento_Relatorios_Contratos"
        Me.mnu_Faturamento_Relatorios_Contratos.Size = New System.Drawing.Size(254, 26)
        Me.mnu_Faturamento_Relatorios_Contratos.Text = "Contratos"
        '
        'mnu_Faturamento_Relatorios_Contratos_Entidade
        '
        Me.mnu_Faturamento_Relatorios_Contratos_Entidade.Name = "mnu_Faturamento_Relatorios_Contratos_Entidade"
        Me.mnu_Faturamento_Relatorios_Contratos_Entidade.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Relatorios_Contratos_Entidade.Tag = "frm_Rel_Faturamento_Contratos_Gestao_Cliente"
        Me.mnu_Faturamento_Relatorios_Contratos_Entidade.Text = "Entidade"
        '
        'mnu_Faturamento_Relatorios_Contratos_Valores
        '
        Me.mnu_Faturamento_Relatorios_Contratos_Valores.Name = "mnu_Faturamento_Relatorios_Contratos_Valores"
        Me.mnu_Faturamento_Relatorios_Contratos_Valores.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Relatorios_Contratos_Valores.Tag = "frm_Rel_Faturamento_Contratos_Gestao_Valores"
        Me.mnu_Faturamento_Relatorios_Contratos_Valores.Text = "Entidade - Valores Fixos e Variáveis"
        '
        'mnu_Faturamento_Relatorios_Contratos_Cabecalho
        '
        Me.mnu_Faturamento_Relatorios_Contratos_Cabecalho.Name = "mnu_Faturamento_Relatorios_Contratos_Cabecalho"
        Me.mnu_Faturamento_Relatorios_Contratos_Cabecalho.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Relatorios_Contratos_Cabecalho.Tag = "frm_Rel_Faturamento_Contratos_Cabecalho"
        Me.mnu_Faturamento_Relatorios_Contratos_Cabecalho.Text = "Contratos - Cabeçalho"
        '
        'mnu_Faturamento_Relatorios_Contratos_Detalhamento
        '
        Me.mnu_Faturamento_Relatorios_Contratos_Detalhamento.Name = "mnu_Faturamento_Relatorios_Contratos_Detalhamento"
        Me.mnu_Faturamento_Relatorios_Contratos_Detalhamento.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Relatorios_Contratos_Detalhamento.Tag = "frm_Rel_Faturamento_Contratos_Detalhamento"
        Me.mnu_Faturamento_Relatorios_Contratos_Detalhamento.Text = "Contratos - Detalhamento"
        '
        'mnu_Faturamento_Relatorios_Contratos_HistoricoReajuste
        '
        Me.mnu_Faturamento_Relatorios_Contratos_HistoricoReajuste.Name = "mnu_Faturamento_Relatorios_Contratos_HistoricoReajuste"
        Me.mnu_Faturamento_Relatorios_Contratos_HistoricoReajuste.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Relatorios_Contratos_HistoricoReajuste.Tag = "frm_Rel_Faturamento_Contratos_Historico_Reajuste"
        Me.mnu_Faturamento_Relatorios_Contratos_HistoricoReajuste.Text = "Contratos - Histórico Reajuste"
        '
        'tmsRelTimeSheetConferenciaLancamentos
        '
        Me.tmsRelTimeSheetConferenciaLancamentos.Name = "tmsRelTimeSheetConferenciaLancamentos"
        Me.tmsRelTimeSheetConferenciaLancamentos.Size = New System.Drawing.Size(341, 26)
        Me.tmsRelTimeSheetConferenciaLancamentos.Tag = "frmTimeSheetRelConferenciaLancamentos"
        Me.tmsRelTimeSheetConferenciaLancamentos.Text = "Time Sheet - Conferência Lançamentos"
        '
        'tmsTimeSheetRelacaoServicos
        '
        Me.tmsTimeSheetRelacaoServicos.Name = "tmsTimeSheetRelacaoServicos"
        Me.tmsTimeSheetRelacaoServicos.Size = New System.Drawing.Size(341, 26)
        Me.tmsTimeSheetRelacaoServicos.Tag = "frmTimeSheetRelFaturamentoContratos"
        Me.tmsTimeSheetRelacaoServicos.Text = "Time Sheet -  Relação Serviços Prestados"
        '
        'mnu_Faturamento_Relatorios_Comissao
        '
        Me.mnu_Faturamento_Relatorios_Comissao.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Relatorios_Comissao_Faturamento, Me.mnu_Faturamento_Relatorios_Comissao_Faturamento_Vendedor_Indicador, Me.ToolStripMenuItem27, Me.mnu_Faturamento_Relatorios_Comissao_Recebimento, Me.mnu_Faturamento_Relatorios_Comissao_Recebimento_Vendedor_Indicador, Me.ToolStripMenuItem28, Me.mnu_Faturamento_Relatorios_Comissao_TabelaPreco, Me.mnu_Faturamento_Relatorios_Comissao_Faturamento_X_Recebimento})
        Me.mnu_Faturamento_Relatorios_Comissao.Name = "mnu_Faturamento_Relatorios_Comissao"
        Me.mnu_Faturamento_Relatorios_Comissao.Size = New System.Drawing.Size(254, 26)
        Me.mnu_Faturamento_Relatorios_Comissao.Text = "Comissões"
        '
        'mnu_Faturamento_Relatorios_Comissao_Faturamento
        '
        Me.mnu_Faturamento_Relatorios_Comissao_Faturamento.Name = "mnu_Faturamento_Relatorios_Comissao_Faturamento"
        Me.mnu_Faturamento_Relatorios_Comissao_Faturamento.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Faturamento_Relatorios_Comissao_Faturamento.Tag = "frm_Rel_Faturamento_Comissoes_Faturamento"
        Me.mnu_Faturamento_Relatorios_Comissao_Faturamento.Text = "Faturamento"
        '
        'mnu_Faturamento_Relatorios_Comissao_Faturamento_Vendedor_Indicador
        '
        Me.mnu_Faturamento_Relatorios_Comissao_Faturamento_Vendedor_Indicador.Name = "mnu_Faturamento_Relatorios_Comissao_Faturamento_Vendedor_Indicador"
        Me.mnu_Faturamento_Relatorios_Comissao_Faturamento_Vendedor_Indicador.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Faturamento_Relatorios_Comissao_Faturamento_Vendedor_Indicador.Tag = "frm_Rel_Faturamento_Comissoes_Faturamento_Vendedor_Indicador"
        Me.mnu_Faturamento_Relatorios_Comissao_Faturamento_Vendedor_Indicador.Text = "Faturamento - Vendedor Indicador"
        '
        'ToolStripMenuItem27
        '
        Me.ToolStripMenuItem27.Name = "ToolStripMenuItem27"
        Me.ToolStripMenuItem27.Size = New System.Drawing.Size(300, 6)
        '
        'mnu_Faturamento_Relatorios_Comissao_Recebimento
        '
        Me.mnu_Faturamento_Relatorios_Comissao_Recebimento.Name = "mnu_Faturamento_Relatorios_Comissao_Recebimento"
        Me.mnu_Faturamento_Relatorios_Comissao_Recebimento.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Faturamento_Relatorios_Comissao_Recebimento.Tag = "frm_Rel_Faturamento_Comissoes_Recebimento"
        Me.mnu_Faturamento_Relatorios_Comissao_Recebimento.Text = "Recebimento"
        '
        'mnu_Faturamento_Relatorios_Comissao_Recebimento_Vendedor_Indicador
        '
        Me.mnu_Faturamento_Relatorios_Comissao_Recebimento_Vendedor_Indicador.Name = "mnu_Faturamento_Relatorios_Comissao_Recebimento_Vendedor_Indicador"
        Me.mnu_Faturamento_Relatorios_Comissao_Recebimento_Vendedor_Indicador.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Faturamento_Relatorios_Comissao_Recebimento_Vendedor_Indicador.Tag = "frm_Rel_Faturamento_Comissoes_Recebimento_Vendedor_Indicador"
        Me.mnu_Faturamento_Relatorios_Comissao_Recebimento_Vendedor_Indicador.Text = "Recebimento - Vendedor Indicador"
        '
        'ToolStripMenuItem28
        '
        Me.ToolStripMenuItem28.Name = "ToolStripMenuItem28"
        Me.ToolStripMenuItem28.Size = New System.Drawing.Size(300, 6)
        '
        'mnu_Faturamento_Relatorios_Comissao_TabelaPreco
        '
        Me.mnu_Faturamento_Relatorios_Comissao_TabelaPreco.Name = "mnu_Faturamento_Relatorios_Comissao_TabelaPreco"
        Me.mnu_Faturamento_Relatorios_Comissao_TabelaPreco.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Faturamento_Relatorios_Comissao_TabelaPreco.Tag = "frm_Rel_Faturamento_Comissoes_Tabela_Preco"
        Me.mnu_Faturamento_Relatorios_Comissao_TabelaPreco.Text = "Tabela de Preço"
        '
        'mnu_Faturamento_Relatorios_Comissao_Faturamento_X_Recebimento
        '
        Me.mnu_Faturamento_Relatorios_Comissao_Faturamento_X_Recebimento.Name = "mnu_Faturamento_Relatorios_Comissao_Faturamento_X_Recebimento"
        Me.mnu_Faturamento_Relatorios_Comissao_Faturamento_X_Recebimento.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Faturamento_Relatorios_Comissao_Faturamento_X_Recebimento.Tag = "frm_Rel_Faturamento_Comissoes_Faturamento_X_Recebimento"
        Me.mnu_Faturamento_Relatorios_Comissao_Faturamento_X_Recebimento.Text = "Faturamento X Recebimento"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Produto, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Margem, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Cliente, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Cidade, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Documento, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Documento_Item, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Forma_Pagamento, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Forma_Pagamento_Agrupada, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Carteira, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Carteira_Agrupada, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_CFOP, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_CFOP_Produto, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_CFOP_SubGrupo, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Vendedor, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Margem_Vendedor, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Vendedor_Comissao_Desc, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Filial, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Grupo, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_SubGrupo, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Estado, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Estado_Produto, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Regiao, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Veiculo, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Menor_Preco, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Maior_Preco, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Visitas, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Peso, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Conferencia, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Impressora, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_ReducaoZ, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_ReducaoZ_Espelho, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_CPF_Cliente, Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Promocao})
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal.Size = New System.Drawing.Size(254, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal.Text = "Cupom Fiscal"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_Produto
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Produto.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_Produto"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Produto.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Produto.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_Produto"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Produto.Text = "Produto"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_Margem
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Margem.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_Margem"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Margem.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Margem.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_Margem"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Margem.Text = "Margem"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_Cliente
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Cliente.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_Cliente"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Cliente.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Cliente.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_Cliente"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Cliente.Text = "Cliente"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_Cidade
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Cidade.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_Cidade"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Cidade.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Cidade.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_Cidade"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Cidade.Text = "Cidade"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_Documento
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Documento.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_Documento"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Documento.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Documento.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_Documento"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Documento.Text = "Documento"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_Documento_Item
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Documento_Item.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_Documento_Item"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Documento_Item.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Documento_Item.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_Documento_Item"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Documento_Item.Text = "Documento - Item"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_Forma_Pagamento
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Forma_Pagamento.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_Forma_Pagamento"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Forma_Pagamento.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Forma_Pagamento.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_Forma_de_Pagamento"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Forma_Pagamento.Text = "Forma de Pagamento"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_Forma_Pagamento_Agrupada
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Forma_Pagamento_Agrupada.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_Forma_Pagamento_Agrupada"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Forma_Pagamento_Agrupada.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Forma_Pagamento_Agrupada.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_Forma_de_Pagamento_Agrupada"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Forma_Pagamento_Agrupada.Text = "Forma de Pagamento - Agrupada"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_Carteira
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Carteira.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_Carteira"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Carteira.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Carteira.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_Carteira"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Carteira.Text = "Carteira"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_Carteira_Agrupada
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Carteira_Agrupada.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_Carteira_Agrupada"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Carteira_Agrupada.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Carteira_Agrupada.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_Carteira_Agrupada"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Carteira_Agrupada.Text = "Carteira - Agrupada"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_CFOP
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_CFOP.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_CFOP"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_CFOP.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_CFOP.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_CFOP"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_CFOP.Text = "CFOP"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_CFOP_Produto
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_CFOP_Produto.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_CFOP_Produto"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_CFOP_Produto.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_CFOP_Produto.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_CFOP_Produto"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_CFOP_Produto.Text = "CFOP - Produto"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_CFOP_SubGrupo
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_CFOP_SubGrupo.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_CFOP_SubGrupo"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_CFOP_SubGrupo.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_CFOP_SubGrupo.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_CFOP_SubGrupo"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_CFOP_SubGrupo.Text = "CFOP - SubGrupo"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_Vendedor
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Vendedor.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_Vendedor"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Vendedor.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Vendedor.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_Vendedor"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Vendedor.Text = "Vendedor"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_Margem_Vendedor
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Margem_Vendedor.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_Margem_Vendedor"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Margem_Vendedor.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Margem_Vendedor.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_Vendedor_Dois"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Margem_Vendedor.Text = "Margem por Vendedor"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_Vendedor_Comissao_Desc
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Vendedor_Comissao_Desc.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_Vendedor_Comissao_Desc"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Vendedor_Comissao_Desc.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Vendedor_Comissao_Desc.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_Vendedor_Comissao_Descontos"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Vendedor_Comissao_Desc.Text = "Vendedor Comissão por Desconto"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_Filial
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Filial.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_Filial"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Filial.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Filial.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_Filial"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Filial.Text = "Filial"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_Grupo
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Grupo.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_Grupo"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Grupo.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Grupo.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_Grupo"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Grupo.Text = "Grupo"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_SubGrupo
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_SubGrupo.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_SubGrupo"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_SubGrupo.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_SubGrupo.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_SubGrupo"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_SubGrupo.Text = "SubGrupo"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_Estado
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Estado.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_Estado"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Estado.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Estado.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_UF_Estado"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Estado.Text = "Estado"
        '
    End Sub

End Class
