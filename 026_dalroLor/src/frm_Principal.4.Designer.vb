Partial Class frm_Principal
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Estado_Produto.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_Estado_Produto"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Estado_Produto.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Estado_Produto.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_UF_Estado_por_Produto"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Estado_Produto.Text = "Estado - Produto"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_Regiao
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Regiao.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_Regiao"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Regiao.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Regiao.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_Regiao"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Regiao.Text = "Região"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_Veiculo
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Veiculo.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_Veiculo"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Veiculo.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Veiculo.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_Veiculo"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Veiculo.Text = "Veiculo"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_Menor_Preco
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Menor_Preco.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_Menor_Preco"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Menor_Preco.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Menor_Preco.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_Menor_Preco"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Menor_Preco.Text = "Menor Preço"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_Maior_Preco
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Maior_Preco.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_Maior_Preco"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Maior_Preco.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Maior_Preco.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_Maior_Preco"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Maior_Preco.Text = "Maior Preço"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_Visitas
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Visitas.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_Visitas"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Visitas.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Visitas.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_Visitas"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Visitas.Text = "Visitas"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_Peso
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Peso.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_Peso"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Peso.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Peso.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_Peso"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Peso.Text = "Peso"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_Conferencia
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Conferencia.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_Conferencia"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Conferencia.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Conferencia.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_Conferencia"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Conferencia.Text = "Conferência"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_Impressora
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Impressora.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_Impressora"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Impressora.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Impressora.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_Impressora"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Impressora.Text = "Impressora"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_ReducaoZ
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_ReducaoZ.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_ReducaoZ"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_ReducaoZ.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_ReducaoZ.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_ReducaoZ"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_ReducaoZ.Text = "Redução Z"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_ReducaoZ_Espelho
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_ReducaoZ_Espelho.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_ReducaoZ_Espelho"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_ReducaoZ_Espelho.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_ReducaoZ_Espelho.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_ReducaoZ_Espelho"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_ReducaoZ_Espelho.Text = "Redução Z - Espelho"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_CPF_Cliente
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_CPF_Cliente.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_CPF_Cliente"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_CPF_Cliente.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_CPF_Cliente.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_CPF_Cliente"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_CPF_Cliente.Text = "CPF - Cliente"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_Promocao
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Promocao.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_Promocao"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Promocao.Size = New System.Drawing.Size(299, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Promocao.Tag = "frm_Rel_Faturamento_Cupom_Fiscal_Produto_Promocao"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Promocao.Text = "Produtos em Promoção"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_Cancelado
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Cancelado.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Cancelado_Documento})
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Cancelado.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_Cancelado"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Cancelado.Size = New System.Drawing.Size(254, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Cancelado.Text = "Cupom Cancelado"
        '
        'mnu_Faturamento_Relatorios_Cupom_Fiscal_Cancelado_Documento
        '
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Cancelado_Documento.Name = "mnu_Faturamento_Relatorios_Cupom_Fiscal_Cancelado_Documento"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Cancelado_Documento.Size = New System.Drawing.Size(163, 26)
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Cancelado_Documento.Tag = "frm_Rel_Faturamento_Cupom_Cancelado_Documento"
        Me.mnu_Faturamento_Relatorios_Cupom_Fiscal_Cancelado_Documento.Text = "Documento"
        '
        'mnu_Faturamento_Relatorios_Faturamento
        '
        Me.mnu_Faturamento_Relatorios_Faturamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Relatorios_Faturamento_Produto, Me.mnu_Faturamento_Relatorios_Faturamento_Margem, Me.mnu_Faturamento_Relatorios_Faturamento_Cliente, Me.mnu_Faturamento_Relatorios_Faturamento_Cidade, Me.mnu_Faturamento_Relatorios_Faturamento_Documento, Me.mnu_Faturamento_Relatorios_Faturamento_Documento_Item, Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC, Me.mnu_Faturamento_Relatorios_Faturamento_Forma_Pagamento, Me.mnu_Faturamento_Relatorios_Faturamento_Forma_Pagamento_Agrupada, Me.mnu_Faturamento_Relatorios_Faturamento_Carteira, Me.mnu_Faturamento_Relatorios_Faturamento_Carteira_Agrupada, Me.mnu_Faturamento_Relatorios_Faturamento_CFOP, Me.mnu_Faturamento_Relatorios_Faturamento_CFOP_Produto, Me.mnu_Faturamento_Relatorios_Faturamento_CFOP_SubGrupo, Me.mnu_Faturamento_Relatorios_Faturamento_Vendedor, Me.mnu_Faturamento_Relatorios_Faturamento_Margem_Vendedor, Me.mnu_Faturamento_Relatorios_Faturamento_Vendedor_Comissao_Desconto, Me.mnu_Faturamento_Relatorios_Faturamento_Filial, Me.mnu_Faturamento_Relatorios_Faturamento_Grupo, Me.mnu_Faturamento_Relatorios_Faturamento_SubGrupo, Me.mnu_Faturamento_Relatorios_Faturamento_Estado, Me.mnu_Faturamento_Relatorios_Faturamento_Estado_Produto, Me.mnu_Faturamento_Relatorios_Faturamento_Regiao, Me.mnu_Faturamento_Relatorios_Faturamento_Veiculo, Me.mnu_Faturamento_Relatorios_Faturamento_Menor_Preco, Me.mnu_Faturamento_Relatorios_Faturamento_Maior_Preco, Me.mnu_Faturamento_Relatorios_Faturamento_Visitas, Me.mnu_Faturamento_Relatorios_Faturamento_Peso, Me.mnu_Faturamento_Relatorios_Faturamento_Conferencia, Me.mnu_Faturamento_Relatorios_Faturamento_SugestaoDeCompra, Me.mnu_Faturamento_Relatorios_Faturamento_SugestaoDeCompraMod2, Me.mnu_Faturamento_Relatorios_Faturamento_NumerosDeSerie, Me.mnu_Faturamento_Relatorios_Faturamento_FornecedorPrincipal, Me.mnu_Faturamento_Relatorios_Faturamento_Tipo, Me.mnu_Faturamento_Relatorios_Faturamento_Cargas, Me.mnu_Faturamento_Relatorios_Faturamento_ListagemSeguradora, Me.mnu_Faturamento_Relatorios_Faturamento_Confirmacao_Impressa_Entrega, Me.mnu_Faturamento_Relatorios_Faturamento_Promocao, Me.mnu_Faturamento_Relatorios_Faturamento_Pessoas_Autorizadas, Me.ToolStripMenuItem6, Me.mnu_Faturamento_Relatorios_Faturamento_ISS_Municipio, Me.mnu_Faturamento_Relatorios_Faturamento_ISS_Municipio_Mod2, Me.mnu_Faturamento_Relatorios_Faturamento_Marca, Me.mnu_Faturamento_Relatorios_Faturamento_NCM})
        Me.mnu_Faturamento_Relatorios_Faturamento.Name = "mnu_Faturamento_Relatorios_Faturamento"
        Me.mnu_Faturamento_Relatorios_Faturamento.Size = New System.Drawing.Size(254, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento.Text = "Faturamento"
        '
        'mnu_Faturamento_Relatorios_Faturamento_Produto
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_Produto.Name = "mnu_Faturamento_Relatorios_Faturamento_Produto"
        Me.mnu_Faturamento_Relatorios_Faturamento_Produto.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_Produto.Tag = "frm_Rel_Faturamento_Produto"
        Me.mnu_Faturamento_Relatorios_Faturamento_Produto.Text = "Produto"
        '
        'mnu_Faturamento_Relatorios_Faturamento_Margem
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_Margem.Name = "mnu_Faturamento_Relatorios_Faturamento_Margem"
        Me.mnu_Faturamento_Relatorios_Faturamento_Margem.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_Margem.Tag = "frm_Rel_Faturamento_Margem"
        Me.mnu_Faturamento_Relatorios_Faturamento_Margem.Text = "Margem"
        '
        'mnu_Faturamento_Relatorios_Faturamento_Cliente
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_Cliente.Name = "mnu_Faturamento_Relatorios_Faturamento_Cliente"
        Me.mnu_Faturamento_Relatorios_Faturamento_Cliente.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_Cliente.Tag = "frm_Rel_Faturamento_Cliente"
        Me.mnu_Faturamento_Relatorios_Faturamento_Cliente.Text = "Cliente"
        '
        'mnu_Faturamento_Relatorios_Faturamento_Cidade
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_Cidade.Name = "mnu_Faturamento_Relatorios_Faturamento_Cidade"
        Me.mnu_Faturamento_Relatorios_Faturamento_Cidade.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_Cidade.Tag = "frm_Rel_Faturamento_Cidade"
        Me.mnu_Faturamento_Relatorios_Faturamento_Cidade.Text = "Cidade"
        '
        'mnu_Faturamento_Relatorios_Faturamento_Documento
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_Documento.Name = "mnu_Faturamento_Relatorios_Faturamento_Documento"
        Me.mnu_Faturamento_Relatorios_Faturamento_Documento.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_Documento.Tag = "frm_Rel_Faturamento_Documento"
        Me.mnu_Faturamento_Relatorios_Faturamento_Documento.Text = "Documento"
        '
        'mnu_Faturamento_Relatorios_Faturamento_Documento_Item
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_Documento_Item.Name = "mnu_Faturamento_Relatorios_Faturamento_Documento_Item"
        Me.mnu_Faturamento_Relatorios_Faturamento_Documento_Item.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_Documento_Item.Tag = "frm_Rel_Faturamento_Documento_Item"
        Me.mnu_Faturamento_Relatorios_Faturamento_Documento_Item.Text = "Documento - Item"
        '
        'mnu_Faturamento_Relatorios_Faturamento_CurvaABC
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Padrao, Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Valor, Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Qtde, Me.ToolStripMenuItem23, Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Grupo_Valor, Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Grupo_Qtde, Me.ToolStripMenuItem24, Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Marca_Valor, Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Marca_Qtde, Me.ToolStripMenuItem33, Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_SubGrupo_Valor, Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_SubGrupo_Qtde})
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC.Name = "mnu_Faturamento_Relatorios_Faturamento_CurvaABC"
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC.Tag = "frm_Rel_Faturamento_Curva_ABC"
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC.Text = "Curva ABC"
        '
        'mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Padrao
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Padrao.Name = "mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Padrao"
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Padrao.Size = New System.Drawing.Size(235, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Padrao.Tag = "frm_Rel_Faturamento_Curva_ABC"
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Padrao.Text = "Padrão"
        '
        'mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Valor
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Valor.Name = "mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Valor"
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Valor.Size = New System.Drawing.Size(235, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Valor.Tag = "frm_Rel_Faturamento_Curva_ABC_Valor"
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Valor.Text = "Valor"
        '
        'mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Qtde
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Qtde.Name = "mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Qtde"
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Qtde.Size = New System.Drawing.Size(235, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Qtde.Tag = "frm_Rel_Faturamento_Curva_ABC_Qtde"
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Qtde.Text = "Quantidade"
        '
        'ToolStripMenuItem23
        '
        Me.ToolStripMenuItem23.Name = "ToolStripMenuItem23"
        Me.ToolStripMenuItem23.Size = New System.Drawing.Size(232, 6)
        '
        'mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Grupo_Valor
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Grupo_Valor.Name = "mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Grupo_Valor"
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Grupo_Valor.Size = New System.Drawing.Size(235, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Grupo_Valor.Tag = "frm_Rel_Faturamento_Curva_ABC_Grupo_Valor"
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Grupo_Valor.Text = "Grupo - Valor"
        '
        'mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Grupo_Qtde
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Grupo_Qtde.Name = "mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Grupo_Qtde"
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Grupo_Qtde.Size = New System.Drawing.Size(235, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Grupo_Qtde.Tag = "frm_Rel_Faturamento_Curva_ABC_Grupo_Qtde"
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Grupo_Qtde.Text = "Grupo - Quantidade"
        '
        'ToolStripMenuItem24
        '
        Me.ToolStripMenuItem24.Name = "ToolStripMenuItem24"
        Me.ToolStripMenuItem24.Size = New System.Drawing.Size(232, 6)
        '
        'mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Marca_Valor
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Marca_Valor.Name = "mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Marca_Valor"
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Marca_Valor.Size = New System.Drawing.Size(235, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Marca_Valor.Tag = "frm_Rel_Faturamento_Curva_ABC_Marca_Valor"
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Marca_Valor.Text = "Marca - Valor"
        '
        'mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Marca_Qtde
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Marca_Qtde.Name = "mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Marca_Qtde"
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Marca_Qtde.Size = New System.Drawing.Size(235, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Marca_Qtde.Tag = "frm_Rel_Faturamento_Curva_ABC_Marca_Qtde"
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_Marca_Qtde.Text = "Marca - Quantidade"
        '
        'ToolStripMenuItem33
        '
        Me.ToolStripMenuItem33.Name = "ToolStripMenuItem33"
        Me.ToolStripMenuItem33.Size = New System.Drawing.Size(232, 6)
        '
        'mnu_Faturamento_Relatorios_Faturamento_CurvaABC_SubGrupo_Valor
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_SubGrupo_Valor.Name = "mnu_Faturamento_Relatorios_Faturamento_CurvaABC_SubGrupo_Valor"
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_SubGrupo_Valor.Size = New System.Drawing.Size(235, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_SubGrupo_Valor.Tag = "frm_Rel_Faturamento_Curva_ABC_SubGrupo_Valor"
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_SubGrupo_Valor.Text = "SubGrupo - Valor"
        '
        'mnu_Faturamento_Relatorios_Faturamento_CurvaABC_SubGrupo_Qtde
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_SubGrupo_Qtde.Name = "mnu_Faturamento_Relatorios_Faturamento_CurvaABC_SubGrupo_Qtde"
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_SubGrupo_Qtde.Size = New System.Drawing.Size(235, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_SubGrupo_Qtde.Tag = "frm_Rel_Faturamento_Curva_ABC_SubGrupo_Qtde"
        Me.mnu_Faturamento_Relatorios_Faturamento_CurvaABC_SubGrupo_Qtde.Text = "SubGrupo - Quantidade"
        '
        'mnu_Faturamento_Relatorios_Faturamento_Forma_Pagamento
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_Forma_Pagamento.Name = "mnu_Faturamento_Relatorios_Faturamento_Forma_Pagamento"
        Me.mnu_Faturamento_Relatorios_Faturamento_Forma_Pagamento.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_Forma_Pagamento.Tag = "frm_Rel_Faturamento_Forma_de_Pagamento"
        Me.mnu_Faturamento_Relatorios_Faturamento_Forma_Pagamento.Text = "Forma de Pagamento"
        '
        'mnu_Faturamento_Relatorios_Faturamento_Forma_Pagamento_Agrupada
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_Forma_Pagamento_Agrupada.Name = "mnu_Faturamento_Relatorios_Faturamento_Forma_Pagamento_Agrupada"
        Me.mnu_Faturamento_Relatorios_Faturamento_Forma_Pagamento_Agrupada.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_Forma_Pagamento_Agrupada.Tag = "frm_Rel_Faturamento_Forma_de_Pagamento_Agrupada"
        Me.mnu_Faturamento_Relatorios_Faturamento_Forma_Pagamento_Agrupada.Text = "Forma de Pagamento - Agrupada"
        '
        'mnu_Faturamento_Relatorios_Faturamento_Carteira
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_Carteira.Name = "mnu_Faturamento_Relatorios_Faturamento_Carteira"
        Me.mnu_Faturamento_Relatorios_Faturamento_Carteira.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_Carteira.Tag = "frm_Rel_Faturamento_Carteira"
        Me.mnu_Faturamento_Relatorios_Faturamento_Carteira.Text = "Carteira"
        '
        'mnu_Faturamento_Relatorios_Faturamento_Carteira_Agrupada
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_Carteira_Agrupada.Name = "mnu_Faturamento_Relatorios_Faturamento_Carteira_Agrupada"
        Me.mnu_Faturamento_Relatorios_Faturamento_Carteira_Agrupada.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_Carteira_Agrupada.Tag = "frm_Rel_Faturamento_Carteira_Agrupada"
        Me.mnu_Faturamento_Relatorios_Faturamento_Carteira_Agrupada.Text = "Carteira - Agrupada"
        '
        'mnu_Faturamento_Relatorios_Faturamento_CFOP
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_CFOP.Name = "mnu_Faturamento_Relatorios_Faturamento_CFOP"
        Me.mnu_Faturamento_Relatorios_Faturamento_CFOP.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_CFOP.Tag = "frm_Rel_Faturamento_CFOP"
        Me.mnu_Faturamento_Relatorios_Faturamento_CFOP.Text = "CFOP"
        '
        'mnu_Faturamento_Relatorios_Faturamento_CFOP_Produto
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_CFOP_Produto.Name = "mnu_Faturamento_Relatorios_Faturamento_CFOP_Produto"
        Me.mnu_Faturamento_Relatorios_Faturamento_CFOP_Produto.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_CFOP_Produto.Tag = "frm_Rel_Faturamento_CFOP_Produto"
        Me.mnu_Faturamento_Relatorios_Faturamento_CFOP_Produto.Text = "CFOP - Produto"
        '
        'mnu_Faturamento_Relatorios_Faturamento_CFOP_SubGrupo
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_CFOP_SubGrupo.Name = "mnu_Faturamento_Relatorios_Faturamento_CFOP_SubGrupo"
        Me.mnu_Faturamento_Relatorios_Faturamento_CFOP_SubGrupo.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_CFOP_SubGrupo.Tag = "frm_Rel_Faturamento_CFOP_SubGrupo"
        Me.mnu_Faturamento_Relatorios_Faturamento_CFOP_SubGrupo.Text = "CFOP - SubGrupo"
        '
        'mnu_Faturamento_Relatorios_Faturamento_Vendedor
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_Vendedor.Name = "mnu_Faturamento_Relatorios_Faturamento_Vendedor"
        Me.mnu_Faturamento_Relatorios_Faturamento_Vendedor.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_Vendedor.Tag = "frm_Rel_Faturamento_Vendedor"
        Me.mnu_Faturamento_Relatorios_Faturamento_Vendedor.Text = "Vendedor"
        '
        'mnu_Faturamento_Relatorios_Faturamento_Margem_Vendedor
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_Margem_Vendedor.Name = "mnu_Faturamento_Relatorios_Faturamento_Margem_Vendedor"
        Me.mnu_Faturamento_Relatorios_Faturamento_Margem_Vendedor.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_Margem_Vendedor.Tag = "frm_Rel_Faturamento_Vendedor_Dois"
        Me.mnu_Faturamento_Relatorios_Faturamento_Margem_Vendedor.Text = "Margem por Vendedor"
        '
        'mnu_Faturamento_Relatorios_Faturamento_Vendedor_Comissao_Desconto
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_Vendedor_Comissao_Desconto.Name = "mnu_Faturamento_Relatorios_Faturamento_Vendedor_Comissao_Desconto"
        Me.mnu_Faturamento_Relatorios_Faturamento_Vendedor_Comissao_Desconto.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_Vendedor_Comissao_Desconto.Tag = "frm_Rel_Faturamento_Vendedor_Comissao_Descontos"
        Me.mnu_Faturamento_Relatorios_Faturamento_Vendedor_Comissao_Desconto.Text = "Vendedor Comissão por Desconto"
        '
        'mnu_Faturamento_Relatorios_Faturamento_Filial
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_Filial.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FilialToolStripMenuItem, Me.FilialMod2ToolStripMenuItem})
        Me.mnu_Faturamento_Relatorios_Faturamento_Filial.Name = "mnu_Faturamento_Relatorios_Faturamento_Filial"
        Me.mnu_Faturamento_Relatorios_Faturamento_Filial.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_Filial.Tag = "frm_Rel_Faturamento_Filial"
        Me.mnu_Faturamento_Relatorios_Faturamento_Filial.Text = "Filial"
        '
        'FilialToolStripMenuItem
        '
        Me.FilialToolStripMenuItem.Name = "FilialToolStripMenuItem"
        Me.FilialToolStripMenuItem.Size = New System.Drawing.Size(154, 26)
        Me.FilialToolStripMenuItem.Tag = "frm_Rel_Faturamento_Filial"
        Me.FilialToolStripMenuItem.Text = "Filial"
        '
        'FilialMod2ToolStripMenuItem
        '
        Me.FilialMod2ToolStripMenuItem.Name = "FilialMod2ToolStripMenuItem"
        Me.FilialMod2ToolStripMenuItem.Size = New System.Drawing.Size(154, 26)
        Me.FilialMod2ToolStripMenuItem.Tag = "frm_Rel_Faturamento_Filial"
        Me.FilialMod2ToolStripMenuItem.Text = "Filial Mod 2"
        '
        'mnu_Faturamento_Relatorios_Faturamento_Grupo
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_Grupo.Name = "mnu_Faturamento_Relatorios_Faturamento_Grupo"
        Me.mnu_Faturamento_Relatorios_Faturamento_Grupo.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_Grupo.Tag = "frm_Rel_Faturamento_Grupo"
        Me.mnu_Faturamento_Relatorios_Faturamento_Grupo.Text = "Grupo"
        '
        'mnu_Faturamento_Relatorios_Faturamento_SubGrupo
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_SubGrupo.Name = "mnu_Faturamento_Relatorios_Faturamento_SubGrupo"
        Me.mnu_Faturamento_Relatorios_Faturamento_SubGrupo.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_SubGrupo.Tag = "frm_Rel_Faturamento_SubGrupo"
        Me.mnu_Faturamento_Relatorios_Faturamento_SubGrupo.Text = "SubGrupo"
        '
        'mnu_Faturamento_Relatorios_Faturamento_Estado
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_Estado.Name = "mnu_Faturamento_Relatorios_Faturamento_Estado"
        Me.mnu_Faturamento_Relatorios_Faturamento_Estado.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_Estado.Tag = "frm_Rel_Faturamento_UF_Estado"
        Me.mnu_Faturamento_Relatorios_Faturamento_Estado.Text = "Estado"
        '
        'mnu_Faturamento_Relatorios_Faturamento_Estado_Produto
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_Estado_Produto.Name = "mnu_Faturamento_Relatorios_Faturamento_Estado_Produto"
        Me.mnu_Faturamento_Relatorios_Faturamento_Estado_Produto.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_Estado_Produto.Tag = "frm_Rel_Faturamento_UF_Estado_por_Produto"
        Me.mnu_Faturamento_Relatorios_Faturamento_Estado_Produto.Text = "Estado - Produto"
        '
        'mnu_Faturamento_Relatorios_Faturamento_Regiao
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_Regiao.Name = "mnu_Faturamento_Relatorios_Faturamento_Regiao"
        Me.mnu_Faturamento_Relatorios_Faturamento_Regiao.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_Regiao.Tag = "frm_Rel_Faturamento_Regiao"
        Me.mnu_Faturamento_Relatorios_Faturamento_Regiao.Text = "Região"
        '
        'mnu_Faturamento_Relatorios_Faturamento_Veiculo
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_Veiculo.Name = "mnu_Faturamento_Relatorios_Faturamento_Veiculo"
        Me.mnu_Faturamento_Relatorios_Faturamento_Veiculo.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_Veiculo.Tag = "frm_Rel_Faturamento_Veiculo"
        Me.mnu_Faturamento_Relatorios_Faturamento_Veiculo.Text = "Veiculo"
        '
        'mnu_Faturamento_Relatorios_Faturamento_Menor_Preco
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_Menor_Preco.Name = "mnu_Faturamento_Relatorios_Faturamento_Menor_Preco"
        Me.mnu_Faturamento_Relatorios_Faturamento_Menor_Preco.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_Menor_Preco.Tag = "frm_Rel_Faturamento_Menor_Preco"
        Me.mnu_Faturamento_Relatorios_Faturamento_Menor_Preco.Text = "Menor Preço"
        '
        'mnu_Faturamento_Relatorios_Faturamento_Maior_Preco
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_Maior_Preco.Name = "mnu_Faturamento_Relatorios_Faturamento_Maior_Preco"
        Me.mnu_Faturamento_Relatorios_Faturamento_Maior_Preco.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_Maior_Preco.Tag = "frm_Rel_Faturamento_Maior_Preco"
        Me.mnu_Faturamento_Relatorios_Faturamento_Maior_Preco.Text = "Maior Preço"
        '
        'mnu_Faturamento_Relatorios_Faturamento_Visitas
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_Visitas.Name = "mnu_Faturamento_Relatorios_Faturamento_Visitas"
        Me.mnu_Faturamento_Relatorios_Faturamento_Visitas.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_Visitas.Tag = "frm_Rel_Faturamento_Visitas"
        Me.mnu_Faturamento_Relatorios_Faturamento_Visitas.Text = "Visitas"
        '
        'mnu_Faturamento_Relatorios_Faturamento_Peso
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_Peso.Name = "mnu_Faturamento_Relatorios_Faturamento_Peso"
        Me.mnu_Faturamento_Relatorios_Faturamento_Peso.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_Peso.Tag = "frm_Rel_Faturamento_Peso"
        Me.mnu_Faturamento_Relatorios_Faturamento_Peso.Text = "Peso"
        '
        'mnu_Faturamento_Relatorios_Faturamento_Conferencia
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_Conferencia.Name = "mnu_Faturamento_Relatorios_Faturamento_Conferencia"
        Me.mnu_Faturamento_Relatorios_Faturamento_Conferencia.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_Conferencia.Tag = "frm_Rel_Faturamento_Conferencia"
        Me.mnu_Faturamento_Relatorios_Faturamento_Conferencia.Text = "Conferência"
        '
        'mnu_Faturamento_Relatorios_Faturamento_SugestaoDeCompra
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_SugestaoDeCompra.Name = "mnu_Faturamento_Relatorios_Faturamento_SugestaoDeCompra"
        Me.mnu_Faturamento_Relatorios_Faturamento_SugestaoDeCompra.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_SugestaoDeCompra.Tag = "frm_Rel_Faturamento_Sugestao_Compra"
        Me.mnu_Faturamento_Relatorios_Faturamento_SugestaoDeCompra.Text = "Sugestão de Compra"
        '
        'mnu_Faturamento_Relatorios_Faturamento_SugestaoDeCompraMod2
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_SugestaoDeCompraMod2.Name = "mnu_Faturamento_Relatorios_Faturamento_SugestaoDeCompraMod2"
        Me.mnu_Faturamento_Relatorios_Faturamento_SugestaoDeCompraMod2.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_SugestaoDeCompraMod2.Tag = "frm_Rel_Faturamento_Sugestao_Compra_Mod2"
        Me.mnu_Faturamento_Relatorios_Faturamento_SugestaoDeCompraMod2.Text = "Sugestão de Compra - Mod2"
        '
        'mnu_Faturamento_Relatorios_Faturamento_NumerosDeSerie
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_NumerosDeSerie.Name = "mnu_Faturamento_Relatorios_Faturamento_NumerosDeSerie"
        Me.mnu_Faturamento_Relatorios_Faturamento_NumerosDeSerie.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_NumerosDeSerie.Tag = "frm_Rel_Faturamento_Numeros_Serie"
        Me.mnu_Faturamento_Relatorios_Faturamento_NumerosDeSerie.Text = "Números de Série"
        '
        'mnu_Faturamento_Relatorios_Faturamento_FornecedorPrincipal
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_FornecedorPrincipal.Name = "mnu_Faturamento_Relatorios_Faturamento_FornecedorPrincipal"
        Me.mnu_Faturamento_Relatorios_Faturamento_FornecedorPrincipal.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_FornecedorPrincipal.Tag = "frm_Rel_Faturamento_Fornecedor_Principal"
        Me.mnu_Faturamento_Relatorios_Faturamento_FornecedorPrincipal.Text = "Fornecedor Principal"
        '
        'mnu_Faturamento_Relatorios_Faturamento_Tipo
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_Tipo.Name = "mnu_Faturamento_Relatorios_Faturamento_Tipo"
        Me.mnu_Faturamento_Relatorios_Faturamento_Tipo.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_Tipo.Tag = "frm_Rel_Faturamento_Tipo"
        Me.mnu_Faturamento_Relatorios_Faturamento_Tipo.Text = "Tipo"
        '
        'mnu_Faturamento_Relatorios_Faturamento_Cargas
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_Cargas.Name = "mnu_Faturamento_Relatorios_Faturamento_Cargas"
        Me.mnu_Faturamento_Relatorios_Faturamento_Cargas.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_Cargas.Tag = "frm_Rel_Faturamento_Cargas"
        Me.mnu_Faturamento_Relatorios_Faturamento_Cargas.Text = "Cargas"
        '
        'mnu_Faturamento_Relatorios_Faturamento_ListagemSeguradora
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_ListagemSeguradora.Name = "mnu_Faturamento_Relatorios_Faturamento_ListagemSeguradora"
        Me.mnu_Faturamento_Relatorios_Faturamento_ListagemSeguradora.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_ListagemSeguradora.Tag = "frm_Rel_Faturamento_Listagem_Seguradora"
        Me.mnu_Faturamento_Relatorios_Faturamento_ListagemSeguradora.Text = "Listagem Seguradora"
        '
        'mnu_Faturamento_Relatorios_Faturamento_Confirmacao_Impressa_Entrega
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_Confirmacao_Impressa_Entrega.Name = "mnu_Faturamento_Relatorios_Faturamento_Confirmacao_Impressa_Entrega"
        Me.mnu_Faturamento_Relatorios_Faturamento_Confirmacao_Impressa_Entrega.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_Confirmacao_Impressa_Entrega.Tag = "frm_Rel_Faturamento_Confirmacao_Impressao_Entrega"
        Me.mnu_Faturamento_Relatorios_Faturamento_Confirmacao_Impressa_Entrega.Text = "Confirmação de Impressão/Entrega"
        '
        'mnu_Faturamento_Relatorios_Faturamento_Promocao
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_Promocao.Name = "mnu_Faturamento_Relatorios_Faturamento_Promocao"
        Me.mnu_Faturamento_Relatorios_Faturamento_Promocao.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_Promocao.Tag = "frm_Rel_Faturamento_Produto_Promocao"
        Me.mnu_Faturamento_Relatorios_Faturamento_Promocao.Text = "Produtos em Promoção"
        '
        'mnu_Faturamento_Relatorios_Faturamento_Pessoas_Autorizadas
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_Pessoas_Autorizadas.Name = "mnu_Faturamento_Relatorios_Faturamento_Pessoas_Autorizadas"
        Me.mnu_Faturamento_Relatorios_Faturamento_Pessoas_Autorizadas.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_Pessoas_Autorizadas.Tag = "frm_Rel_Faturamento_Produto_Pessoas_Autorizadas"
        Me.mnu_Faturamento_Relatorios_Faturamento_Pessoas_Autorizadas.Text = "Pessoas Autorizadas"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(303, 6)
        '
        'mnu_Faturamento_Relatorios_Faturamento_ISS_Municipio
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_ISS_Municipio.Name = "mnu_Faturamento_Relatorios_Faturamento_ISS_Municipio"
        Me.mnu_Faturamento_Relatorios_Faturamento_ISS_Municipio.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_ISS_Municipio.Tag = "frm_Rel_Faturamento_ISS_Municipio"
        Me.mnu_Faturamento_Relatorios_Faturamento_ISS_Municipio.Text = "ISS Por Município"
        '
        'mnu_Faturamento_Relatorios_Faturamento_ISS_Municipio_Mod2
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_ISS_Municipio_Mod2.Name = "mnu_Faturamento_Relatorios_Faturamento_ISS_Municipio_Mod2"
        Me.mnu_Faturamento_Relatorios_Faturamento_ISS_Municipio_Mod2.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_ISS_Municipio_Mod2.Tag = "frm_Rel_Faturamento_ISS_Municipio_Mod2"
        Me.mnu_Faturamento_Relatorios_Faturamento_ISS_Municipio_Mod2.Text = "ISS Por Município Modelo 2"
        '
        'mnu_Faturamento_Relatorios_Faturamento_Marca
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_Marca.Name = "mnu_Faturamento_Relatorios_Faturamento_Marca"
        Me.mnu_Faturamento_Relatorios_Faturamento_Marca.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_Marca.Tag = "frm_Rel_Faturamento_Marca"
        Me.mnu_Faturamento_Relatorios_Faturamento_Marca.Text = "Marca"
        '
        'mnu_Faturamento_Relatorios_Faturamento_NCM
        '
        Me.mnu_Faturamento_Relatorios_Faturamento_NCM.Name = "mnu_Faturamento_Relatorios_Faturamento_NCM"
        Me.mnu_Faturamento_Relatorios_Faturamento_NCM.Size = New System.Drawing.Size(306, 26)
        Me.mnu_Faturamento_Relatorios_Faturamento_NCM.Tag = "frm_Rel_Faturamento_NCM"
        Me.mnu_Faturamento_Relatorios_Faturamento_NCM.Text = "NCM"
        '
        'mnu_Faturamento_Relatorios_Graficos
        '
        Me.mnu_Faturamento_Relatorios_Graficos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Relatorios_Graficos_Cidade, Me.mnu_Faturamento_Relatorios_Graficos_Grupo, Me.mnu_Faturamento_Relatorios_Graficos_Marca, Me.mnu_Faturamento_Relatorios_Graficos_Produto, Me.mnu_Faturamento_Relatorios_Graficos_SubGrupo, Me.mnu_Faturamento_Relatorios_Graficos_UFEstado})
        Me.mnu_Faturamento_Relatorios_Graficos.Name = "mnu_Faturamento_Relatorios_Graficos"
        Me.mnu_Faturamento_Relatorios_Graficos.Size = New System.Drawing.Size(254, 26)
        Me.mnu_Faturamento_Relatorios_Graficos.Text = "Gráficos"
        '
        'mnu_Faturamento_Relatorios_Graficos_Cidade
        '
        Me.mnu_Faturamento_Relatorios_Graficos_Cidade.Name = "mnu_Faturamento_Relatorios_Graficos_Cidade"
        Me.mnu_Faturamento_Relatorios_Graficos_Cidade.Size = New System.Drawing.Size(153, 26)
        Me.mnu_Faturamento_Relatorios_Graficos_Cidade.Tag = "frm_Rel_Faturamento_Graficos_Faturamento_Cidade"
        Me.mnu_Faturamento_Relatorios_Graficos_Cidade.Text = "Cidade"
        '
        'mnu_Faturamento_Relatorios_Graficos_Grupo
        '
        Me.mnu_Faturamento_Relatorios_Graficos_Grupo.Name = "mnu_Faturamento_Relatorios_Graficos_Grupo"
        Me.mnu_Faturamento_Relatorios_Graficos_Grupo.Size = New System.Drawing.Size(153, 26)
        Me.mnu_Faturamento_Relatorios_Graficos_Grupo.Tag = "frm_Rel_Faturamento_Graficos_Faturamento_Grupo"
        Me.mnu_Faturamento_Relatorios_Graficos_Grupo.Text = "Grupo"
        '
        'mnu_Faturamento_Relatorios_Graficos_Marca
        '
        Me.mnu_Faturamento_Relatorios_Graficos_Marca.Name = "mnu_Faturamento_Relatorios_Graficos_Marca"
        Me.mnu_Faturamento_Relatorios_Graficos_Marca.Size = New System.Drawing.Size(153, 26)
        Me.mnu_Faturamento_Relatorios_Graficos_Marca.Tag = "frm_Rel_Faturamento_Graficos_Faturamento_Marca"
        Me.mnu_Faturamento_Relatorios_Graficos_Marca.Text = "Marca"
        '
        'mnu_Faturamento_Relatorios_Graficos_Produto
        '
        Me.mnu_Faturamento_Relatorios_Graficos_Produto.Name = "mnu_Faturamento_Relatorios_Graficos_Produto"
        Me.mnu_Faturamento_Relatorios_Graficos_Produto.Size = New System.Drawing.Size(153, 26)
        Me.mnu_Faturamento_Relatorios_Graficos_Produto.Tag = "frm_Rel_Faturamento_Graficos_Faturamento_Produto"
        Me.mnu_Faturamento_Relatorios_Graficos_Produto.Text = "Produto"
        '
        'mnu_Faturamento_Relatorios_Graficos_SubGrupo
        '
        Me.mnu_Faturamento_Relatorios_Graficos_SubGrupo.Name = "mnu_Faturamento_Relatorios_Graficos_SubGrupo"
        Me.mnu_Faturamento_Relatorios_Graficos_SubGrupo.Size = New System.Drawing.Size(153, 26)
        Me.mnu_Faturamento_Relatorios_Graficos_SubGrupo.Tag = "frm_Rel_Faturamento_Graficos_Faturamento_SubGrupo"
        Me.mnu_Faturamento_Relatorios_Graficos_SubGrupo.Text = "SubGrupo"
        '
        'mnu_Faturamento_Relatorios_Graficos_UFEstado
        '
        Me.mnu_Faturamento_Relatorios_Graficos_UFEstado.Name = "mnu_Faturamento_Relatorios_Graficos_UFEstado"
        Me.mnu_Faturamento_Relatorios_Graficos_UFEstado.Size = New System.Drawing.Size(153, 26)
        Me.mnu_Faturamento_Relatorios_Graficos_UFEstado.Tag = "frm_Rel_Faturamento_Graficos_Faturamento_UF_Estado"
        Me.mnu_Faturamento_Relatorios_Graficos_UFEstado.Text = "UF/Estado"
        '
        'mnu_Faturamento_Relatorios_Historico_Movimentacao
        '
        Me.mnu_Faturamento_Relatorios_Historico_Movimentacao.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Relatorios_Historico_Movimentacao_Clientes_Com_Movimento, Me.mnu_Faturamento_Relatorios_Historico_Movimentacao_Clientes_Sem_Movimentacao, Me.ClientesComMovimentoXSemMovimentoToolStripMenuItem, Me.ToolStripMenuItem26, Me.mnu_Faturamento_Relatorios_Historico_Movimentacao_Clientes_Periodicidade_Compra})
        Me.mnu_Faturamento_Relatorios_Historico_Movimentacao.Name = "mnu_Faturamento_Relatorios_Historico_Movimentacao"
        Me.mnu_Faturamento_Relatorios_Historico_Movimentacao.Size = New System.Drawing.Size(254, 26)
        Me.mnu_Faturamento_Relatorios_Historico_Movimentacao.Text = "Histórico de Movimentação"
        '
        'mnu_Faturamento_Relatorios_Historico_Movimentacao_Clientes_Com_Movimento
        '
        Me.mnu_Faturamento_Relatorios_Historico_Movimentacao_Clientes_Com_Movimento.Name = "mnu_Faturamento_Relatorios_Historico_Movimentacao_Clientes_Com_Movimento"
        Me.mnu_Faturamento_Relatorios_Historico_Movimentacao_Clientes_Com_Movimento.Size = New System.Drawing.Size(365, 26)
        Me.mnu_Faturamento_Relatorios_Historico_Movimentacao_Clientes_Com_Movimento.Tag = "frm_Rel_Faturamento_Historico_de_Movimentacao_Cliente_Com_Movimento"
        Me.mnu_Faturamento_Relatorios_Historico_Movimentacao_Clientes_Com_Movimento.Text = "Clientes - Com Movimentação"
        '
        'mnu_Faturamento_Relatorios_Historico_Movimentacao_Clientes_Sem_Movimentacao
        '
        Me.mnu_Faturamento_Relatorios_Historico_Movimentacao_Clientes_Sem_Movimentacao.Name = "mnu_Faturamento_Relatorios_Historico_Movimentacao_Clientes_Sem_Movimentacao"
        Me.mnu_Faturamento_Relatorios_Historico_Movimentacao_Clientes_Sem_Movimentacao.Size = New System.Drawing.Size(365, 26)
        Me.mnu_Faturamento_Relatorios_Historico_Movimentacao_Clientes_Sem_Movimentacao.Tag = "frm_Rel_Faturamento_Historico_de_Movimentacao_Cliente_Sem_Movimento"
        Me.mnu_Faturamento_Relatorios_Historico_Movimentacao_Clientes_Sem_Movimentacao.Text = "Clientes - Sem Movimentação"
        '
        'ClientesComMovimentoXSemMovimentoToolStripMenuItem
        '
        Me.ClientesComMovimentoXSemMovimentoToolStripMenuItem.Name = "ClientesComMovimentoXSemMovimentoToolStripMenuItem"
        Me.ClientesComMovimentoXSemMovimentoToolStripMenuItem.Size = New System.Drawing.Size(365, 26)
        Me.ClientesComMovimentoXSemMovimentoToolStripMenuItem.Tag = "frm_Rel_Faturamento_Historico_de_Movimentacao_Cliente_Com_e_Sem_Movimento"
        Me.ClientesComMovimentoXSemMovimentoToolStripMenuItem.Text = "Clientes - Com Movimento X Sem Movimento"
        '
        'ToolStripMenuItem26
        '
        Me.ToolStripMenuItem26.Name = "ToolStripMenuItem26"
        Me.ToolStripMenuItem26.Size = New System.Drawing.Size(362, 6)
        '
        'mnu_Faturamento_Relatorios_Historico_Movimentacao_Clientes_Periodicidade_Compra
        '
        Me.mnu_Faturamento_Relatorios_Historico_Movimentacao_Clientes_Periodicidade_Compra.Name = "mnu_Faturamento_Relatorios_Historico_Movimentacao_Clientes_Periodicidade_Compra"
        Me.mnu_Faturamento_Relatorios_Historico_Movimentacao_Clientes_Periodicidade_Compra.Size = New System.Drawing.Size(365, 26)
        Me.mnu_Faturamento_Relatorios_Historico_Movimentacao_Clientes_Periodicidade_Compra.Tag = "frm_Rel_Faturamento_Historico_de_Movimentacao_Cliente_Periodicidade_Compra"
        Me.mnu_Faturamento_Relatorios_Historico_Movimentacao_Clientes_Periodicidade_Compra.Text = "Clientes - Periodicidade de Compra"
        '
        'mnu_Faturamento_Relatorios_Mapas
        '
        Me.mnu_Faturamento_Relatorios_Mapas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Relatorios_Mapas_Cliente, Me.mnu_Faturamento_Relatorios_Mapas_Produto, Me.mnu_Faturamento_Relatorios_Mapas_Vendedor, Me.mnu_Faturamento_Relatorios_Mapas_Conferencia})
        Me.mnu_Faturamento_Relatorios_Mapas.Name = "mnu_Faturamento_Relatorios_Mapas"
        Me.mnu_Faturamento_Relatorios_Mapas.Size = New System.Drawing.Size(254, 26)
        Me.mnu_Faturamento_Relatorios_Mapas.Text = "Mapas"
        '
        'mnu_Faturamento_Relatorios_Mapas_Cliente
        '
        Me.mnu_Faturamento_Relatorios_Mapas_Cliente.Name = "mnu_Faturamento_Relatorios_Mapas_Cliente"
        Me.mnu_Faturamento_Relatorios_Mapas_Cliente.Size = New System.Drawing.Size(210, 26)
        Me.mnu_Faturamento_Relatorios_Mapas_Cliente.Tag = "frm_Rel_Faturamento_Mapas_Faturamento_Cliente"
        Me.mnu_Faturamento_Relatorios_Mapas_Cliente.Text = "Mapa por Cliente"
        '
        'mnu_Faturamento_Relatorios_Mapas_Produto
        '
        Me.mnu_Faturamento_Relatorios_Mapas_Produto.Name = "mnu_Faturamento_Relatorios_Mapas_Produto"
        Me.mnu_Faturamento_Relatorios_Mapas_Produto.Size = New System.Drawing.Size(210, 26)
        Me.mnu_Faturamento_Relatorios_Mapas_Produto.Tag = "frm_Rel_Faturamento_Mapas_Faturamento_Produto"
        Me.mnu_Faturamento_Relatorios_Mapas_Produto.Text = "Mapa por Produto"
        '
        'mnu_Faturamento_Relatorios_Mapas_Vendedor
        '
        Me.mnu_Faturamento_Relatorios_Mapas_Vendedor.Name = "mnu_Faturamento_Relatorios_Mapas_Vendedor"
        Me.mnu_Faturamento_Relatorios_Mapas_Vendedor.Size = New System.Drawing.Size(210, 26)
        Me.mnu_Faturamento_Relatorios_Mapas_Vendedor.Tag = "frm_Rel_Faturamento_Mapas_Faturamento_Vendedor"
        Me.mnu_Faturamento_Relatorios_Mapas_Vendedor.Text = "Mapa por Vendedor"
        '
        'mnu_Faturamento_Relatorios_Mapas_Conferencia
        '
        Me.mnu_Faturamento_Relatorios_Mapas_Conferencia.Name = "mnu_Faturamento_Relatorios_Mapas_Conferencia"
        Me.mnu_Faturamento_Relatorios_Mapas_Conferencia.Size = New System.Drawing.Size(210, 26)
        Me.mnu_Faturamento_Relatorios_Mapas_Conferencia.Tag = "frm_Rel_Faturamento_Mapas_Faturamento_Conferencia"
        Me.mnu_Faturamento_Relatorios_Mapas_Conferencia.Text = "Mapa Conferência"
        '
        'mnu_Faturamento_Relatorios_Metas_Venda
        '
        Me.mnu_Faturamento_Relatorios_Metas_Venda.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Relatorios_Metas_Venda_Estados, Me.mnu_Faturamento_Relatorios_Metas_Venda_Grupos, Me.mnu_Faturamento_Relatorios_Metas_Venda_Produtos, Me.mnu_Faturamento_Relatorios_Metas_Venda_SubGrupos, Me.mnu_Faturamento_Relatorios_Metas_Venda_Vendedor, Me.ToolStripMenuItem29, Me.mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Estados, Me.mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Grupo, Me.mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Produtos, Me.mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_SubGrupo, Me.mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Comissoes})
        Me.mnu_Faturamento_Relatorios_Metas_Venda.Name = "mnu_Faturamento_Relatorios_Metas_Venda"
        Me.mnu_Faturamento_Relatorios_Metas_Venda.Size = New System.Drawing.Size(254, 26)
        Me.mnu_Faturamento_Relatorios_Metas_Venda.Text = "Metas de Venda"
        '
        'mnu_Faturamento_Relatorios_Metas_Venda_Estados
        '
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Estados.Name = "mnu_Faturamento_Relatorios_Metas_Venda_Estados"
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Estados.Size = New System.Drawing.Size(265, 26)
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Estados.Tag = "frm_Rel_Faturamento_Metas_Venda_Estados"
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Estados.Text = "Estados"
        '
        'mnu_Faturamento_Relatorios_Metas_Venda_Grupos
        '
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Grupos.Name = "mnu_Faturamento_Relatorios_Metas_Venda_Grupos"
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Grupos.Size = New System.Drawing.Size(265, 26)
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Grupos.Tag = "frm_Rel_Faturamento_Metas_Venda_Grupo"
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Grupos.Text = "Grupos"
        '
        'mnu_Faturamento_Relatorios_Metas_Venda_Produtos
        '
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Produtos.Name = "mnu_Faturamento_Relatorios_Metas_Venda_Produtos"
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Produtos.Size = New System.Drawing.Size(265, 26)
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Produtos.Tag = "frm_Rel_Faturamento_Metas_Venda_Produto"
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Produtos.Text = "Produtos"
        '
        'mnu_Faturamento_Relatorios_Metas_Venda_SubGrupos
        '
        Me.mnu_Faturamento_Relatorios_Metas_Venda_SubGrupos.Name = "mnu_Faturamento_Relatorios_Metas_Venda_SubGrupos"
        Me.mnu_Faturamento_Relatorios_Metas_Venda_SubGrupos.Size = New System.Drawing.Size(265, 26)
        Me.mnu_Faturamento_Relatorios_Metas_Venda_SubGrupos.Tag = "frm_Rel_Faturamento_Metas_Venda_SubGrupo"
        Me.mnu_Faturamento_Relatorios_Metas_Venda_SubGrupos.Text = "SubGrupos"
        '
        'mnu_Faturamento_Relatorios_Metas_Venda_Vendedor
        '
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Vendedor.Name = "mnu_Faturamento_Relatorios_Metas_Venda_Vendedor"
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Vendedor.Size = New System.Drawing.Size(265, 26)
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Vendedor.Tag = "frm_Rel_Faturamento_Metas_Venda_Vendedor"
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Vendedor.Text = "Vendedor"
        '
        'ToolStripMenuItem29
        '
        Me.ToolStripMenuItem29.Name = "ToolStripMenuItem29"
        Me.ToolStripMenuItem29.Size = New System.Drawing.Size(262, 6)
        '
        'mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Estados
        '
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Estados.Name = "mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Estados"
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Estados.Size = New System.Drawing.Size(265, 26)
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Estados.Tag = "frm_Rel_Faturamento_Metas_Venda_Analise_Estados"
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Estados.Text = "Análise de Metas - Estados"
        '
        'mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Grupo
        '
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Grupo.Name = "mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Grupo"
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Grupo.Size = New System.Drawing.Size(265, 26)
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Grupo.Tag = "frm_Rel_Faturamento_Metas_Venda_Analise_Grupo"
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Grupo.Text = "Análise de Metas - Grupo"
        '
        'mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Produtos
        '
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Produtos.Name = "mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Produtos"
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Produtos.Size = New System.Drawing.Size(265, 26)
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Produtos.Tag = "frm_Rel_Faturamento_Metas_Venda_Analise_Produto"
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Produtos.Text = "Análise de Metas - Produtos"
        '
        'mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_SubGrupo
        '
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_SubGrupo.Name = "mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_SubGrupo"
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_SubGrupo.Size = New System.Drawing.Size(265, 26)
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_SubGrupo.Tag = "frm_Rel_Faturamento_Metas_Venda_Analise_SubGrupo"
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_SubGrupo.Text = "Análise de Metas - SubGrupo"
        '
        'mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Comissoes
        '
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Comissoes.Name = "mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Comissoes"
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Comissoes.Size = New System.Drawing.Size(265, 26)
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Comissoes.Tag = "frm_Rel_Faturamento_Metas_Venda_Analise_Comissoes"
        Me.mnu_Faturamento_Relatorios_Metas_Venda_Analise_Metas_Comissoes.Text = "Análise de Metas - Comissões"
        '
        'mnu_Faturamento_Relatorios_Montagem_Cargas
        '
        Me.mnu_Faturamento_Relatorios_Montagem_Cargas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Relatorios_Montagem_Cargas_Comissoes, Me.mnu_Faturamento_Relatorios_Montagem_Cargas_Comissoes_Modelo2})
        Me.mnu_Faturamento_Relatorios_Montagem_Cargas.Name = "mnu_Faturamento_Relatorios_Montagem_Cargas"
        Me.mnu_Faturamento_Relatorios_Montagem_Cargas.Size = New System.Drawing.Size(254, 26)
        Me.mnu_Faturamento_Relatorios_Montagem_Cargas.Text = "Montagem de Cargas"
        '
        'mnu_Faturamento_Relatorios_Montagem_Cargas_Comissoes
        '
        Me.mnu_Faturamento_Relatorios_Montagem_Cargas_Comissoes.Name = "mnu_Faturamento_Relatorios_Montagem_Cargas_Comissoes"
        Me.mnu_Faturamento_Relatorios_Montagem_Cargas_Comissoes.Size = New System.Drawing.Size(213, 26)
        Me.mnu_Faturamento_Relatorios_Montagem_Cargas_Comissoes.Tag = "frm_Rel_Faturamento_Montagem_Carga_Comissao"
        Me.mnu_Faturamento_Relatorios_Montagem_Cargas_Comissoes.Text = "Comissões"
        '
        'mnu_Faturamento_Relatorios_Montagem_Cargas_Comissoes_Modelo2
        '
        Me.mnu_Faturamento_Relatorios_Montagem_Cargas_Comissoes_Modelo2.Name = "mnu_Faturamento_Relatorios_Montagem_Cargas_Comissoes_Modelo2"
        Me.mnu_Faturamento_Relatorios_Montagem_Cargas_Comissoes_Modelo2.Size = New System.Drawing.Size(213, 26)
        Me.mnu_Faturamento_Relatorios_Montagem_Cargas_Comissoes_Modelo2.Tag = "frm_Rel_Faturamento_Montagem_Carga_Comissao_MOD2"
        Me.mnu_Faturamento_Relatorios_Montagem_Cargas_Comissoes_Modelo2.Text = "Comissões Modelo 2"
        '
        'mnu_Faturamento_Relatorios_Notas_Canceladas
        '
        Me.mnu_Faturamento_Relatorios_Notas_Canceladas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Relatorios_Notas_Canceladas_Documento, Me.mnu_Faturamento_Relatorios_Notas_Canceladas_Motivo_Cancelamento})
        Me.mnu_Faturamento_Relatorios_Notas_Canceladas.Name = "mnu_Faturamento_Relatorios_Notas_Canceladas"
        Me.mnu_Faturamento_Relatorios_Notas_Canceladas.Size = New System.Drawing.Size(254, 26)
        Me.mnu_Faturamento_Relatorios_Notas_Canceladas.Text = "Notas Canceladas"
        '
        'mnu_Faturamento_Relatorios_Notas_Canceladas_Documento
        '
        Me.mnu_Faturamento_Relatorios_Notas_Canceladas_Documento.Name = "mnu_Faturamento_Relatorios_Notas_Canceladas_Documento"
        Me.mnu_Faturamento_Relatorios_Notas_Canceladas_Documento.Size = New System.Drawing.Size(241, 26)
        Me.mnu_Faturamento_Relatorios_Notas_Canceladas_Documento.Tag = "frm_Rel_Faturamento_Canceladas"
        Me.mnu_Faturamento_Relatorios_Notas_Canceladas_Documento.Text = "Documento"
        '
        'mnu_Faturamento_Relatorios_Notas_Canceladas_Motivo_Cancelamento
        '
        Me.mnu_Faturamento_Relatorios_Notas_Canceladas_Motivo_Cancelamento.Name = "mnu_Faturamento_Relatorios_Notas_Canceladas_Motivo_Cancelamento"
        Me.mnu_Faturamento_Relatorios_Notas_Canceladas_Motivo_Cancelamento.Size = New System.Drawing.Size(241, 26)
        Me.mnu_Faturamento_Relatorios_Notas_Canceladas_Motivo_Cancelamento.Tag = "frm_Rel_Faturamento_Canceladas_Motivo_Cancelamento"
        Me.mnu_Faturamento_Relatorios_Notas_Canceladas_Motivo_Cancelamento.Text = "Motivo de Cancelamento"
        '
        'mnu_Faturamento_Relatorios_Ordens_Servico
        '
        Me.mnu_Faturamento_Relatorios_Ordens_Servico.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Relatorios_Ordens_Servico_Cliente, Me.mnu_Faturamento_Relatorios_Ordens_Servico_Carteira, Me.mnu_Faturamento_Relatorios_Ordens_Servico_Data_Emissao, Me.mnu_Faturamento_Relatorios_Ordens_Servico_Data_Entrega, Me.mnu_Faturamento_Relatorios_Ordens_Servico_Produto, Me.mnu_Faturamento_Relatorios_Ordens_Servico_Status, Me.mnu_Faturamento_Relatorios_Ordens_Servico_Tecnico_Hora, Me.mnu_Faturamento_Relatorios_Ordens_Servico_Tipo_Atendimento})
        Me.mnu_Faturamento_Relatorios_Ordens_Servico.Name = "mnu_Faturamento_Relatorios_Ordens_Servico"
        Me.mnu_Faturamento_Relatorios_Ordens_Servico.Size = New System.Drawing.Size(254, 26)
        Me.mnu_Faturamento_Relatorios_Ordens_Servico.Text = "Ordens de Serviço"
        '
        'mnu_Faturamento_Relatorios_Ordens_Servico_Cliente
        '
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Cliente.Name = "mnu_Faturamento_Relatorios_Ordens_Servico_Cliente"
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Cliente.Size = New System.Drawing.Size(217, 26)
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Cliente.Tag = "frm_Rel_Faturamento_Ordem_de_Servico_Cliente"
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Cliente.Text = "Cliente"
        '
        'mnu_Faturamento_Relatorios_Ordens_Servico_Carteira
        '
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Carteira.Name = "mnu_Faturamento_Relatorios_Ordens_Servico_Carteira"
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Carteira.Size = New System.Drawing.Size(217, 26)
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Carteira.Tag = "frm_Rel_Faturamento_Ordem_de_Servico_Carteira"
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Carteira.Text = "Carteira"
        '
        'mnu_Faturamento_Relatorios_Ordens_Servico_Data_Emissao
        '
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Data_Emissao.Name = "mnu_Faturamento_Relatorios_Ordens_Servico_Data_Emissao"
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Data_Emissao.Size = New System.Drawing.Size(217, 26)
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Data_Emissao.Tag = "frm_Rel_Faturamento_Ordem_de_Servico_DtEmissao"
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Data_Emissao.Text = "Data de Emissão"
        '
        'mnu_Faturamento_Relatorios_Ordens_Servico_Data_Entrega
        '
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Data_Entrega.Name = "mnu_Faturamento_Relatorios_Ordens_Servico_Data_Entrega"
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Data_Entrega.Size = New System.Drawing.Size(217, 26)
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Data_Entrega.Tag = "frm_Rel_Faturamento_Ordem_de_Servico_DtEntrega"
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Data_Entrega.Text = "Data de Entrega"
        '
        'mnu_Faturamento_Relatorios_Ordens_Servico_Produto
        '
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Produto.Name = "mnu_Faturamento_Relatorios_Ordens_Servico_Produto"
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Produto.Size = New System.Drawing.Size(217, 26)
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Produto.Tag = "frm_Rel_Faturamento_Ordem_de_Servico_Produto"
        Me.mnu_Faturamento_Relatorios_Ordens_Servico_Produto.Text = "Produto"
        '
    End Sub

End Class
