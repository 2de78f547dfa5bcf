Partial Class frm_Principal
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart12()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Principal))
		Me.img_Menus.Images.SetKeyName(126, "Responde.png")
		Me.img_Menus.Images.SetKeyName(127, "Simulador Venda 2.gif")
		Me.img_Menus.Images.SetKeyName(128, "Processamento.gif")
		Me.img_Menus.Images.SetKeyName(129, "Processamento Parcial.jpg")
		Me.img_Menus.Images.SetKeyName(130, "import file.gif")
		Me.img_Menus.Images.SetKeyName(131, "Contas CP.gif")
		Me.img_Menus.Images.SetKeyName(132, "filter.gif")
		Me.img_Menus.Images.SetKeyName(133, "Estoque.png")
		Me.img_Menus.Images.SetKeyName(134, "verificar_desconto.png")
		Me.img_Menus.Images.SetKeyName(135, "Excluir Todos.png")
		Me.img_Menus.Images.SetKeyName(136, "green.png")
		Me.img_Menus.Images.SetKeyName(137, "red.png")
		Me.img_Menus.Images.SetKeyName(138, "yellow.png")
		Me.img_Menus.Images.SetKeyName(139, "grey.png")
		Me.img_Menus.Images.SetKeyName(140, "registro_novo.png")
		Me.img_Menus.Images.SetKeyName(141, "registro_liberado.png")
		Me.img_Menus.Images.SetKeyName(142, "registro_bloqueado.png")
		Me.img_Menus.Images.SetKeyName(143, "custo_final.png")
		Me.img_Menus.Images.SetKeyName(144, "FiltroADD.png")
		Me.img_Menus.Images.SetKeyName(145, "Programa.png")
		Me.img_Menus.Images.SetKeyName(146, "gnre.jpg")
		Me.img_Menus.Images.SetKeyName(147, "Download.gif")
		Me.img_Menus.Images.SetKeyName(148, "Upload.png")
		Me.img_Menus.Images.SetKeyName(149, "Promocao.png")
		Me.img_Menus.Images.SetKeyName(150, "ComboBox.gif")
		Me.img_Menus.Images.SetKeyName(151, "Ocultar.png")
		Me.img_Menus.Images.SetKeyName(152, "Hide.png")
		Me.img_Menus.Images.SetKeyName(153, "Email.png")
		Me.img_Menus.Images.SetKeyName(154, "user_info.png")
		Me.img_Menus.Images.SetKeyName(155, "permission_add.png")
		Me.img_Menus.Images.SetKeyName(156, "permission_editar.png")
		Me.img_Menus.Images.SetKeyName(157, "permission_excluir.png")
		Me.img_Menus.Images.SetKeyName(158, "permission_visualizar.png")
		Me.img_Menus.Images.SetKeyName(159, "permission_acesso.png")
		Me.img_Menus.Images.SetKeyName(160, "permission_metodo.png")
		Me.img_Menus.Images.SetKeyName(161, "permission_ocultar.png")
		Me.img_Menus.Images.SetKeyName(162, "permission_habilitar.png")
		Me.img_Menus.Images.SetKeyName(163, "Permissaofilial.png")
		Me.img_Menus.Images.SetKeyName(164, "grupo_pesquisa.png")
		Me.img_Menus.Images.SetKeyName(165, "stock_save.png")
		Me.img_Menus.Images.SetKeyName(166, "Marcar.png")
		Me.img_Menus.Images.SetKeyName(167, "Duplicar.bmp")
		Me.img_Menus.Images.SetKeyName(168, "Ativo.png")
		Me.img_Menus.Images.SetKeyName(169, "boxgreen.png")
		Me.img_Menus.Images.SetKeyName(170, "bolagreen.png")
		Me.img_Menus.Images.SetKeyName(171, "bolared.png")
		Me.img_Menus.Images.SetKeyName(172, "enabled.png")
		Me.img_Menus.Images.SetKeyName(173, "Symbol Expand Vertical.gif")
		Me.img_Menus.Images.SetKeyName(174, "Manutencao.png")
		Me.img_Menus.Images.SetKeyName(175, "edoc.ico")
		Me.img_Menus.Images.SetKeyName(176, "conferir_produtos.png")
		Me.img_Menus.Images.SetKeyName(177, "SetaBaixo-16.png")
		Me.img_Menus.Images.SetKeyName(178, "SetaCima-16.png")
		Me.img_Menus.Images.SetKeyName(179, "SetaDuplaBaixo-16.png")
		Me.img_Menus.Images.SetKeyName(180, "SetaDuplaCima16.png")
		Me.img_Menus.Images.SetKeyName(181, "Entrega.png")
		Me.img_Menus.Images.SetKeyName(182, "Entrega2.png")
		Me.img_Menus.Images.SetKeyName(183, "icons8-authorization-64.png")
		Me.img_Menus.Images.SetKeyName(184, "pagamentoAntecipado3.png")
		'
		'menu_Suspenso
		'
		Me.menu_Suspenso.BackColor = System.Drawing.SystemColors.Control
		Me.menu_Suspenso.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.menu_Suspenso.ImageScalingSize = New System.Drawing.Size(20, 20)
		Me.menu_Suspenso.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnEmpresas, Me.btnClientes, Me.btn_Fornecedores, Me.btn_Produtos, Me.btn_Compras, Me.btn_Vendas, Me.btn_OutrasNF, Me.btn_Pedido, Me.btn_Orcamento, Me.btn_OS, Me.btn_Pre_Venda, Me.btn_Cotacao_Compra, Me.btn_Ordem_Compra, Me.btn_Consulta_Estoque, Me.btn_BaixarTitulos, Me.btn_ContasPagar, Me.btn_ContasReceber, Me.btn_Transferencias, Me.btn_Caixa_Diario, Me.btn_Agenda_Pendencias, Me.btn_Painel_Gerencial, Me.btn_HubCount, Me.btnAssistenteIA, Me.btn_ReformaTributaria, Me.Loading})
		Me.menu_Suspenso.Location = New System.Drawing.Point(0, 25)
		Me.menu_Suspenso.Name = "menu_Suspenso"
		Me.menu_Suspenso.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
		Me.menu_Suspenso.Size = New System.Drawing.Size(2020, 44)
		Me.menu_Suspenso.TabIndex = 10
		Me.menu_Suspenso.Text = "ToolStrip1"
		'
		'btnEmpresas
		'
		Me.btnEmpresas.Image = CType(resources.GetObject("btnEmpresas.Image"), System.Drawing.Image)
		Me.btnEmpresas.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnEmpresas.Name = "btnEmpresas"
		Me.btnEmpresas.Size = New System.Drawing.Size(71, 41)
		Me.btnEmpresas.Text = "Empresas"
		Me.btnEmpresas.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
		Me.btnEmpresas.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.btnEmpresas.ToolTipText = "Empresas"
		'
		'btnClientes
		'
		Me.btnClientes.Image = CType(resources.GetObject("btnClientes.Image"), System.Drawing.Image)
		Me.btnClientes.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnClientes.Name = "btnClientes"
		Me.btnClientes.Size = New System.Drawing.Size(58, 41)
		Me.btnClientes.Tag = "frm_Clientes|frm_Clientes_Simplificado"
		Me.btnClientes.Text = "Clientes"
		Me.btnClientes.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
		Me.btnClientes.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		'
		'btn_Fornecedores
		'
		Me.btn_Fornecedores.Image = CType(resources.GetObject("btn_Fornecedores.Image"), System.Drawing.Image)
		Me.btn_Fornecedores.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btn_Fornecedores.Name = "btn_Fornecedores"
		Me.btn_Fornecedores.Size = New System.Drawing.Size(95, 41)
		Me.btn_Fornecedores.Tag = "frm_Fornecedor"
		Me.btn_Fornecedores.Text = "Fornecedores"
		Me.btn_Fornecedores.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
		Me.btn_Fornecedores.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		'
		'btn_Produtos
		'
		Me.btn_Produtos.Image = CType(resources.GetObject("btn_Produtos.Image"), System.Drawing.Image)
		Me.btn_Produtos.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btn_Produtos.Name = "btn_Produtos"
		Me.btn_Produtos.Size = New System.Drawing.Size(68, 41)
		Me.btn_Produtos.Tag = "frm_Materiais"
		Me.btn_Produtos.Text = "Produtos"
		Me.btn_Produtos.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
		Me.btn_Produtos.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		'
		'btn_Compras
		'
		Me.btn_Compras.Image = CType(resources.GetObject("btn_Compras.Image"), System.Drawing.Image)
		Me.btn_Compras.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btn_Compras.Name = "btn_Compras"
		Me.btn_Compras.Size = New System.Drawing.Size(66, 41)
		Me.btn_Compras.Tag = "frm_NotaFiscal_Entrada"
		Me.btn_Compras.Text = "Entradas"
		Me.btn_Compras.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
		Me.btn_Compras.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		'
		'btn_Vendas
		'
		Me.btn_Vendas.Image = CType(resources.GetObject("btn_Vendas.Image"), System.Drawing.Image)
		Me.btn_Vendas.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btn_Vendas.Name = "btn_Vendas"
		Me.btn_Vendas.Size = New System.Drawing.Size(70, 41)
		Me.btn_Vendas.Tag = "frm_Notas_Faturamento|frm_Notas_Faturamento_NFSe|frm_Notas_Faturamento_Simplificad" & "o"
		Me.btn_Vendas.Text = "NF Venda"
		Me.btn_Vendas.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
		Me.btn_Vendas.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		'
		'btn_OutrasNF
		'
		Me.btn_OutrasNF.Image = CType(resources.GetObject("btn_OutrasNF.Image"), System.Drawing.Image)
		Me.btn_OutrasNF.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btn_OutrasNF.Name = "btn_OutrasNF"
		Me.btn_OutrasNF.Size = New System.Drawing.Size(73, 41)
		Me.btn_OutrasNF.Tag = "frm_Outras_Notas"
		Me.btn_OutrasNF.Text = "Outras NF"
		Me.btn_OutrasNF.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
		Me.btn_OutrasNF.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		'
		'btn_Pedido
		'
		Me.btn_Pedido.Image = CType(resources.GetObject("btn_Pedido.Image"), System.Drawing.Image)
		Me.btn_Pedido.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btn_Pedido.Name = "btn_Pedido"
		Me.btn_Pedido.Size = New System.Drawing.Size(59, 41)
		Me.btn_Pedido.Tag = "frm_Pedidos|frm_Pedidos_Balcao|frm_Pedidos_Rapido"
		Me.btn_Pedido.Text = "Pedidos"
		Me.btn_Pedido.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.btn_Pedido.ToolTipText = "Emissão de Pedidos"
		'
		'btn_Orcamento
		'
		Me.btn_Orcamento.Image = CType(resources.GetObject("btn_Orcamento.Image"), System.Drawing.Image)
		Me.btn_Orcamento.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btn_Orcamento.Name = "btn_Orcamento"
		Me.btn_Orcamento.Size = New System.Drawing.Size(87, 41)
		Me.btn_Orcamento.Tag = "frm_Orcamentos|frm_Orcamentos_Balcao"
		Me.btn_Orcamento.Text = "Orçamentos"
		Me.btn_Orcamento.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.btn_Orcamento.ToolTipText = "Emissão de Orçamentos"
		'
		'btn_OS
		'
		Me.btn_OS.Image = CType(resources.GetObject("btn_OS.Image"), System.Drawing.Image)
		Me.btn_OS.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btn_OS.Name = "btn_OS"
		Me.btn_OS.Size = New System.Drawing.Size(75, 41)
		Me.btn_OS.Tag = "frm_Ordem_Servico|frm_Ordem_Servico_Simplificado"
		Me.btn_OS.Text = "O. Serviço"
		Me.btn_OS.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.btn_OS.ToolTipText = "Emissão de Ordem de Serviço"
		'
		'btn_Pre_Venda
		'
		Me.btn_Pre_Venda.Image = CType(resources.GetObject("btn_Pre_Venda.Image"), System.Drawing.Image)
		Me.btn_Pre_Venda.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btn_Pre_Venda.Name = "btn_Pre_Venda"
		Me.btn_Pre_Venda.Size = New System.Drawing.Size(75, 41)
		Me.btn_Pre_Venda.Tag = "frm_Pre_Venda|frm_Pre_Venda_Simplificado"
		Me.btn_Pre_Venda.Text = "Pré-Venda"
		Me.btn_Pre_Venda.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.btn_Pre_Venda.ToolTipText = "Pré-Venda"
		'
		'btn_Cotacao_Compra
		'
		Me.btn_Cotacao_Compra.Image = CType(resources.GetObject("btn_Cotacao_Compra.Image"), System.Drawing.Image)
		Me.btn_Cotacao_Compra.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btn_Cotacao_Compra.Name = "btn_Cotacao_Compra"
		Me.btn_Cotacao_Compra.Size = New System.Drawing.Size(63, 41)
		Me.btn_Cotacao_Compra.Tag = "frm_Compras_Cotacao"
		Me.btn_Cotacao_Compra.Text = "Cotação"
		Me.btn_Cotacao_Compra.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
		Me.btn_Cotacao_Compra.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.btn_Cotacao_Compra.ToolTipText = "Cotação de Compra"
		'
		'btn_Ordem_Compra
		'
		Me.btn_Ordem_Compra.Image = CType(resources.GetObject("btn_Ordem_Compra.Image"), System.Drawing.Image)
		Me.btn_Ordem_Compra.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btn_Ordem_Compra.Name = "btn_Ordem_Compra"
		Me.btn_Ordem_Compra.Size = New System.Drawing.Size(84, 41)
		Me.btn_Ordem_Compra.Tag = "frm_Compras_Ordem_Compra"
		Me.btn_Ordem_Compra.Text = "Ord. Comp."
		Me.btn_Ordem_Compra.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
		Me.btn_Ordem_Compra.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.btn_Ordem_Compra.ToolTipText = "Ordem de Compra"
		'
		'btn_Consulta_Estoque
		'
		Me.btn_Consulta_Estoque.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Consulta_Estoque_Normal, Me.btn_Consulta_Estoque_Rapida})
		Me.btn_Consulta_Estoque.Image = CType(resources.GetObject("btn_Consulta_Estoque.Image"), System.Drawing.Image)
		Me.btn_Consulta_Estoque.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btn_Consulta_Estoque.Name = "btn_Consulta_Estoque"
		Me.btn_Consulta_Estoque.Size = New System.Drawing.Size(72, 41)
		Me.btn_Consulta_Estoque.Tag = "frm_Consulta_Estoque|frm_Consulta_Estoque_Simplificado"
		Me.btn_Consulta_Estoque.Text = "Estoque"
		Me.btn_Consulta_Estoque.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
		Me.btn_Consulta_Estoque.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		'
		'btn_Consulta_Estoque_Normal
		'
		Me.btn_Consulta_Estoque_Normal.Name = "btn_Consulta_Estoque_Normal"
		Me.btn_Consulta_Estoque_Normal.Size = New System.Drawing.Size(251, 26)
		Me.btn_Consulta_Estoque_Normal.Tag = "frm_Consulta_Estoque"
		Me.btn_Consulta_Estoque_Normal.Text = "Consulta Estoque"
		'
		'btn_Consulta_Estoque_Rapida
		'
		Me.btn_Consulta_Estoque_Rapida.Name = "btn_Consulta_Estoque_Rapida"
		Me.btn_Consulta_Estoque_Rapida.Size = New System.Drawing.Size(251, 26)
		Me.btn_Consulta_Estoque_Rapida.Tag = "frm_Consulta_Estoque_Simplificado"
		Me.btn_Consulta_Estoque_Rapida.Text = "Consulta Estoque - Rápida"
		'
		'btn_BaixarTitulos
		'
		Me.btn_BaixarTitulos.Image = CType(resources.GetObject("btn_BaixarTitulos.Image"), System.Drawing.Image)
		Me.btn_BaixarTitulos.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btn_BaixarTitulos.Name = "btn_BaixarTitulos"
		Me.btn_BaixarTitulos.Size = New System.Drawing.Size(92, 41)
		Me.btn_BaixarTitulos.Tag = "frm_Financeiro_Baixa_Titulos"
		Me.btn_BaixarTitulos.Text = "Baixar Títulos"
		Me.btn_BaixarTitulos.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
		Me.btn_BaixarTitulos.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		'
		'btn_ContasPagar
		'
		Me.btn_ContasPagar.Image = CType(resources.GetObject("btn_ContasPagar.Image"), System.Drawing.Image)
		Me.btn_ContasPagar.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btn_ContasPagar.Name = "btn_ContasPagar"
		Me.btn_ContasPagar.Size = New System.Drawing.Size(94, 41)
		Me.btn_ContasPagar.Tag = "frm_Financeiro_Titulos_APagar"
		Me.btn_ContasPagar.Text = "Contas Pagar"
		Me.btn_ContasPagar.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
		Me.btn_ContasPagar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		'
		'btn_ContasReceber
		'
		Me.btn_ContasReceber.Image = CType(resources.GetObject("btn_ContasReceber.Image"), System.Drawing.Image)
		Me.btn_ContasReceber.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btn_ContasReceber.Name = "btn_ContasReceber"
		Me.btn_ContasReceber.Size = New System.Drawing.Size(109, 41)
		Me.btn_ContasReceber.Tag = "frm_Financeiro_Titulos_AReceber"
		Me.btn_ContasReceber.Text = "Contas Receber"
		Me.btn_ContasReceber.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
		Me.btn_ContasReceber.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		'
		'btn_Transferencias
		'
		Me.btn_Transferencias.Image = CType(resources.GetObject("btn_Transferencias.Image"), System.Drawing.Image)
		Me.btn_Transferencias.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btn_Transferencias.Name = "btn_Transferencias"
		Me.btn_Transferencias.Size = New System.Drawing.Size(66, 41)
		Me.btn_Transferencias.Tag = "frm_Financeiro_Conta_Corrente_Transferencias"
		Me.btn_Transferencias.Text = "Transfer."
		Me.btn_Transferencias.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
		Me.btn_Transferencias.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.btn_Transferencias.ToolTipText = "Tranferências Entre Contas Correntes"
		'
		'btn_Caixa_Diario
		'
		Me.btn_Caixa_Diario.Image = CType(resources.GetObject("btn_Caixa_Diario.Image"), System.Drawing.Image)
		Me.btn_Caixa_Diario.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btn_Caixa_Diario.Name = "btn_Caixa_Diario"
		Me.btn_Caixa_Diario.Size = New System.Drawing.Size(45, 41)
		Me.btn_Caixa_Diario.Tag = "frm_Financeiro_Lancamentos_Diarios"
		Me.btn_Caixa_Diario.Text = "Caixa"
		Me.btn_Caixa_Diario.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
		Me.btn_Caixa_Diario.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.btn_Caixa_Diario.ToolTipText = "Lançamento Financeiros Caixa Diário"
		'
		'btn_Agenda_Pendencias
		'
		Me.btn_Agenda_Pendencias.Image = CType(resources.GetObject("btn_Agenda_Pendencias.Image"), System.Drawing.Image)
		Me.btn_Agenda_Pendencias.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btn_Agenda_Pendencias.Name = "btn_Agenda_Pendencias"
		Me.btn_Agenda_Pendencias.Size = New System.Drawing.Size(80, 41)
		Me.btn_Agenda_Pendencias.Tag = "frm_Agenda_Compromissos"
		Me.btn_Agenda_Pendencias.Text = "Pendências"
		Me.btn_Agenda_Pendencias.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
		Me.btn_Agenda_Pendencias.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.btn_Agenda_Pendencias.ToolTipText = "Pendências Agenda de Compromissos"
		'
		'btn_Painel_Gerencial
		'
		Me.btn_Painel_Gerencial.Image = CType(resources.GetObject("btn_Painel_Gerencial.Image"), System.Drawing.Image)
		Me.btn_Painel_Gerencial.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btn_Painel_Gerencial.Name = "btn_Painel_Gerencial"
		Me.btn_Painel_Gerencial.Size = New System.Drawing.Size(104, 41)
		Me.btn_Painel_Gerencial.Tag = "frm_Painel_Gerencial"
		Me.btn_Painel_Gerencial.Text = "Painel Gerencial"
		Me.btn_Painel_Gerencial.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
		Me.btn_Painel_Gerencial.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.btn_Painel_Gerencial.ToolTipText = "Painel Gerencial"
		'
		'btn_HubCount
		'
		Me.btn_HubCount.Image = CType(resources.GetObject("btn_HubCount.Image"), System.Drawing.Image)
		Me.btn_HubCount.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btn_HubCount.Name = "btn_HubCount"
		Me.btn_HubCount.Size = New System.Drawing.Size(75, 41)
		Me.btn_HubCount.Tag = "frm_HubCount"
		Me.btn_HubCount.Text = "HubCount"
		Me.btn_HubCount.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		'
		'btnAssistenteIA
		'
		Me.btnAssistenteIA.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
		Me.btnAssistenteIA.Font = New System.Drawing.Font("Segoe UI", 8.5!, System.Drawing.FontStyle.Bold)
		Me.btnAssistenteIA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(35, Byte), Integer))
		Me.btnAssistenteIA.Image = CType(resources.GetObject("btnAssistenteIA.Image"), System.Drawing.Image)
		Me.btnAssistenteIA.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btnAssistenteIA.Name = "btnAssistenteIA"
		Me.btnAssistenteIA.Size = New System.Drawing.Size(126, 41)
		Me.btnAssistenteIA.Tag = ""
		Me.btnAssistenteIA.Text = "Assistente IA"
		Me.btnAssistenteIA.ToolTipText = "Assistente IA"
		'
		'btn_ReformaTributaria
		'
		Me.btn_ReformaTributaria.Image = CType(resources.GetObject("btn_ReformaTributaria.Image"), System.Drawing.Image)
		Me.btn_ReformaTributaria.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.btn_ReformaTributaria.Name = "btn_ReformaTributaria"
		Me.btn_ReformaTributaria.Size = New System.Drawing.Size(125, 41)
		Me.btn_ReformaTributaria.Tag = "frm_ReformaTributaria"
		Me.btn_ReformaTributaria.Text = "Reforma Tributária"
		Me.btn_ReformaTributaria.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		Me.btn_ReformaTributaria.ToolTipText = "Reforma Tributária"
		'
		'Loading
		'
		Me.Loading.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
		Me.Loading.LoadingCircleControl.AccessibleName = "Loading"
		Me.Loading.LoadingCircleControl.Active = False
		Me.Loading.LoadingCircleControl.Color = System.Drawing.SystemColors.GradientInactiveCaption
		Me.Loading.LoadingCircleControl.InnerCircleRadius = 8
		Me.Loading.LoadingCircleControl.Location = New System.Drawing.Point(1867, 1)
		Me.Loading.LoadingCircleControl.Name = "Loading"
		Me.Loading.LoadingCircleControl.NumberSpoke = 24
		Me.Loading.LoadingCircleControl.OuterCircleRadius = 9
		Me.Loading.LoadingCircleControl.RotationSpeed = 100
		Me.Loading.LoadingCircleControl.Size = New System.Drawing.Size(26, 41)
		Me.Loading.LoadingCircleControl.SpokeThickness = 4
		Me.Loading.LoadingCircleControl.StylePreset = MRG.Controls.UI.LoadingCircle.StylePresets.IE7
		Me.Loading.LoadingCircleControl.TabIndex = 1
		Me.Loading.LoadingCircleControl.Visible = False
		Me.Loading.Name = "Loading"
		Me.Loading.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
		Me.Loading.Size = New System.Drawing.Size(26, 41)
		Me.Loading.Visible = False
		'
		'ErrorProvider
		'
		Me.ErrorProvider.ContainerControl = Me
		'
		'pic_Revenda
		'
		Me.pic_Revenda.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.pic_Revenda.BackColor = System.Drawing.Color.Transparent
		Me.pic_Revenda.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
		Me.pic_Revenda.Location = New System.Drawing.Point(3127, 62)
		Me.pic_Revenda.Name = "pic_Revenda"
		Me.pic_Revenda.Size = New System.Drawing.Size(35, 35)
		Me.pic_Revenda.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.pic_Revenda.TabIndex = 12
		Me.pic_Revenda.TabStop = False
		Me.pic_Revenda.Visible = False
		'
		'img_Registro_Bloqueado
		'
		Me.img_Registro_Bloqueado.ImageStream = CType(resources.GetObject("img_Registro_Bloqueado.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.img_Registro_Bloqueado.TransparentColor = System.Drawing.Color.Transparent
		Me.img_Registro_Bloqueado.Images.SetKeyName(0, "registro_novo.png")
		Me.img_Registro_Bloqueado.Images.SetKeyName(1, "registro_liberado.png")
		Me.img_Registro_Bloqueado.Images.SetKeyName(2, "registro_bloqueado.png")
		'
		'BottomToolStripPanel
		'
		Me.BottomToolStripPanel.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.BottomToolStripPanel.Location = New System.Drawing.Point(0, 225)
		Me.BottomToolStripPanel.Name = "BottomToolStripPanel"
		Me.BottomToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
		Me.BottomToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
		Me.BottomToolStripPanel.Size = New System.Drawing.Size(289, 25)
		'
		'TopToolStripPanel
		'
		Me.TopToolStripPanel.Dock = System.Windows.Forms.DockStyle.Top
		Me.TopToolStripPanel.Location = New System.Drawing.Point(0, 0)
		Me.TopToolStripPanel.Name = "TopToolStripPanel"
		Me.TopToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
		Me.TopToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
		Me.TopToolStripPanel.Size = New System.Drawing.Size(289, 0)
		'
		'RightToolStripPanel
		'
		Me.RightToolStripPanel.Dock = System.Windows.Forms.DockStyle.Right
		Me.RightToolStripPanel.Location = New System.Drawing.Point(264, 0)
		Me.RightToolStripPanel.Name = "RightToolStripPanel"
		Me.RightToolStripPanel.Orientation = System.Windows.Forms.Orientation.Vertical
		Me.RightToolStripPanel.RowMargin = New System.Windows.Forms.Padding(0, 3, 0, 0)
		Me.RightToolStripPanel.Size = New System.Drawing.Size(25, 225)
		'
		'LeftToolStripPanel
		'
		Me.LeftToolStripPanel.Dock = System.Windows.Forms.DockStyle.Left
		Me.LeftToolStripPanel.Location = New System.Drawing.Point(0, 0)
		Me.LeftToolStripPanel.Name = "LeftToolStripPanel"
		Me.LeftToolStripPanel.Orientation = System.Windows.Forms.Orientation.Vertical
		Me.LeftToolStripPanel.RowMargin = New System.Windows.Forms.Padding(0, 3, 0, 0)
		Me.LeftToolStripPanel.Size = New System.Drawing.Size(25, 225)
		'
		'ContentPanel
		'
		Me.ContentPanel.Size = New System.Drawing.Size(239, 225)
		'
		'tim_NTecnica
		'
		Me.tim_NTecnica.Interval = 120000
		'
		'frm_Principal
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
		Me.ClientSize = New System.Drawing.Size(2020, 566)
		Me.Controls.Add(Me.pic_Revenda)
		Me.Controls.Add(Me.menu_Suspenso)
		Me.Controls.Add(Me.sta_Menu)
		Me.Controls.Add(Me.menu)
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		HelpProvider.SetHelpKeyword(Me, "")
		HelpProvider.SetHelpString(Me, "")
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.IsMdiContainer = True
		Me.MainMenuStrip = Me.menu
		Me.Name = "frm_Principal"
		HelpProvider.SetShowHelp(Me, True)
		Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
		Me.sta_Menu.ResumeLayout(False)
		Me.sta_Menu.PerformLayout()
		Me.menu.ResumeLayout(False)
		Me.menu.PerformLayout()
		Me.menu_Suspenso.ResumeLayout(False)
		Me.menu_Suspenso.PerformLayout()
		CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.pic_Revenda, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

End Class
