Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart6()
        '
        'mnu_Faturamento_Relatorios_Ordens_Servico_Status
        '
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Status.Name = "mnu_Faturamento_Relatorios_Ordens_Servico_Status"
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Status.Size = New System.Drawing.Size(217, 26)
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Status.Tag = "frm_Rel_Faturamento_Ordem_de_Servico_Status"
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Status.Text = "Status"
        '
        'mnu_Faturamento_Relatorios_Ordens_Servico_Tecnico_Hora
        '
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Tecnico_Hora.Name = "mnu_Faturamento_Relatorios_Ordens_Servico_Tecnico_Hora"
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Tecnico_Hora.Size = New System.Drawing.Size(217, 26)
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Tecnico_Hora.Tag = "frm_Rel_Faturamento_Ordem_de_Servico_Tecnico_Hora"
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Tecnico_Hora.Text = "Técnico x Hora"
        '
        'mnu_Faturamento_Relatorios_Ordens_Servico_Tipo_Atendimento
        '
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Tipo_Atendimento.Name = "mnu_Faturamento_Relatorios_Ordens_Servico_Tipo_Atendimento"
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Tipo_Atendimento.Size = New System.Drawing.Size(217, 26)
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Tipo_Atendimento.Tag = "frm_Rel_Faturamento_Ordem_de_Servico_Tipo_Atendimento"
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Tipo_Atendimento.Text = "Tipo de Atendimento"
        '
        'mnu_Faturamento_Relatorios_Orçamentos
        '
        Me.mnu_Faturamento_Relatorios_Orçamentos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Relatorios_Orcamentos_Cliente, Me.mnu_Faturamento_Relatorios_Orcamentos_Descontos_Autorizados, Me.mnu_Faturamento_Relatorios_Orcamentos_Obra, Me.mnu_Faturamento_Relatorios_Orcamentos_Produto, Me.mnu_Faturamento_Relatorios_Orcamentos_Situacao, Me.mnu_Faturamento_Relatorios_Orcamentos_Vendedor_Status, Me.mnu_Faturamento_Relatorios_Orcamentos_Vendedor})
        Me.mnu_Faturamento_Relatorios_Orçamentos.Name = "mnu_Faturamento_Relatorios_Orçamentos"
        Me.mnu_Faturamento_Relatorios_Orçamentos.Size = New System.Drawing.Size(254, 26)
        Me.mnu_Faturamento_Relatorios_Orçamentos.Text = "Orçamentos"
        '
        'mnu_Faturamento_Relatorios_Orcamentos_Cliente
        '
        Me.mnu_Faturamento_Relatorios_Orcamentos_Cliente.Name = "mnu_Faturamento_Relatorios_Orcamentos_Cliente"
        Me.mnu_Faturamento_Relatorios_Orcamentos_Cliente.Size = New System.Drawing.Size(230, 26)
        Me.mnu_Faturamento_Relatorios_Orcamentos_Cliente.Tag = "frm_Rel_Faturamento_Orcamentos_Cliente"
        Me.mnu_Faturamento_Relatorios_Orcamentos_Cliente.Text = "Cliente"
        '
        'mnu_Faturamento_Relatorios_Orcamentos_Descontos_Autorizados
        '
        Me.mnu_Faturamento_Relatorios_Orcamentos_Descontos_Autorizados.Name = "mnu_Faturamento_Relatorios_Orcamentos_Descontos_Autorizados"
        Me.mnu_Faturamento_Relatorios_Orcamentos_Descontos_Autorizados.Size = New System.Drawing.Size(230, 26)
        Me.mnu_Faturamento_Relatorios_Orcamentos_Descontos_Autorizados.Tag = "frm_Rel_Faturamento_Orcamentos_Desconto_Autorizado"
        Me.mnu_Faturamento_Relatorios_Orcamentos_Descontos_Autorizados.Text = "Descontos Autorizados"
        '
        'mnu_Faturamento_Relatorios_Orcamentos_Obra
        '
        Me.mnu_Faturamento_Relatorios_Orcamentos_Obra.Name = "mnu_Faturamento_Relatorios_Orcamentos_Obra"
        Me.mnu_Faturamento_Relatorios_Orcamentos_Obra.Size = New System.Drawing.Size(230, 26)
        Me.mnu_Faturamento_Relatorios_Orcamentos_Obra.Tag = "frm_Rel_Faturamento_Orcamentos_Obra"
        Me.mnu_Faturamento_Relatorios_Orcamentos_Obra.Text = "Obra"
        '
        'mnu_Faturamento_Relatorios_Orcamentos_Produto
        '
        Me.mnu_Faturamento_Relatorios_Orcamentos_Produto.Name = "mnu_Faturamento_Relatorios_Orcamentos_Produto"
        Me.mnu_Faturamento_Relatorios_Orcamentos_Produto.Size = New System.Drawing.Size(230, 26)
        Me.mnu_Faturamento_Relatorios_Orcamentos_Produto.Tag = "frm_Rel_Faturamento_Orcamentos_Produto"
        Me.mnu_Faturamento_Relatorios_Orcamentos_Produto.Text = "Produto"
        '
        'mnu_Faturamento_Relatorios_Orcamentos_Situacao
        '
        Me.mnu_Faturamento_Relatorios_Orcamentos_Situacao.Name = "mnu_Faturamento_Relatorios_Orcamentos_Situacao"
        Me.mnu_Faturamento_Relatorios_Orcamentos_Situacao.Size = New System.Drawing.Size(230, 26)
        Me.mnu_Faturamento_Relatorios_Orcamentos_Situacao.Tag = "frm_Rel_Faturamento_Orcamentos_Situacao"
        Me.mnu_Faturamento_Relatorios_Orcamentos_Situacao.Text = "Situação"
        '
        'mnu_Faturamento_Relatorios_Orcamentos_Vendedor_Status
        '
        Me.mnu_Faturamento_Relatorios_Orcamentos_Vendedor_Status.Name = "mnu_Faturamento_Relatorios_Orcamentos_Vendedor_Status"
        Me.mnu_Faturamento_Relatorios_Orcamentos_Vendedor_Status.Size = New System.Drawing.Size(230, 26)
        Me.mnu_Faturamento_Relatorios_Orcamentos_Vendedor_Status.Tag = "frm_Rel_Faturamento_Orcamentos_Status"
        Me.mnu_Faturamento_Relatorios_Orcamentos_Vendedor_Status.Text = "Status"
        '
        'mnu_Faturamento_Relatorios_Orcamentos_Vendedor
        '
        Me.mnu_Faturamento_Relatorios_Orcamentos_Vendedor.Name = "mnu_Faturamento_Relatorios_Orcamentos_Vendedor"
        Me.mnu_Faturamento_Relatorios_Orcamentos_Vendedor.Size = New System.Drawing.Size(230, 26)
        Me.mnu_Faturamento_Relatorios_Orcamentos_Vendedor.Tag = "frm_Rel_Faturamento_Orcamentos_Vendedor"
        Me.mnu_Faturamento_Relatorios_Orcamentos_Vendedor.Text = "Vendedor"
        '
        'mnu_Faturamento_Relatorios_Pedidos
        '
        Me.mnu_Faturamento_Relatorios_Pedidos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Relatorios_Pedidos_Cliente, Me.mnu_Faturamento_Relatorios_Pedidos_Cidade, Me.mnu_Faturamento_Relatorios_Pedidos_Carteira, Me.mnu_Faturamento_Relatorios_Pedidos_Cargas, Me.mnu_Faturamento_Relatorios_Pedidos_Data_Emissao, Me.mnu_Faturamento_Relatorios_Pedidos_Data_Entrega, Me.mnu_Faturamento_Relatorios_Pedidos_Forma_Pagamento, Me.mnu_Faturamento_Relatorios_Pedidos_Status, Me.mnu_Faturamento_Relatorios_Pedidos_Regiao, Me.mnu_Faturamento_Relatorios_Pedidos_Produto, Me.mnu_Faturamento_Relatorios_Pedidos_Vendedor, Me.mnu_Faturamento_Relatorios_Pedidos_Vendedor_Cabecalho, Me.mnu_Faturamento_Relatorios_Controle_Parcial_Faturamento, Me.mnu_Faturamento_Relatorios_Pedidos_Tipo_Embalagem, Me.mnu_Faturamento_Relatorios_Pedidos_Tipo_Pedido, Me.ToolStripMenuItem21, Me.mnu_Faturamento_Relatorios_Pedidos_Mapa_Cliente, Me.mnu_Faturamento_Relatorios_Pedidos_Mapa_Produto, Me.mnu_Faturamento_Relatorios_Pedidos_Mapa_Vendedor, Me.mnu_Faturamento_Relatorios_Pedidos_Natureza_de_Estoque})
        Me.mnu_Faturamento_Relatorios_Pedidos.Name = "mnu_Faturamento_Relatorios_Pedidos"
        Me.mnu_Faturamento_Relatorios_Pedidos.Size = New System.Drawing.Size(254, 26)
        Me.mnu_Faturamento_Relatorios_Pedidos.Text = "Pedidos"
        '
        'mnu_Faturamento_Relatorios_Pedidos_Cliente
        '
        Me.mnu_Faturamento_Relatorios_Pedidos_Cliente.Name = "mnu_Faturamento_Relatorios_Pedidos_Cliente"
        Me.mnu_Faturamento_Relatorios_Pedidos_Cliente.Size = New System.Drawing.Size(270, 26)
        Me.mnu_Faturamento_Relatorios_Pedidos_Cliente.Tag = "frm_Rel_Faturamento_Pedidos_Cliente"
        Me.mnu_Faturamento_Relatorios_Pedidos_Cliente.Text = "Cliente"
        '
        'mnu_Faturamento_Relatorios_Pedidos_Cidade
        '
        Me.mnu_Faturamento_Relatorios_Pedidos_Cidade.Name = "mnu_Faturamento_Relatorios_Pedidos_Cidade"
        Me.mnu_Faturamento_Relatorios_Pedidos_Cidade.Size = New System.Drawing.Size(270, 26)
        Me.mnu_Faturamento_Relatorios_Pedidos_Cidade.Tag = "frm_Rel_Faturamento_Pedidos_Cidade"
        Me.mnu_Faturamento_Relatorios_Pedidos_Cidade.Text = "Cidade"
        '
        'mnu_Faturamento_Relatorios_Pedidos_Carteira
        '
        Me.mnu_Faturamento_Relatorios_Pedidos_Carteira.Name = "mnu_Faturamento_Relatorios_Pedidos_Carteira"
        Me.mnu_Faturamento_Relatorios_Pedidos_Carteira.Size = New System.Drawing.Size(270, 26)
        Me.mnu_Faturamento_Relatorios_Pedidos_Carteira.Tag = "frm_Rel_Faturamento_Pedidos_Carteira"
        Me.mnu_Faturamento_Relatorios_Pedidos_Carteira.Text = "Carteira"
        '
        'mnu_Faturamento_Relatorios_Pedidos_Cargas
        '
        Me.mnu_Faturamento_Relatorios_Pedidos_Cargas.Name = "mnu_Faturamento_Relatorios_Pedidos_Cargas"
        Me.mnu_Faturamento_Relatorios_Pedidos_Cargas.Size = New System.Drawing.Size(270, 26)
        Me.mnu_Faturamento_Relatorios_Pedidos_Cargas.Tag = "frm_Rel_Faturamento_Pedidos_Cargas"
        Me.mnu_Faturamento_Relatorios_Pedidos_Cargas.Text = "Cargas"
        '
        'mnu_Faturamento_Relatorios_Pedidos_Data_Emissao
        '
        Me.mnu_Faturamento_Relatorios_Pedidos_Data_Emissao.Name = "mnu_Faturamento_Relatorios_Pedidos_Data_Emissao"
        Me.mnu_Faturamento_Relatorios_Pedidos_Data_Emissao.Size = New System.Drawing.Size(270, 26)
        Me.mnu_Faturamento_Relatorios_Pedidos_Data_Emissao.Tag = "frm_Rel_Faturamento_Pedidos_Data_de_Emissao"
        Me.mnu_Faturamento_Relatorios_Pedidos_Data_Emissao.Text = "Data de Emissão"
        '
        'mnu_Faturamento_Relatorios_Pedidos_Data_Entrega
        '
        Me.mnu_Faturamento_Relatorios_Pedidos_Data_Entrega.Name = "mnu_Faturamento_Relatorios_Pedidos_Data_Entrega"
        Me.mnu_Faturamento_Relatorios_Pedidos_Data_Entrega.Size = New System.Drawing.Size(270, 26)
        Me.mnu_Faturamento_Relatorios_Pedidos_Data_Entrega.Tag = "frm_Rel_Faturamento_Pedidos_Data_de_Entrega"
        Me.mnu_Faturamento_Relatorios_Pedidos_Data_Entrega.Text = "Data de Entrega"
        '
        'mnu_Faturamento_Relatorios_Pedidos_Forma_Pagamento
        '
        Me.mnu_Faturamento_Relatorios_Pedidos_Forma_Pagamento.Name = "mnu_Faturamento_Relatorios_Pedidos_Forma_Pagamento"
        Me.mnu_Faturamento_Relatorios_Pedidos_Forma_Pagamento.Size = New System.Drawing.Size(270, 26)
        Me.mnu_Faturamento_Relatorios_Pedidos_Forma_Pagamento.Tag = "frm_Rel_Faturamento_Pedidos_Forma_Pagamento"
        Me.mnu_Faturamento_Relatorios_Pedidos_Forma_Pagamento.Text = "Forma de Pagamento"
        '
        'mnu_Faturamento_Relatorios_Pedidos_Status
        '
        Me.mnu_Faturamento_Relatorios_Pedidos_Status.Name = "mnu_Faturamento_Relatorios_Pedidos_Status"
        Me.mnu_Faturamento_Relatorios_Pedidos_Status.Size = New System.Drawing.Size(270, 26)
        Me.mnu_Faturamento_Relatorios_Pedidos_Status.Tag = "frm_Rel_Faturamento_Pedidos_Status"
        Me.mnu_Faturamento_Relatorios_Pedidos_Status.Text = "Status"
        '
        'mnu_Faturamento_Relatorios_Pedidos_Regiao
        '
        Me.mnu_Faturamento_Relatorios_Pedidos_Regiao.Name = "mnu_Faturamento_Relatorios_Pedidos_Regiao"
        Me.mnu_Faturamento_Relatorios_Pedidos_Regiao.Size = New System.Drawing.Size(270, 26)
        Me.mnu_Faturamento_Relatorios_Pedidos_Regiao.Tag = "frm_Rel_Faturamento_Pedidos_Regiao"
        Me.mnu_Faturamento_Relatorios_Pedidos_Regiao.Text = "Região"
        '
        'mnu_Faturamento_Relatorios_Pedidos_Produto
        '
        Me.mnu_Faturamento_Relatorios_Pedidos_Produto.Name = "mnu_Faturamento_Relatorios_Pedidos_Produto"
        Me.mnu_Faturamento_Relatorios_Pedidos_Produto.Size = New System.Drawing.Size(270, 26)
        Me.mnu_Faturamento_Relatorios_Pedidos_Produto.Tag = "frm_Rel_Faturamento_Pedidos_Produto"
        Me.mnu_Faturamento_Relatorios_Pedidos_Produto.Text = "Produto"
        '
        'mnu_Faturamento_Relatorios_Pedidos_Vendedor
        '
        Me.mnu_Faturamento_Relatorios_Pedidos_Vendedor.Name = "mnu_Faturamento_Relatorios_Pedidos_Vendedor"
        Me.mnu_Faturamento_Relatorios_Pedidos_Vendedor.Size = New System.Drawing.Size(270, 26)
        Me.mnu_Faturamento_Relatorios_Pedidos_Vendedor.Tag = "frm_Rel_Faturamento_Pedidos_Vendedor"
        Me.mnu_Faturamento_Relatorios_Pedidos_Vendedor.Text = "Vendedor - Item"
        '
        'mnu_Faturamento_Relatorios_Pedidos_Vendedor_Cabecalho
        '
        Me.mnu_Faturamento_Relatorios_Pedidos_Vendedor_Cabecalho.Name = "mnu_Faturamento_Relatorios_Pedidos_Vendedor_Cabecalho"
        Me.mnu_Faturamento_Relatorios_Pedidos_Vendedor_Cabecalho.Size = New System.Drawing.Size(270, 26)
        Me.mnu_Faturamento_Relatorios_Pedidos_Vendedor_Cabecalho.Tag = "frm_Rel_Faturamento_Pedidos_Vendedor_Cabecalho"
        Me.mnu_Faturamento_Relatorios_Pedidos_Vendedor_Cabecalho.Text = "Vendedor - Cabeçalho Pedido"
        '
        'mnu_Faturamento_Relatorios_Controle_Parcial_Faturamento
        '
        Me.mnu_Faturamento_Relatorios_Controle_Parcial_Faturamento.Name = "mnu_Faturamento_Relatorios_Controle_Parcial_Faturamento"
        Me.mnu_Faturamento_Relatorios_Controle_Parcial_Faturamento.Size = New System.Drawing.Size(270, 26)
        Me.mnu_Faturamento_Relatorios_Controle_Parcial_Faturamento.Tag = "frm_Rel_Faturamento_Pedidos_Controle_Parcial_Faturamento"
        Me.mnu_Faturamento_Relatorios_Controle_Parcial_Faturamento.Text = "Controle Parcial Faturamento"
        '
        'mnu_Faturamento_Relatorios_Pedidos_Tipo_Embalagem
        '
        Me.mnu_Faturamento_Relatorios_Pedidos_Tipo_Embalagem.Name = "mnu_Faturamento_Relatorios_Pedidos_Tipo_Embalagem"
        Me.mnu_Faturamento_Relatorios_Pedidos_Tipo_Embalagem.Size = New System.Drawing.Size(270, 26)
        Me.mnu_Faturamento_Relatorios_Pedidos_Tipo_Embalagem.Tag = "frm_Rel_Faturamento_Pedidos_Tipo_Embalagem"
        Me.mnu_Faturamento_Relatorios_Pedidos_Tipo_Embalagem.Text = "Tipo de Embalagem"
        '
        'mnu_Faturamento_Relatorios_Pedidos_Tipo_Pedido
        '
        Me.mnu_Faturamento_Relatorios_Pedidos_Tipo_Pedido.Name = "mnu_Faturamento_Relatorios_Pedidos_Tipo_Pedido"
        Me.mnu_Faturamento_Relatorios_Pedidos_Tipo_Pedido.Size = New System.Drawing.Size(270, 26)
        Me.mnu_Faturamento_Relatorios_Pedidos_Tipo_Pedido.Tag = "frm_Rel_Faturamento_Pedidos_Tipo_Pedido"
        Me.mnu_Faturamento_Relatorios_Pedidos_Tipo_Pedido.Text = "Tipo de Pedido"
        '
        'ToolStripMenuItem21
        '
        Me.ToolStripMenuItem21.Name = "ToolStripMenuItem21"
        Me.ToolStripMenuItem21.Size = New System.Drawing.Size(267, 6)
        '
        'mnu_Faturamento_Relatorios_Pedidos_Mapa_Cliente
        '
        Me.mnu_Faturamento_Relatorios_Pedidos_Mapa_Cliente.Name = "mnu_Faturamento_Relatorios_Pedidos_Mapa_Cliente"
        Me.mnu_Faturamento_Relatorios_Pedidos_Mapa_Cliente.Size = New System.Drawing.Size(270, 26)
        Me.mnu_Faturamento_Relatorios_Pedidos_Mapa_Cliente.Tag = "frm_Rel_Faturamento_Pedidos_Mapa_Cliente"
        Me.mnu_Faturamento_Relatorios_Pedidos_Mapa_Cliente.Text = "Mapa por Cliente"
        '
        'mnu_Faturamento_Relatorios_Pedidos_Mapa_Produto
        '
        Me.mnu_Faturamento_Relatorios_Pedidos_Mapa_Produto.Name = "mnu_Faturamento_Relatorios_Pedidos_Mapa_Produto"
        Me.mnu_Faturamento_Relatorios_Pedidos_Mapa_Produto.Size = New System.Drawing.Size(270, 26)
        Me.mnu_Faturamento_Relatorios_Pedidos_Mapa_Produto.Tag = "frm_Rel_Faturamento_Pedidos_Mapa_Produto"
        Me.mnu_Faturamento_Relatorios_Pedidos_Mapa_Produto.Text = "Mapa por Produto"
        '
        'mnu_Faturamento_Relatorios_Pedidos_Mapa_Vendedor
        '
        Me.mnu_Faturamento_Relatorios_Pedidos_Mapa_Vendedor.Name = "mnu_Faturamento_Relatorios_Pedidos_Mapa_Vendedor"
        Me.mnu_Faturamento_Relatorios_Pedidos_Mapa_Vendedor.Size = New System.Drawing.Size(270, 26)
        Me.mnu_Faturamento_Relatorios_Pedidos_Mapa_Vendedor.Tag = "frm_Rel_Faturamento_Pedidos_Mapa_Vendedor"
        Me.mnu_Faturamento_Relatorios_Pedidos_Mapa_Vendedor.Text = "Mapa por Vendedor"
        '
        'mnu_Faturamento_Relatorios_Pedidos_Natureza_de_Estoque
        '
        Me.mnu_Faturamento_Relatorios_Pedidos_Natureza_de_Estoque.Name = "mnu_Faturamento_Relatorios_Pedidos_Natureza_de_Estoque"
        Me.mnu_Faturamento_Relatorios_Pedidos_Natureza_de_Estoque.Size = New System.Drawing.Size(270, 26)
        Me.mnu_Faturamento_Relatorios_Pedidos_Natureza_de_Estoque.Tag = "frm_Rel_Faturamento_Pedidos_Natureza_Estoque"
        Me.mnu_Faturamento_Relatorios_Pedidos_Natureza_de_Estoque.Text = "Natureza de Estoque"
        '
        'mnu_Faturamento_Relatorios_Pre_Venda
        '
        Me.mnu_Faturamento_Relatorios_Pre_Venda.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Relatorios_Pre_Venda_Carteira, Me.mnu_Faturamento_Relatorios_Pre_Venda_Cliente, Me.mnu_Faturamento_Relatorios_Pre_Venda_FrPagto, Me.mnu_Faturamento_Relatorios_Pre_Venda_Produto, Me.mnu_Faturamento_Relatorios_Pre_Venda_Status, Me.mnu_Faturamento_Relatorios_Pre_Venda_Vendedor})
        Me.mnu_Faturamento_Relatorios_Pre_Venda.Name = "mnu_Faturamento_Relatorios_Pre_Venda"
        Me.mnu_Faturamento_Relatorios_Pre_Venda.Size = New System.Drawing.Size(254, 26)
        Me.mnu_Faturamento_Relatorios_Pre_Venda.Text = "Pré-Vendas"
        '
        'mnu_Faturamento_Relatorios_Pre_Venda_Carteira
        '
        Me.mnu_Faturamento_Relatorios_Pre_Venda_Carteira.Name = "mnu_Faturamento_Relatorios_Pre_Venda_Carteira"
        Me.mnu_Faturamento_Relatorios_Pre_Venda_Carteira.Size = New System.Drawing.Size(222, 26)
        Me.mnu_Faturamento_Relatorios_Pre_Venda_Carteira.Tag = "frm_Rel_Faturamento_Pre_Venda_Carteira"
        Me.mnu_Faturamento_Relatorios_Pre_Venda_Carteira.Text = "Carteira"
        '
        'mnu_Faturamento_Relatorios_Pre_Venda_Cliente
        '
        Me.mnu_Faturamento_Relatorios_Pre_Venda_Cliente.Name = "mnu_Faturamento_Relatorios_Pre_Venda_Cliente"
        Me.mnu_Faturamento_Relatorios_Pre_Venda_Cliente.Size = New System.Drawing.Size(222, 26)
        Me.mnu_Faturamento_Relatorios_Pre_Venda_Cliente.Tag = "frm_Rel_Faturamento_Pre_Venda_Cliente"
        Me.mnu_Faturamento_Relatorios_Pre_Venda_Cliente.Text = "Cliente"
        '
        'mnu_Faturamento_Relatorios_Pre_Venda_FrPagto
        '
        Me.mnu_Faturamento_Relatorios_Pre_Venda_FrPagto.Name = "mnu_Faturamento_Relatorios_Pre_Venda_FrPagto"
        Me.mnu_Faturamento_Relatorios_Pre_Venda_FrPagto.Size = New System.Drawing.Size(222, 26)
        Me.mnu_Faturamento_Relatorios_Pre_Venda_FrPagto.Tag = "frm_Rel_Faturamento_Pre_Venda_FrPagto"
        Me.mnu_Faturamento_Relatorios_Pre_Venda_FrPagto.Text = "Forma de Pagamento"
        '
        'mnu_Faturamento_Relatorios_Pre_Venda_Produto
        '
        Me.mnu_Faturamento_Relatorios_Pre_Venda_Produto.Name = "mnu_Faturamento_Relatorios_Pre_Venda_Produto"
        Me.mnu_Faturamento_Relatorios_Pre_Venda_Produto.Size = New System.Drawing.Size(222, 26)
        Me.mnu_Faturamento_Relatorios_Pre_Venda_Produto.Tag = "frm_Rel_Faturamento_Pre_Venda_Produto"
        Me.mnu_Faturamento_Relatorios_Pre_Venda_Produto.Text = "Produto"
        '
        'mnu_Faturamento_Relatorios_Pre_Venda_Status
        '
        Me.mnu_Faturamento_Relatorios_Pre_Venda_Status.Name = "mnu_Faturamento_Relatorios_Pre_Venda_Status"
        Me.mnu_Faturamento_Relatorios_Pre_Venda_Status.Size = New System.Drawing.Size(222, 26)
        Me.mnu_Faturamento_Relatorios_Pre_Venda_Status.Tag = "frm_Rel_Faturamento_Pre_Venda_Status"
        Me.mnu_Faturamento_Relatorios_Pre_Venda_Status.Text = "Status"
        '
        'mnu_Faturamento_Relatorios_Pre_Venda_Vendedor
        '
        Me.mnu_Faturamento_Relatorios_Pre_Venda_Vendedor.Name = "mnu_Faturamento_Relatorios_Pre_Venda_Vendedor"
        Me.mnu_Faturamento_Relatorios_Pre_Venda_Vendedor.Size = New System.Drawing.Size(222, 26)
        Me.mnu_Faturamento_Relatorios_Pre_Venda_Vendedor.Tag = "frm_Rel_Faturamento_Pre_Venda_Vendedor"
        Me.mnu_Faturamento_Relatorios_Pre_Venda_Vendedor.Text = "Vendedor"
        '
        'mnu_Financeiro
        '
        Me.mnu_Financeiro.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmFechamentoCaixa, Me.btnMenuHistoricoCaixa, Me.mnu_Financeiro_AgrupamentoDeFatura, Me.mnu_Financeiro_Baixa_Titulos, Me.mnu_Financeiro_BoletosBancarios, Me.mnu_Financeiro_Cadastros, Me.mnu_Financeiro_Contas_APagar, Me.mnu_Financeiro_Cooperativa, Me.mnu_Financeiro_ContasReceber, Me.mnu_Financeiro_Cheques_Recebidos, Me.mnu_Financeiro_Cheques_Emitidos, Me.mnu_Financeiro_ConciliacaoFinanceira, Me.mnu_Financeiro_DDA_APagar, Me.mnu_Financeiro_EmissaoDeRecibos, Me.mnu_Financeiro_ImpressaoColetivaDeDuplicatas, Me.mnu_Financeiro_Importacoes, Me.mnu_Financeiro_Projecoes, Me.mnu_Financeiro_Saldos, Me.mnu_Financeiro_Tesouraria, Me.mnu_Financeiro_Serasa_PEFIN, Me.mnu_Financeiro_Arquivos, Me.mnu_Financeiro_BancoDeDados, Me.mnu_Financeiro_Renegociacao_Titulos, Me.btnAcertoFinanceiroMenu, Me.ToolStripMenuItem41, Me.mnu_Financeiro_Configuracoes, Me.ToolStripMenuItem42, Me.mnu_Financeiro_Relatorios, Me.ComissõesRecebimentosToolStripMenuItem})
        Me.mnu_Financeiro.Name = "mnu_Financeiro"
        Me.mnu_Financeiro.Size = New System.Drawing.Size(83, 21)
        Me.mnu_Financeiro.Text = "F&inanceiro"
        '
        'tsmFechamentoCaixa
        '
        Me.tsmFechamentoCaixa.Name = "tsmFechamentoCaixa"
        Me.tsmFechamentoCaixa.Size = New System.Drawing.Size(290, 26)
        Me.tsmFechamentoCaixa.Text = "Abrir/Fechar Caixa"
        '
        'btnMenuHistoricoCaixa
        '
        Me.btnMenuHistoricoCaixa.Name = "btnMenuHistoricoCaixa"
        Me.btnMenuHistoricoCaixa.Size = New System.Drawing.Size(290, 26)
        Me.btnMenuHistoricoCaixa.Text = "Histórico de Caixa"
        '
        'mnu_Financeiro_AgrupamentoDeFatura
        '
        Me.mnu_Financeiro_AgrupamentoDeFatura.Name = "mnu_Financeiro_AgrupamentoDeFatura"
        Me.mnu_Financeiro_AgrupamentoDeFatura.Size = New System.Drawing.Size(290, 26)
        Me.mnu_Financeiro_AgrupamentoDeFatura.Tag = "frm_Financeiro_Agrupamento_Fatura"
        Me.mnu_Financeiro_AgrupamentoDeFatura.Text = "Agrupamento de Fatura"
        '
        'mnu_Financeiro_Baixa_Titulos
        '
        Me.mnu_Financeiro_Baixa_Titulos.Name = "mnu_Financeiro_Baixa_Titulos"
        Me.mnu_Financeiro_Baixa_Titulos.Size = New System.Drawing.Size(290, 26)
        Me.mnu_Financeiro_Baixa_Titulos.Tag = "frm_Financeiro_Baixa_Titulos"
        Me.mnu_Financeiro_Baixa_Titulos.Text = "Baixa de Títulos"
        Me.mnu_Financeiro_Baixa_Titulos.ToolTipText = "Baixa de Títulos"
        '
        'mnu_Financeiro_BoletosBancarios
        '
        Me.mnu_Financeiro_BoletosBancarios.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_BoletosBancarios_Remessa, Me.mnu_Financeiro_BoletosBancarios_Retorno, Me.mnu_Financeiro_BoletosBancarios_ImpressaoColetiva})
        Me.mnu_Financeiro_BoletosBancarios.Name = "mnu_Financeiro_BoletosBancarios"
        Me.mnu_Financeiro_BoletosBancarios.Size = New System.Drawing.Size(290, 26)
        Me.mnu_Financeiro_BoletosBancarios.Text = "Boletos Bancários"
        '
        'mnu_Financeiro_BoletosBancarios_Remessa
        '
        Me.mnu_Financeiro_BoletosBancarios_Remessa.Name = "mnu_Financeiro_BoletosBancarios_Remessa"
        Me.mnu_Financeiro_BoletosBancarios_Remessa.Size = New System.Drawing.Size(205, 26)
        Me.mnu_Financeiro_BoletosBancarios_Remessa.Tag = "frm_Financeiro_Boletos_Arquivo_Remessa"
        Me.mnu_Financeiro_BoletosBancarios_Remessa.Text = "Arquivo Remessa"
        '
        'mnu_Financeiro_BoletosBancarios_Retorno
        '
        Me.mnu_Financeiro_BoletosBancarios_Retorno.Name = "mnu_Financeiro_BoletosBancarios_Retorno"
        Me.mnu_Financeiro_BoletosBancarios_Retorno.Size = New System.Drawing.Size(205, 26)
        Me.mnu_Financeiro_BoletosBancarios_Retorno.Tag = "frm_Financeiro_Boletos_Arquivo_Retorno"
        Me.mnu_Financeiro_BoletosBancarios_Retorno.Text = "Arquivo Retorno"
        '
        'mnu_Financeiro_BoletosBancarios_ImpressaoColetiva
        '
        Me.mnu_Financeiro_BoletosBancarios_ImpressaoColetiva.Name = "mnu_Financeiro_BoletosBancarios_ImpressaoColetiva"
        Me.mnu_Financeiro_BoletosBancarios_ImpressaoColetiva.Size = New System.Drawing.Size(205, 26)
        Me.mnu_Financeiro_BoletosBancarios_ImpressaoColetiva.Tag = "frm_Financeiro_Boletos_Impressao_Coletiva"
        Me.mnu_Financeiro_BoletosBancarios_ImpressaoColetiva.Text = "Impressão Coletiva"
        '
        'mnu_Financeiro_Cadastros
        '
        Me.mnu_Financeiro_Cadastros.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Cadastros_Carteira, Me.mnu_Financeiro_Conta_Corrente, Me.mnu_Financeiro_Cadastros_Clientes, Me.mnu_Financeiro_Cadastros_Convenios, Me.mnu_Financeiro_Cadastros_Convenios_Carteira, Me.mnu_Financeiro_Cadastros_Convenios_Comando, Me.mnu_Financeiro_Cadastros_Convenios_Especies, Me.mnu_Financeiro_Cadastros_Convenios_Instrucoes, Me.mnu_Convenio_Ocorrencias, Me.mnu_Financeiro_Cadastros_FrPagto, Me.mnu_Financeiro_Cadastros_Fornecedores, Me.mnu_Financeiro_Cadastros_LinhasDeCheque, Me.mnu_Financeiro_Cadastros_Modelo_Baixa_Titulos, Me.mnu_Financeiro_Cadastros_Moedas, Me.mnu_Financeiro_Cadastros_Portador, Me.mnu_Financeiro_Cadastros_Situacoes})
        Me.mnu_Financeiro_Cadastros.Name = "mnu_Financeiro_Cadastros"
        Me.mnu_Financeiro_Cadastros.Size = New System.Drawing.Size(290, 26)
        Me.mnu_Financeiro_Cadastros.Text = "Cadastros"
        '
        'mnu_Financeiro_Cadastros_Carteira
        '
        Me.mnu_Financeiro_Cadastros_Carteira.Name = "mnu_Financeiro_Cadastros_Carteira"
        Me.mnu_Financeiro_Cadastros_Carteira.Size = New System.Drawing.Size(283, 26)
        Me.mnu_Financeiro_Cadastros_Carteira.Tag = "frm_Carteira"
        Me.mnu_Financeiro_Cadastros_Carteira.Text = "Carteira"
        '
        'mnu_Financeiro_Conta_Corrente
        '
        Me.mnu_Financeiro_Conta_Corrente.Name = "mnu_Financeiro_Conta_Corrente"
        Me.mnu_Financeiro_Conta_Corrente.Size = New System.Drawing.Size(283, 26)
        Me.mnu_Financeiro_Conta_Corrente.Tag = "frm_Financeiro_Conta_Corrente"
        Me.mnu_Financeiro_Conta_Corrente.Text = "Conta Corrente"
        '
        'mnu_Financeiro_Cadastros_Clientes
        '
        Me.mnu_Financeiro_Cadastros_Clientes.Name = "mnu_Financeiro_Cadastros_Clientes"
        Me.mnu_Financeiro_Cadastros_Clientes.Size = New System.Drawing.Size(283, 26)
        Me.mnu_Financeiro_Cadastros_Clientes.Tag = "frm_Clientes"
        Me.mnu_Financeiro_Cadastros_Clientes.Text = "Clientes"
        '
        'mnu_Financeiro_Cadastros_Convenios
        '
        Me.mnu_Financeiro_Cadastros_Convenios.Name = "mnu_Financeiro_Cadastros_Convenios"
        Me.mnu_Financeiro_Cadastros_Convenios.Size = New System.Drawing.Size(283, 26)
        Me.mnu_Financeiro_Cadastros_Convenios.Tag = "frm_Financeiro_Boletos_Convenio"
        Me.mnu_Financeiro_Cadastros_Convenios.Text = "Convênios - Emissão de Boletos"
        '
        'mnu_Financeiro_Cadastros_Convenios_Carteira
        '
        Me.mnu_Financeiro_Cadastros_Convenios_Carteira.Name = "mnu_Financeiro_Cadastros_Convenios_Carteira"
        Me.mnu_Financeiro_Cadastros_Convenios_Carteira.Size = New System.Drawing.Size(283, 26)
        Me.mnu_Financeiro_Cadastros_Convenios_Carteira.Tag = "frm_Financeiro_Boletos_Carteira"
        Me.mnu_Financeiro_Cadastros_Convenios_Carteira.Text = "Convênios - Carteira"
        '
        'mnu_Financeiro_Cadastros_Convenios_Comando
        '
        Me.mnu_Financeiro_Cadastros_Convenios_Comando.Name = "mnu_Financeiro_Cadastros_Convenios_Comando"
        Me.mnu_Financeiro_Cadastros_Convenios_Comando.Size = New System.Drawing.Size(283, 26)
        Me.mnu_Financeiro_Cadastros_Convenios_Comando.Tag = "frm_Financeiro_Boletos_Comando"
        Me.mnu_Financeiro_Cadastros_Convenios_Comando.Text = "Convênios - Comando"
        '
        'mnu_Financeiro_Cadastros_Convenios_Especies
        '
        Me.mnu_Financeiro_Cadastros_Convenios_Especies.Name = "mnu_Financeiro_Cadastros_Convenios_Especies"
        Me.mnu_Financeiro_Cadastros_Convenios_Especies.Size = New System.Drawing.Size(283, 26)
        Me.mnu_Financeiro_Cadastros_Convenios_Especies.Tag = "frm_Financeiro_Boletos_Especies"
        Me.mnu_Financeiro_Cadastros_Convenios_Especies.Text = "Convênios - Espécies"
        '
        'mnu_Financeiro_Cadastros_Convenios_Instrucoes
        '
        Me.mnu_Financeiro_Cadastros_Convenios_Instrucoes.Name = "mnu_Financeiro_Cadastros_Convenios_Instrucoes"
        Me.mnu_Financeiro_Cadastros_Convenios_Instrucoes.Size = New System.Drawing.Size(283, 26)
        Me.mnu_Financeiro_Cadastros_Convenios_Instrucoes.Tag = "frm_Financeiro_Boletos_Intrucoes"
        Me.mnu_Financeiro_Cadastros_Convenios_Instrucoes.Text = "Convênios - Instruções"
        '
        'mnu_Convenio_Ocorrencias
        '
        Me.mnu_Convenio_Ocorrencias.Name = "mnu_Convenio_Ocorrencias"
        Me.mnu_Convenio_Ocorrencias.Size = New System.Drawing.Size(283, 26)
        Me.mnu_Convenio_Ocorrencias.Tag = "frm_Financeiro_Convenios_Ocorrencias"
        Me.mnu_Convenio_Ocorrencias.Text = "Convênios - Ocorrências"
        '
        'mnu_Financeiro_Cadastros_FrPagto
        '
        Me.mnu_Financeiro_Cadastros_FrPagto.Name = "mnu_Financeiro_Cadastros_FrPagto"
        Me.mnu_Financeiro_Cadastros_FrPagto.Size = New System.Drawing.Size(283, 26)
        Me.mnu_Financeiro_Cadastros_FrPagto.Tag = "frm_Forma_Pagamento"
        Me.mnu_Financeiro_Cadastros_FrPagto.Text = "Forma de Pagamento"
        '
        'mnu_Financeiro_Cadastros_Fornecedores
        '
        Me.mnu_Financeiro_Cadastros_Fornecedores.Name = "mnu_Financeiro_Cadastros_Fornecedores"
        Me.mnu_Financeiro_Cadastros_Fornecedores.Size = New System.Drawing.Size(283, 26)
        Me.mnu_Financeiro_Cadastros_Fornecedores.Tag = "frm_Fornecedor"
        Me.mnu_Financeiro_Cadastros_Fornecedores.Text = "Fornecedores"
        '
        'mnu_Financeiro_Cadastros_LinhasDeCheque
        '
        Me.mnu_Financeiro_Cadastros_LinhasDeCheque.Name = "mnu_Financeiro_Cadastros_LinhasDeCheque"
        Me.mnu_Financeiro_Cadastros_LinhasDeCheque.Size = New System.Drawing.Size(283, 26)
        Me.mnu_Financeiro_Cadastros_LinhasDeCheque.Tag = "frm_Financeiro_Cheques_Linhas"
        Me.mnu_Financeiro_Cadastros_LinhasDeCheque.Text = "Linhas de Cheque"
        '
        'mnu_Financeiro_Cadastros_Modelo_Baixa_Titulos
        '
        Me.mnu_Financeiro_Cadastros_Modelo_Baixa_Titulos.Name = "mnu_Financeiro_Cadastros_Modelo_Baixa_Titulos"
        Me.mnu_Financeiro_Cadastros_Modelo_Baixa_Titulos.Size = New System.Drawing.Size(283, 26)
        Me.mnu_Financeiro_Cadastros_Modelo_Baixa_Titulos.Tag = "frm_Modelo_Baixa_Titulos"
        Me.mnu_Financeiro_Cadastros_Modelo_Baixa_Titulos.Text = "Modelo de Baixa de Títulos"
        '
        'mnu_Financeiro_Cadastros_Moedas
        '
        Me.mnu_Financeiro_Cadastros_Moedas.Name = "mnu_Financeiro_Cadastros_Moedas"
        Me.mnu_Financeiro_Cadastros_Moedas.Size = New System.Drawing.Size(283, 26)
        Me.mnu_Financeiro_Cadastros_Moedas.Tag = "frm_Financeiro_Moedas"
        Me.mnu_Financeiro_Cadastros_Moedas.Text = "Moedas"
        '
        'mnu_Financeiro_Cadastros_Portador
        '
        Me.mnu_Financeiro_Cadastros_Portador.Name = "mnu_Financeiro_Cadastros_Portador"
        Me.mnu_Financeiro_Cadastros_Portador.Size = New System.Drawing.Size(283, 26)
        Me.mnu_Financeiro_Cadastros_Portador.Tag = "frm_Financeiro_Portador"
        Me.mnu_Financeiro_Cadastros_Portador.Text = "Portador"
        '
        'mnu_Financeiro_Cadastros_Situacoes
        '
        Me.mnu_Financeiro_Cadastros_Situacoes.Name = "mnu_Financeiro_Cadastros_Situacoes"
        Me.mnu_Financeiro_Cadastros_Situacoes.Size = New System.Drawing.Size(283, 26)
        Me.mnu_Financeiro_Cadastros_Situacoes.Tag = "frmSituacaoTitulos"
        Me.mnu_Financeiro_Cadastros_Situacoes.Text = "Situações"
        '
        'mnu_Financeiro_Contas_APagar
        '
        Me.mnu_Financeiro_Contas_APagar.Name = "mnu_Financeiro_Contas_APagar"
        Me.mnu_Financeiro_Contas_APagar.Size = New System.Drawing.Size(290, 26)
        Me.mnu_Financeiro_Contas_APagar.Tag = "frm_Financeiro_Titulos_APagar"
        Me.mnu_Financeiro_Contas_APagar.Text = "Contas a Pagar"
        '
        'mnu_Financeiro_Cooperativa
        '
        Me.mnu_Financeiro_Cooperativa.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Acerto_Financeiro_Cooperativa, Me.mnu_Financeiro_Acerto_Financeiro_Bonificacao})
        Me.mnu_Financeiro_Cooperativa.Name = "mnu_Financeiro_Cooperativa"
        Me.mnu_Financeiro_Cooperativa.Size = New System.Drawing.Size(290, 26)
        Me.mnu_Financeiro_Cooperativa.Text = "Cooperativa"
        '
        'mnu_Financeiro_Acerto_Financeiro_Cooperativa
        '
        Me.mnu_Financeiro_Acerto_Financeiro_Cooperativa.Name = "mnu_Financeiro_Acerto_Financeiro_Cooperativa"
        Me.mnu_Financeiro_Acerto_Financeiro_Cooperativa.Size = New System.Drawing.Size(334, 26)
        Me.mnu_Financeiro_Acerto_Financeiro_Cooperativa.Tag = "frm_Financeiro_Acerto_Cooperados"
        Me.mnu_Financeiro_Acerto_Financeiro_Cooperativa.Text = "Acerto Financeiro - Cooperados"
        '
        'mnu_Financeiro_Acerto_Financeiro_Bonificacao
        '
        Me.mnu_Financeiro_Acerto_Financeiro_Bonificacao.Name = "mnu_Financeiro_Acerto_Financeiro_Bonificacao"
        Me.mnu_Financeiro_Acerto_Financeiro_Bonificacao.Size = New System.Drawing.Size(334, 26)
        Me.mnu_Financeiro_Acerto_Financeiro_Bonificacao.Tag = "frm_Financeiro_Cooperativa_Bonificacao"
        Me.mnu_Financeiro_Acerto_Financeiro_Bonificacao.Text = "Acerto Financeiro - Acréscimo/Desconto"
        '
        'mnu_Financeiro_ContasReceber
        '
        Me.mnu_Financeiro_ContasReceber.Name = "mnu_Financeiro_ContasReceber"
        Me.mnu_Financeiro_ContasReceber.Size = New System.Drawing.Size(290, 26)
        Me.mnu_Financeiro_ContasReceber.Tag = "frm_Financeiro_Titulos_AReceber"
        Me.mnu_Financeiro_ContasReceber.Text = "Contas a Receber"
        '
        'mnu_Financeiro_Cheques_Recebidos
        '
        Me.mnu_Financeiro_Cheques_Recebidos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Cheques_Recebidos_Cadastrar, Me.mnu_Financeiro_Cheques_Recebidos_Baixar})
        Me.mnu_Financeiro_Cheques_Recebidos.Name = "mnu_Financeiro_Cheques_Recebidos"
        Me.mnu_Financeiro_Cheques_Recebidos.Size = New System.Drawing.Size(290, 26)
        Me.mnu_Financeiro_Cheques_Recebidos.Text = "Cheques Recebidos"
        '
        'mnu_Financeiro_Cheques_Recebidos_Cadastrar
        '
        Me.mnu_Financeiro_Cheques_Recebidos_Cadastrar.Name = "mnu_Financeiro_Cheques_Recebidos_Cadastrar"
        Me.mnu_Financeiro_Cheques_Recebidos_Cadastrar.Size = New System.Drawing.Size(149, 26)
        Me.mnu_Financeiro_Cheques_Recebidos_Cadastrar.Tag = "frm_Financeiro_Cheques_Recebidos"
        Me.mnu_Financeiro_Cheques_Recebidos_Cadastrar.Text = "Cadastrar"
        '
        'mnu_Financeiro_Cheques_Recebidos_Baixar
        '
        Me.mnu_Financeiro_Cheques_Recebidos_Baixar.Name = "mnu_Financeiro_Cheques_Recebidos_Baixar"
        Me.mnu_Financeiro_Cheques_Recebidos_Baixar.Size = New System.Drawing.Size(149, 26)
        Me.mnu_Financeiro_Cheques_Recebidos_Baixar.Tag = "frm_Financeiro_Cheques_Recebidos_Baixas"
        Me.mnu_Financeiro_Cheques_Recebidos_Baixar.Text = "Baixar"
        '
        'mnu_Financeiro_Cheques_Emitidos
        '
        Me.mnu_Financeiro_Cheques_Emitidos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Cheques_Emitidos_Cadastrar, Me.mnu_Financeiro_Cheques_Emitidos_Baixar, Me.mnu_Financeiro_Cheques_Emitidos_ImpressãoColetiva})
        Me.mnu_Financeiro_Cheques_Emitidos.Name = "mnu_Financeiro_Cheques_Emitidos"
        Me.mnu_Financeiro_Cheques_Emitidos.Size = New System.Drawing.Size(290, 26)
        Me.mnu_Financeiro_Cheques_Emitidos.Text = "Cheques Emitidos"
        '
        'mnu_Financeiro_Cheques_Emitidos_Cadastrar
        '
        Me.mnu_Financeiro_Cheques_Emitidos_Cadastrar.Name = "mnu_Financeiro_Cheques_Emitidos_Cadastrar"
        Me.mnu_Financeiro_Cheques_Emitidos_Cadastrar.Size = New System.Drawing.Size(205, 26)
        Me.mnu_Financeiro_Cheques_Emitidos_Cadastrar.Tag = "frm_Financeiro_Cheques_Emitidos"
        Me.mnu_Financeiro_Cheques_Emitidos_Cadastrar.Text = "Cadastrar"
        '
        'mnu_Financeiro_Cheques_Emitidos_Baixar
        '
        Me.mnu_Financeiro_Cheques_Emitidos_Baixar.Name = "mnu_Financeiro_Cheques_Emitidos_Baixar"
        Me.mnu_Financeiro_Cheques_Emitidos_Baixar.Size = New System.Drawing.Size(205, 26)
        Me.mnu_Financeiro_Cheques_Emitidos_Baixar.Tag = "frm_Financeiro_Cheques_Emitidos_Baixas"
        Me.mnu_Financeiro_Cheques_Emitidos_Baixar.Text = "Baixar"
        '
        'mnu_Financeiro_Cheques_Emitidos_ImpressãoColetiva
        '
        Me.mnu_Financeiro_Cheques_Emitidos_ImpressãoColetiva.Name = "mnu_Financeiro_Cheques_Emitidos_ImpressãoColetiva"
        Me.mnu_Financeiro_Cheques_Emitidos_ImpressãoColetiva.Size = New System.Drawing.Size(205, 26)
        Me.mnu_Financeiro_Cheques_Emitidos_ImpressãoColetiva.Tag = "frm_Financeiro_Cheques_Impressao_Coletiva"
        Me.mnu_Financeiro_Cheques_Emitidos_ImpressãoColetiva.Text = "Impressão Coletiva"
        '
        'mnu_Financeiro_ConciliacaoFinanceira
        '
        Me.mnu_Financeiro_ConciliacaoFinanceira.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_ConciliacaoFinanceira_ExtratoBancario, Me.mnu_Financeiro_ConciliacaoFinanceira_Conciliacao_Normal, Me.mnu_Financeiro_ConciliacaoFinanceira_Conciliacao_Manual_Extrato, Me.ConciliaçãoFinanceiraExtratoBancárioAutomáticaToolStripMenuItem})
        Me.mnu_Financeiro_ConciliacaoFinanceira.Name = "mnu_Financeiro_ConciliacaoFinanceira"
        Me.mnu_Financeiro_ConciliacaoFinanceira.Size = New System.Drawing.Size(290, 26)
        Me.mnu_Financeiro_ConciliacaoFinanceira.Text = "Conciliação Financeira"
        '
        'mnu_Financeiro_ConciliacaoFinanceira_ExtratoBancario
        '
        Me.mnu_Financeiro_ConciliacaoFinanceira_ExtratoBancario.Name = "mnu_Financeiro_ConciliacaoFinanceira_ExtratoBancario"
        Me.mnu_Financeiro_ConciliacaoFinanceira_ExtratoBancario.Size = New System.Drawing.Size(418, 26)
        Me.mnu_Financeiro_ConciliacaoFinanceira_ExtratoBancario.Tag = "frm_Financeiro_Extrato_Bancario"
        Me.mnu_Financeiro_ConciliacaoFinanceira_ExtratoBancario.Text = "Extrato Bancário"
        '
        'mnu_Financeiro_ConciliacaoFinanceira_Conciliacao_Normal
        '
        Me.mnu_Financeiro_ConciliacaoFinanceira_Conciliacao_Normal.Name = "mnu_Financeiro_ConciliacaoFinanceira_Conciliacao_Normal"
        Me.mnu_Financeiro_ConciliacaoFinanceira_Conciliacao_Normal.Size = New System.Drawing.Size(418, 26)
        Me.mnu_Financeiro_ConciliacaoFinanceira_Conciliacao_Normal.Tag = "frm_Financeiro_Conciliacao"
        Me.mnu_Financeiro_ConciliacaoFinanceira_Conciliacao_Normal.Text = "Conciliação Financeira - Padrão"
        '
        'mnu_Financeiro_ConciliacaoFinanceira_Conciliacao_Manual_Extrato
        '
        Me.mnu_Financeiro_ConciliacaoFinanceira_Conciliacao_Manual_Extrato.Name = "mnu_Financeiro_ConciliacaoFinanceira_Conciliacao_Manual_Extrato"
        Me.mnu_Financeiro_ConciliacaoFinanceira_Conciliacao_Manual_Extrato.Size = New System.Drawing.Size(418, 26)
        Me.mnu_Financeiro_ConciliacaoFinanceira_Conciliacao_Manual_Extrato.Tag = "frm_Financeiro_Conciliacao_Extrato_Manual"
        Me.mnu_Financeiro_ConciliacaoFinanceira_Conciliacao_Manual_Extrato.Text = "Conciliação Financeira - Extrato Bancário"
        '
        'ConciliaçãoFinanceiraExtratoBancárioAutomáticaToolStripMenuItem
        '
        Me.ConciliaçãoFinanceiraExtratoBancárioAutomáticaToolStripMenuItem.Name = "ConciliaçãoFinanceiraExtratoBancárioAutomáticaToolStripMenuItem"
        Me.ConciliaçãoFinanceiraExtratoBancárioAutomáticaToolStripMenuItem.Size = New System.Drawing.Size(418, 26)
        Me.ConciliaçãoFinanceiraExtratoBancárioAutomáticaToolStripMenuItem.Tag = "frmConciliacaoFinanceira"
        Me.ConciliaçãoFinanceiraExtratoBancárioAutomáticaToolStripMenuItem.Text = "Conciliação Financeira - Extrato Bancário - Automática"
        '
        'mnu_Financeiro_DDA_APagar
        '
        Me.mnu_Financeiro_DDA_APagar.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_DDA_APagar_Remessa, Me.mnu_Financeiro_DDA_APagar_Retorno})
        Me.mnu_Financeiro_DDA_APagar.Name = "mnu_Financeiro_DDA_APagar"
        Me.mnu_Financeiro_DDA_APagar.Size = New System.Drawing.Size(290, 26)
        Me.mnu_Financeiro_DDA_APagar.Text = "DDA - Contas a Pagar"
        '
        'mnu_Financeiro_DDA_APagar_Remessa
        '
        Me.mnu_Financeiro_DDA_APagar_Remessa.Name = "mnu_Financeiro_DDA_APagar_Remessa"
        Me.mnu_Financeiro_DDA_APagar_Remessa.Size = New System.Drawing.Size(243, 26)
        Me.mnu_Financeiro_DDA_APagar_Remessa.Tag = "frm_Financeiro_DDA_Arquivo_Remessa"
        Me.mnu_Financeiro_DDA_APagar_Remessa.Text = "Exportar Remessa - DDA"
        '
        'mnu_Financeiro_DDA_APagar_Retorno
        '
        Me.mnu_Financeiro_DDA_APagar_Retorno.Name = "mnu_Financeiro_DDA_APagar_Retorno"
        Me.mnu_Financeiro_DDA_APagar_Retorno.Size = New System.Drawing.Size(243, 26)
        Me.mnu_Financeiro_DDA_APagar_Retorno.Tag = "frm_Financeiro_DDA_Arquivo_Retorno"
        Me.mnu_Financeiro_DDA_APagar_Retorno.Text = "Importar Retorno - DDA"
        '
        'mnu_Financeiro_EmissaoDeRecibos
        '
        Me.mnu_Financeiro_EmissaoDeRecibos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Emissao_Recibos_Emitir, Me.mnu_Financeiro_Emissao_Recibos_Impressao_Coletiva})
        Me.mnu_Financeiro_EmissaoDeRecibos.Name = "mnu_Financeiro_EmissaoDeRecibos"
        Me.mnu_Financeiro_EmissaoDeRecibos.Size = New System.Drawing.Size(290, 26)
        Me.mnu_Financeiro_EmissaoDeRecibos.Tag = ""
        Me.mnu_Financeiro_EmissaoDeRecibos.Text = "Emissão de Recibos"
        '
        'mnu_Financeiro_Emissao_Recibos_Emitir
        '
        Me.mnu_Financeiro_Emissao_Recibos_Emitir.Name = "mnu_Financeiro_Emissao_Recibos_Emitir"
        Me.mnu_Financeiro_Emissao_Recibos_Emitir.Size = New System.Drawing.Size(205, 26)
        Me.mnu_Financeiro_Emissao_Recibos_Emitir.Tag = "frm_Financeiro_Recibos"
        Me.mnu_Financeiro_Emissao_Recibos_Emitir.Text = "Emitir Recibo"
        '
        'mnu_Financeiro_Emissao_Recibos_Impressao_Coletiva
        '
        Me.mnu_Financeiro_Emissao_Recibos_Impressao_Coletiva.Name = "mnu_Financeiro_Emissao_Recibos_Impressao_Coletiva"
        Me.mnu_Financeiro_Emissao_Recibos_Impressao_Coletiva.Size = New System.Drawing.Size(205, 26)
        Me.mnu_Financeiro_Emissao_Recibos_Impressao_Coletiva.Tag = "frm_Financeiro_Recibos_Impressao_Coletiva"
        Me.mnu_Financeiro_Emissao_Recibos_Impressao_Coletiva.Text = "Impressão Coletiva"
        '
        'mnu_Financeiro_ImpressaoColetivaDeDuplicatas
        '
        Me.mnu_Financeiro_ImpressaoColetivaDeDuplicatas.Name = "mnu_Financeiro_ImpressaoColetivaDeDuplicatas"
        Me.mnu_Financeiro_ImpressaoColetivaDeDuplicatas.Size = New System.Drawing.Size(290, 26)
        Me.mnu_Financeiro_ImpressaoColetivaDeDuplicatas.Tag = "frm_Financeiro_Impressao_Coletiva_Duplicata"
        Me.mnu_Financeiro_ImpressaoColetivaDeDuplicatas.Text = "Impressão Coletiva de Duplicatas"
        '
        'mnu_Financeiro_Importacoes
        '
        Me.mnu_Financeiro_Importacoes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Importacoes_Extrato_Banco, Me.mnu_Financeiro_Importacoes_SitefCartoes, Me.ToolStripMenuItem3, Me.mnu_Financeiro_Importacoes_Folha_Pagto, Me.mnu_Financeiro_Importacoes_Folha_PagtoConfig, Me.ToolStripMenuItem4})
        Me.mnu_Financeiro_Importacoes.Name = "mnu_Financeiro_Importacoes"
        Me.mnu_Financeiro_Importacoes.Size = New System.Drawing.Size(290, 26)
        Me.mnu_Financeiro_Importacoes.Text = "Importações"
        '
        'mnu_Financeiro_Importacoes_Extrato_Banco
        '
        Me.mnu_Financeiro_Importacoes_Extrato_Banco.Name = "mnu_Financeiro_Importacoes_Extrato_Banco"
        Me.mnu_Financeiro_Importacoes_Extrato_Banco.Size = New System.Drawing.Size(315, 26)
        Me.mnu_Financeiro_Importacoes_Extrato_Banco.Tag = "frm_Financeiro_Extrato_Bancario"
        Me.mnu_Financeiro_Importacoes_Extrato_Banco.Text = "Extrato Bancos"
        '
        'mnu_Financeiro_Importacoes_SitefCartoes
        '
        Me.mnu_Financeiro_Importacoes_SitefCartoes.Name = "mnu_Financeiro_Importacoes_SitefCartoes"
        Me.mnu_Financeiro_Importacoes_SitefCartoes.Size = New System.Drawing.Size(315, 26)
        Me.mnu_Financeiro_Importacoes_SitefCartoes.Tag = "frm_Importar_Sitef"
        Me.mnu_Financeiro_Importacoes_SitefCartoes.Text = "Sitef / Cartões"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(312, 6)
        '
        'mnu_Financeiro_Importacoes_Folha_Pagto
        '
        Me.mnu_Financeiro_Importacoes_Folha_Pagto.Name = "mnu_Financeiro_Importacoes_Folha_Pagto"
        Me.mnu_Financeiro_Importacoes_Folha_Pagto.Size = New System.Drawing.Size(315, 26)
        Me.mnu_Financeiro_Importacoes_Folha_Pagto.Tag = "frm_Importar_Folha_Pagamento"
        Me.mnu_Financeiro_Importacoes_Folha_Pagto.Text = "Folha de Pagamento"
        '
        'mnu_Financeiro_Importacoes_Folha_PagtoConfig
        '
        Me.mnu_Financeiro_Importacoes_Folha_PagtoConfig.Name = "mnu_Financeiro_Importacoes_Folha_PagtoConfig"
        Me.mnu_Financeiro_Importacoes_Folha_PagtoConfig.Size = New System.Drawing.Size(315, 26)
        Me.mnu_Financeiro_Importacoes_Folha_PagtoConfig.Tag = "frm_Filial_Configuracoes_Importar_Folha_Pagamento"
        Me.mnu_Financeiro_Importacoes_Folha_PagtoConfig.Text = "Folha de Pagamento - Configurações"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(312, 6)
        '
        'mnu_Financeiro_Projecoes
        '
        Me.mnu_Financeiro_Projecoes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Projecoes_Cadastro, Me.mnu_Financeiro_Projecoes_Autorizacao})
        Me.mnu_Financeiro_Projecoes.Name = "mnu_Financeiro_Projecoes"
        Me.mnu_Financeiro_Projecoes.Size = New System.Drawing.Size(290, 26)
        Me.mnu_Financeiro_Projecoes.Tag = "frm_Financeiro_Projecoes"
        Me.mnu_Financeiro_Projecoes.Text = "Projeções Financeiras"
        '
        'mnu_Financeiro_Projecoes_Cadastro
        '
        Me.mnu_Financeiro_Projecoes_Cadastro.Name = "mnu_Financeiro_Projecoes_Cadastro"
        Me.mnu_Financeiro_Projecoes_Cadastro.Size = New System.Drawing.Size(240, 26)
        Me.mnu_Financeiro_Projecoes_Cadastro.Text = "Cadastro"
        '
        'mnu_Financeiro_Projecoes_Autorizacao
        '
        Me.mnu_Financeiro_Projecoes_Autorizacao.Name = "mnu_Financeiro_Projecoes_Autorizacao"
        Me.mnu_Financeiro_Projecoes_Autorizacao.Size = New System.Drawing.Size(240, 26)
        Me.mnu_Financeiro_Projecoes_Autorizacao.Text = "Aguardando Autorização"
        '
        'mnu_Financeiro_Saldos
        '
        Me.mnu_Financeiro_Saldos.Name = "mnu_Financeiro_Saldos"
        Me.mnu_Financeiro_Saldos.Size = New System.Drawing.Size(290, 26)
        Me.mnu_Financeiro_Saldos.Tag = "frm_Financeiro_Saldos_Conta_Corrente"
        Me.mnu_Financeiro_Saldos.Text = "Saldos de Contas Correntes"
        '
        'mnu_Financeiro_Tesouraria
        '
        Me.mnu_Financeiro_Tesouraria.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LançamentosDiáriosToolStripMenuItem, Me.TransferênciasEntreContasToolStripMenuItem})
        Me.mnu_Financeiro_Tesouraria.Name = "mnu_Financeiro_Tesouraria"
        Me.mnu_Financeiro_Tesouraria.Size = New System.Drawing.Size(290, 26)
        Me.mnu_Financeiro_Tesouraria.Text = "Tesouraria"
        '
        'LançamentosDiáriosToolStripMenuItem
        '
        Me.LançamentosDiáriosToolStripMenuItem.Name = "LançamentosDiáriosToolStripMenuItem"
        Me.LançamentosDiáriosToolStripMenuItem.Size = New System.Drawing.Size(324, 26)
        Me.LançamentosDiáriosToolStripMenuItem.Tag = "frm_Financeiro_Lancamentos_Diarios"
        Me.LançamentosDiáriosToolStripMenuItem.Text = "Lançamentos Diários"
        '
        'TransferênciasEntreContasToolStripMenuItem
        '
        Me.TransferênciasEntreContasToolStripMenuItem.Name = "TransferênciasEntreContasToolStripMenuItem"
        Me.TransferênciasEntreContasToolStripMenuItem.Size = New System.Drawing.Size(324, 26)
        Me.TransferênciasEntreContasToolStripMenuItem.Tag = "frm_Financeiro_Conta_Corrente_Transferencias"
        Me.TransferênciasEntreContasToolStripMenuItem.Text = "Transferências entre Contas Correntes"
        '
        'mnu_Financeiro_Serasa_PEFIN
        '
        Me.mnu_Financeiro_Serasa_PEFIN.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_PEFIN_Configuracoes, Me.mnu_Financeiro_PEFIN_Ocorrencias})
        Me.mnu_Financeiro_Serasa_PEFIN.Name = "mnu_Financeiro_Serasa_PEFIN"
        Me.mnu_Financeiro_Serasa_PEFIN.Size = New System.Drawing.Size(290, 26)
        Me.mnu_Financeiro_Serasa_PEFIN.Text = "Serasa - PEFIN"
        '
        'mnu_Financeiro_PEFIN_Configuracoes
        '
        Me.mnu_Financeiro_PEFIN_Configuracoes.Name = "mnu_Financeiro_PEFIN_Configuracoes"
        Me.mnu_Financeiro_PEFIN_Configuracoes.Size = New System.Drawing.Size(264, 26)
        Me.mnu_Financeiro_PEFIN_Configuracoes.Tag = "frm_Financeiro_PEFIN_Configuracoes"
        Me.mnu_Financeiro_PEFIN_Configuracoes.Text = "Configurações"
        '
        'mnu_Financeiro_PEFIN_Ocorrencias
        '
        Me.mnu_Financeiro_PEFIN_Ocorrencias.Name = "mnu_Financeiro_PEFIN_Ocorrencias"
        Me.mnu_Financeiro_PEFIN_Ocorrencias.Size = New System.Drawing.Size(264, 26)
        Me.mnu_Financeiro_PEFIN_Ocorrencias.Tag = "frm_Financeiro_PEFIN_Ocorrencias"
        Me.mnu_Financeiro_PEFIN_Ocorrencias.Text = "Ocorrências - Movimentação"
        '
        'mnu_Financeiro_Arquivos
        '
        Me.mnu_Financeiro_Arquivos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Arquivos_Exportar_Serasa})
        Me.mnu_Financeiro_Arquivos.Name = "mnu_Financeiro_Arquivos"
        Me.mnu_Financeiro_Arquivos.Size = New System.Drawing.Size(290, 26)
        Me.mnu_Financeiro_Arquivos.Text = "Gerador de Arquivos"
        '
        'mnu_Financeiro_Arquivos_Exportar_Serasa
        '
        Me.mnu_Financeiro_Arquivos_Exportar_Serasa.Name = "mnu_Financeiro_Arquivos_Exportar_Serasa"
        Me.mnu_Financeiro_Arquivos_Exportar_Serasa.Size = New System.Drawing.Size(237, 26)
        Me.mnu_Financeiro_Arquivos_Exportar_Serasa.Tag = "frm_Exportar_SERASA"
        Me.mnu_Financeiro_Arquivos_Exportar_Serasa.Text = "Exportar Serasa - PEFIN"
        '
        'mnu_Financeiro_BancoDeDados
        '
        Me.mnu_Financeiro_BancoDeDados.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_BancoDeDados_ManutencaoDeDados, Me.mnu_Financeiro_BancoDeDados_RecalculaLancamentosFinanceiros})
        Me.mnu_Financeiro_BancoDeDados.Name = "mnu_Financeiro_BancoDeDados"
        Me.mnu_Financeiro_BancoDeDados.Size = New System.Drawing.Size(290, 26)
        Me.mnu_Financeiro_BancoDeDados.Text = "Banco de Dados"
        '
        'mnu_Financeiro_BancoDeDados_ManutencaoDeDados
        '
        Me.mnu_Financeiro_BancoDeDados_ManutencaoDeDados.Name = "mnu_Financeiro_BancoDeDados_ManutencaoDeDados"
        Me.mnu_Financeiro_BancoDeDados_ManutencaoDeDados.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_BancoDeDados_ManutencaoDeDados.Tag = "frm_Financeiro_Manutencao"
        Me.mnu_Financeiro_BancoDeDados_ManutencaoDeDados.Text = "Manutenção de Dados"
        '
        'mnu_Financeiro_BancoDeDados_RecalculaLancamentosFinanceiros
        '
        Me.mnu_Financeiro_BancoDeDados_RecalculaLancamentosFinanceiros.Name = "mnu_Financeiro_BancoDeDados_RecalculaLancamentosFinanceiros"
        Me.mnu_Financeiro_BancoDeDados_RecalculaLancamentosFinanceiros.Size = New System.Drawing.Size(303, 26)
        Me.mnu_Financeiro_BancoDeDados_RecalculaLancamentosFinanceiros.Tag = "frm_Recalcula_Lancamentos_Financeiros"
        Me.mnu_Financeiro_BancoDeDados_RecalculaLancamentosFinanceiros.Text = "Recalcula Lançamentos Financeiros"
        '
        'mnu_Financeiro_Renegociacao_Titulos
        '
        Me.mnu_Financeiro_Renegociacao_Titulos.Name = "mnu_Financeiro_Renegociacao_Titulos"
        Me.mnu_Financeiro_Renegociacao_Titulos.Size = New System.Drawing.Size(290, 26)
        Me.mnu_Financeiro_Renegociacao_Titulos.Tag = "frm_Financeiro_Renegociacao"
        Me.mnu_Financeiro_Renegociacao_Titulos.Text = "Renegociação de Títulos"
        '
        'btnAcertoFinanceiroMenu
        '
        Me.btnAcertoFinanceiroMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAcertoFinanceiro, Me.btnAcertoFinanceiroOperacoes})
        Me.btnAcertoFinanceiroMenu.Name = "btnAcertoFinanceiroMenu"
        Me.btnAcertoFinanceiroMenu.Size = New System.Drawing.Size(290, 26)
        Me.btnAcertoFinanceiroMenu.Text = "Acerto Financeiro"
        '
        'btnAcertoFinanceiro
        '
        Me.btnAcertoFinanceiro.Name = "btnAcertoFinanceiro"
        Me.btnAcertoFinanceiro.Size = New System.Drawing.Size(227, 26)
        Me.btnAcertoFinanceiro.Tag = "frmAcertoFinanceiro"
        Me.btnAcertoFinanceiro.Text = "Acerto Financeiro"
        '
        'btnAcertoFinanceiroOperacoes
        '
        Me.btnAcertoFinanceiroOperacoes.Name = "btnAcertoFinanceiroOperacoes"
        Me.btnAcertoFinanceiroOperacoes.Size = New System.Drawing.Size(227, 26)
        Me.btnAcertoFinanceiroOperacoes.Tag = "frmAcertoFinanceiroOperacoes"
        Me.btnAcertoFinanceiroOperacoes.Text = "Cadastro de Operação"
        '
        'ToolStripMenuItem41
        '
        Me.ToolStripMenuItem41.Name = "ToolStripMenuItem41"
        Me.ToolStripMenuItem41.Size = New System.Drawing.Size(287, 6)
        '
        'mnu_Financeiro_Configuracoes
        '
        Me.mnu_Financeiro_Configuracoes.Name = "mnu_Financeiro_Configuracoes"
        Me.mnu_Financeiro_Configuracoes.Size = New System.Drawing.Size(290, 26)
        Me.mnu_Financeiro_Configuracoes.Tag = "frm_Financeiro_Configuracoes"
        Me.mnu_Financeiro_Configuracoes.Text = "Configurações"
        '
        'ToolStripMenuItem42
        '
        Me.ToolStripMenuItem42.Name = "ToolStripMenuItem42"
        Me.ToolStripMenuItem42.Size = New System.Drawing.Size(287, 6)
        '
        'mnu_Financeiro_Relatorios
        '
        Me.mnu_Financeiro_Relatorios.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Relatorios_Adiantamentos, Me.mnu_Financeiro_Relatorios_BalanceteGerencial, Me.mnu_Financeiro_Relatorios_Cadastros, Me.mnu_Financeiro_Relatorios_ContasAReceber, Me.mnu_Financeiro_Relatorios_ContasAReceberJuros, Me.mnu_Financeiro_Relatorios_ContasAReceberPosicao, Me.mnu_Financeiro_Relatorios_ContasAPagar, Me.mnu_Financeiro_Relatorios_ContasAPagar_Juros, Me.mnu_Financeiro_Relatorios_ContasAPagarPosicao, Me.mnu_Financeiro_Relatorios_ChequesEmitidos, Me.mnu_Financeiro_Relatorios_ChequesRecebidos, Me.mnu_Financeiro_Relatorios_Duplicatas, Me.mnu_Financeiro_Relatorios_Extrato_Bancario, Me.mnu_Financeiro_Relatorios_FluxoDeCaixaPrevisto, Me.mnu_Financeiro_Relatorios_FluxoDeCaixaRealizado, Me.FluxoDeCaixaPrevistoXRelalizadoToolStripMenuItem, Me.mnu_Financeiro_Relatorios_ExtratoContaCorrente, Me.mnu_Financeiro_Relatorios_Pagamentos, Me.mnu_Financeiro_Relatorios_Recebimentos, Me.mnu_Financeiro_Relatorios_Pagamentos_Recebimentos, Me.mnu_Financeiro_Relatorios_Projecoes})
        Me.mnu_Financeiro_Relatorios.Name = "mnu_Financeiro_Relatorios"
        Me.mnu_Financeiro_Relatorios.Size = New System.Drawing.Size(290, 26)
        Me.mnu_Financeiro_Relatorios.Text = "Relatórios"
        '
        'mnu_Financeiro_Relatorios_Adiantamentos
        '
        Me.mnu_Financeiro_Relatorios_Adiantamentos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Relatorios_Adiantamentos_Entidade, Me.mnu_Financeiro_Relatorios_Adiantamentos_Recebimentos})
        Me.mnu_Financeiro_Relatorios_Adiantamentos.Name = "mnu_Financeiro_Relatorios_Adiantamentos"
        Me.mnu_Financeiro_Relatorios_Adiantamentos.Size = New System.Drawing.Size(304, 26)
        Me.mnu_Financeiro_Relatorios_Adiantamentos.Text = "Adiantamentos"
        '
        'mnu_Financeiro_Relatorios_Adiantamentos_Entidade
        '
        Me.mnu_Financeiro_Relatorios_Adiantamentos_Entidade.Name = "mnu_Financeiro_Relatorios_Adiantamentos_Entidade"
        Me.mnu_Financeiro_Relatorios_Adiantamentos_Entidade.Size = New System.Drawing.Size(176, 26)
        Me.mnu_Financeiro_Relatorios_Adiantamentos_Entidade.Tag = "frm_Rel_Financeiro_Adiantamentos_Entidade"
        Me.mnu_Financeiro_Relatorios_Adiantamentos_Entidade.Text = "Entidade"
        '
        'mnu_Financeiro_Relatorios_Adiantamentos_Recebimentos
        '
        Me.mnu_Financeiro_Relatorios_Adiantamentos_Recebimentos.Name = "mnu_Financeiro_Relatorios_Adiantamentos_Recebimentos"
        Me.mnu_Financeiro_Relatorios_Adiantamentos_Recebimentos.Size = New System.Drawing.Size(176, 26)
        Me.mnu_Financeiro_Relatorios_Adiantamentos_Recebimentos.Tag = "frm_Rel_Financeiro_Adiantamentos_Recebimento"
        Me.mnu_Financeiro_Relatorios_Adiantamentos_Recebimentos.Text = "Recebimentos"
        '
        'mnu_Financeiro_Relatorios_BalanceteGerencial
        '
        Me.mnu_Financeiro_Relatorios_BalanceteGerencial.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Relatorios_BalanceteGerencialEmpresa})
        Me.mnu_Financeiro_Relatorios_BalanceteGerencial.Name = "mnu_Financeiro_Relatorios_BalanceteGerencial"
        Me.mnu_Financeiro_Relatorios_BalanceteGerencial.Size = New System.Drawing.Size(304, 26)
        Me.mnu_Financeiro_Relatorios_BalanceteGerencial.Text = "Balancete Gerencial"
        '
        'mnu_Financeiro_Relatorios_BalanceteGerencialEmpresa
        '
        Me.mnu_Financeiro_Relatorios_BalanceteGerencialEmpresa.Name = "mnu_Financeiro_Relatorios_BalanceteGerencialEmpresa"
        Me.mnu_Financeiro_Relatorios_BalanceteGerencialEmpresa.Size = New System.Drawing.Size(143, 26)
        Me.mnu_Financeiro_Relatorios_BalanceteGerencialEmpresa.Tag = "frm_Rel_Financeiro_Balancete_Gerencial_Emmpresa"
        Me.mnu_Financeiro_Relatorios_BalanceteGerencialEmpresa.Text = "Empresa"
        '
        'mnu_Financeiro_Relatorios_Cadastros
        '
        Me.mnu_Financeiro_Relatorios_Cadastros.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Relatorios_Cadastros_Entidades, Me.mnu_Financeiro_Relatorios_Cadastros_Usuarios})
        Me.mnu_Financeiro_Relatorios_Cadastros.Name = "mnu_Financeiro_Relatorios_Cadastros"
        Me.mnu_Financeiro_Relatorios_Cadastros.Size = New System.Drawing.Size(304, 26)
        Me.mnu_Financeiro_Relatorios_Cadastros.Text = "Cadastros"
        '
        'mnu_Financeiro_Relatorios_Cadastros_Entidades
        '
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Todos, Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Clientes, Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesVendedores, Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesTipo, Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesCidade, Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_ClientesEstadoUF, Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Clientes_Melhor_Dia_Vencimento, Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Fornecedores, Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Transportadores, Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Vendedores, Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Funcionarios, Me.mnu_Financeiro_Relatorios_Cadastros_Enttidades_GraficoCPFCNPJ, Me.ToolStripMenuItem_Financeiro_Cadastros, Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Mala_Direta, Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Aniversarios})
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades.Name = "mnu_Financeiro_Relatorios_Cadastros_Entidades"
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades.Size = New System.Drawing.Size(149, 26)
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades.Text = "Entidades"
        '
        'mnu_Financeiro_Relatorios_Cadastros_Entidades_Todos
        '
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Todos.Name = "mnu_Financeiro_Relatorios_Cadastros_Entidades_Todos"
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Todos.Size = New System.Drawing.Size(307, 26)
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Todos.Tag = "frm_Rel_Cadastros_Entidades_Todos"
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Todos.Text = "Todos"
        '
        'mnu_Financeiro_Relatorios_Cadastros_Entidades_Clientes
        '
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Clientes.Name = "mnu_Financeiro_Relatorios_Cadastros_Entidades_Clientes"
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Clientes.Size = New System.Drawing.Size(307, 26)
        Me.mnu_Financeiro_Relatorios_Cadastros_Entidades_Clientes.Tag = "frm_Rel_Cadastros_Entidades_Clientes"

    End Sub

End Class
