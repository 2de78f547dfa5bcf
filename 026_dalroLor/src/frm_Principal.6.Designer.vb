Partial Class frm_Principal
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart9()
        '
        'mnu_Estoque_Relatorios_EstoqueGeral_ListaDePreco
        '
        Me.mnu_Estoque_Relatorios_EstoqueGeral_ListaDePreco.Name = "mnu_Estoque_Relatorios_EstoqueGeral_ListaDePreco"
        Me.mnu_Estoque_Relatorios_EstoqueGeral_ListaDePreco.Size = New System.Drawing.Size(240, 26)
        Me.mnu_Estoque_Relatorios_EstoqueGeral_ListaDePreco.Tag = "frm_Rel_Materiais_Estoque_Geral_Lista_Preco"
        Me.mnu_Estoque_Relatorios_EstoqueGeral_ListaDePreco.Text = "Lista de Preço"
        '
        'mnu_Estoque_Relatorios_EstoqueGeral_Minimo_Maximo
        '
        Me.mnu_Estoque_Relatorios_EstoqueGeral_Minimo_Maximo.Name = "mnu_Estoque_Relatorios_EstoqueGeral_Minimo_Maximo"
        Me.mnu_Estoque_Relatorios_EstoqueGeral_Minimo_Maximo.Size = New System.Drawing.Size(240, 26)
        Me.mnu_Estoque_Relatorios_EstoqueGeral_Minimo_Maximo.Tag = "frm_Rel_Materiais_Estoque_Geral_Minimo_Maximo"
        Me.mnu_Estoque_Relatorios_EstoqueGeral_Minimo_Maximo.Text = "Mínimo / Máximo"
        '
        'ComprasXFaturamentoToolStripMenuItem
        '
        Me.ComprasXFaturamentoToolStripMenuItem.Name = "ComprasXFaturamentoToolStripMenuItem"
        Me.ComprasXFaturamentoToolStripMenuItem.Size = New System.Drawing.Size(240, 26)
        Me.ComprasXFaturamentoToolStripMenuItem.Text = "Compras x Faturamento"
        '
        'mnu_Estoque_Relatorios_EstoqueMovimentacao
        '
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao.DropDownItems.AddRange(New ToolStripItem() {Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Produto, Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Empresa, Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Grupo, Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_SubGrupo, Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Entidade, Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Entidade_Layout2, Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_LivroDeMovimentacao, Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Lote, Me.tsmEstoquePeriodoCdo, Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Almoxarifado, Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Almoxarifado_Mod2, Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Almoxarifado_Transferencia, Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_CustoFinal, Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_GiroEstoque, Me.ToolStripMenuItem14, Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Sem_Movimento, Me.btnMenuRelatorioArmamento})
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao.Name = "mnu_Estoque_Relatorios_EstoqueMovimentacao"
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao.Size = New System.Drawing.Size(349, 26)
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao.Text = "Estoque Movimentação"
        '
        'mnu_Estoque_Relatorios_EstoqueMovimentacao_Produto
        '
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Produto.Name = "mnu_Estoque_Relatorios_EstoqueMovimentacao_Produto"
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Produto.Size = New System.Drawing.Size(275, 26)
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Produto.Tag = "frm_Rel_Materiais_Estoque_Movimentacao_Produto"
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Produto.Text = "Produto"
        '
        'mnu_Estoque_Relatorios_EstoqueMovimentacao_Empresa
        '
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Empresa.Name = "mnu_Estoque_Relatorios_EstoqueMovimentacao_Empresa"
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Empresa.Size = New System.Drawing.Size(275, 26)
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Empresa.Tag = "frm_Rel_Materiais_Estoque_Movimentacao_Empresa"
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Empresa.Text = "Empresa"
        '
        'mnu_Estoque_Relatorios_EstoqueMovimentacao_Grupo
        '
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Grupo.Name = "mnu_Estoque_Relatorios_EstoqueMovimentacao_Grupo"
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Grupo.Size = New System.Drawing.Size(275, 26)
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Grupo.Tag = "frm_Rel_Materiais_Estoque_Movimentacao_Grupo"
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Grupo.Text = "Grupo"
        '
        'mnu_Estoque_Relatorios_EstoqueMovimentacao_SubGrupo
        '
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_SubGrupo.Name = "mnu_Estoque_Relatorios_EstoqueMovimentacao_SubGrupo"
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_SubGrupo.Size = New System.Drawing.Size(275, 26)
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_SubGrupo.Tag = "frm_Rel_Materiais_Estoque_Movimentacao_SubGrupo"
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_SubGrupo.Text = "SubGrupo"
        '
        'mnu_Estoque_Relatorios_EstoqueMovimentacao_Entidade
        '
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Entidade.Name = "mnu_Estoque_Relatorios_EstoqueMovimentacao_Entidade"
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Entidade.Size = New System.Drawing.Size(275, 26)
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Entidade.Tag = "frm_Rel_Materiais_Estoque_Movimentacao_Entidade"
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Entidade.Text = "Entidade"
        '
        'mnu_Estoque_Relatorios_EstoqueMovimentacao_Entidade_Layout2
        '
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Entidade_Layout2.Name = "mnu_Estoque_Relatorios_EstoqueMovimentacao_Entidade_Layout2"
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Entidade_Layout2.Size = New System.Drawing.Size(275, 26)
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Entidade_Layout2.Tag = "frm_Rel_Materiais_Estoque_Movimentacao_Entidade_Layout2"
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Entidade_Layout2.Text = "Entidade - Layout 2"
        '
        'mnu_Estoque_Relatorios_EstoqueMovimentacao_LivroDeMovimentacao
        '
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_LivroDeMovimentacao.Name = "mnu_Estoque_Relatorios_EstoqueMovimentacao_LivroDeMovimentacao"
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_LivroDeMovimentacao.Size = New System.Drawing.Size(275, 26)
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_LivroDeMovimentacao.Tag = "frm_Rel_Materiais_Estoque_Movimentacao_Livro_Movimentacao"
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_LivroDeMovimentacao.Text = "Livro de Movimentação"
        '
        'mnu_Estoque_Relatorios_EstoqueMovimentacao_Lote
        '
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Lote.Name = "mnu_Estoque_Relatorios_EstoqueMovimentacao_Lote"
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Lote.Size = New System.Drawing.Size(275, 26)
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Lote.Tag = "frm_Rel_Materiais_Estoque_Movimentacao_Lote"
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Lote.Text = "Lote"
        '
        'tsmEstoquePeriodoCdo
        '
        Me.tsmEstoquePeriodoCdo.Name = "tsmEstoquePeriodoCdo"
        Me.tsmEstoquePeriodoCdo.Size = New System.Drawing.Size(275, 26)
        Me.tsmEstoquePeriodoCdo.Tag = "frmRelatorioEstoqueCdo"
        Me.tsmEstoquePeriodoCdo.Text = "Estoque do Período - CDO"
        '
        'mnu_Estoque_Relatorios_EstoqueMovimentacao_Almoxarifado
        '
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Almoxarifado.Name = "mnu_Estoque_Relatorios_EstoqueMovimentacao_Almoxarifado"
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Almoxarifado.Size = New System.Drawing.Size(275, 26)
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Almoxarifado.Tag = "frm_Rel_Materiais_Estoque_Movimentacao_Almoxarifado"
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Almoxarifado.Text = "Almoxarifado"
        '
        'mnu_Estoque_Relatorios_EstoqueMovimentacao_Almoxarifado_Mod2
        '
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Almoxarifado_Mod2.Name = "mnu_Estoque_Relatorios_EstoqueMovimentacao_Almoxarifado_Mod2"
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Almoxarifado_Mod2.Size = New System.Drawing.Size(275, 26)
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Almoxarifado_Mod2.Tag = "frm_Rel_Materiais_Estoque_Movimentacao_Almoxarifado_Mod2"
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Almoxarifado_Mod2.Text = "Almoxarifado - Modelo 2"
        '
        'mnu_Estoque_Relatorios_EstoqueMovimentacao_Almoxarifado_Transferencia
        '
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Almoxarifado_Transferencia.Name = "mnu_Estoque_Relatorios_EstoqueMovimentacao_Almoxarifado_Transferencia"
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Almoxarifado_Transferencia.Size = New System.Drawing.Size(275, 26)
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Almoxarifado_Transferencia.Tag = "frm_Rel_Materiais_Estoque_Movimentacao_Almoxarifado_Transferencia"
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Almoxarifado_Transferencia.Text = "Almoxarifados - Transferências"
        '
        'mnu_Estoque_Relatorios_EstoqueMovimentacao_CustoFinal
        '
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_CustoFinal.Name = "mnu_Estoque_Relatorios_EstoqueMovimentacao_CustoFinal"
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_CustoFinal.Size = New System.Drawing.Size(275, 26)
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_CustoFinal.Tag = "frm_Rel_Materiais_Estoque_Movimentacao_Custo_Final"
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_CustoFinal.Text = "Custo Final"
        '
        'mnu_Estoque_Relatorios_EstoqueMovimentacao_GiroEstoque
        '
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_GiroEstoque.Name = "mnu_Estoque_Relatorios_EstoqueMovimentacao_GiroEstoque"
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_GiroEstoque.Size = New System.Drawing.Size(275, 26)
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_GiroEstoque.Tag = "frm_Rel_Materiais_Estoque_Movimentacao_Giro_Estoque"
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_GiroEstoque.Text = "Giro Estoque"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(272, 6)
        '
        'mnu_Estoque_Relatorios_EstoqueMovimentacao_Sem_Movimento
        '
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Sem_Movimento.Name = "mnu_Estoque_Relatorios_EstoqueMovimentacao_Sem_Movimento"
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Sem_Movimento.Size = New System.Drawing.Size(275, 26)
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Sem_Movimento.Tag = "frm_Rel_Materiais_Estoque_Sem_Movimentacao_Produto"
        Me.mnu_Estoque_Relatorios_EstoqueMovimentacao_Sem_Movimento.Text = "Produtos sem Movimentação"
        '
        'btnMenuRelatorioArmamento
        '
        Me.btnMenuRelatorioArmamento.Name = "btnMenuRelatorioArmamento"
        Me.btnMenuRelatorioArmamento.Size = New System.Drawing.Size(275, 26)
        Me.btnMenuRelatorioArmamento.Text = "Armamento"
        '
        'mnu_Estoque_Relatorios_Fracionamento_Producao
        '
        Me.mnu_Estoque_Relatorios_Fracionamento_Producao.DropDownItems.AddRange(New ToolStripItem() {Me.mnu_Estoque_Relatorios_Fracionamento_Producao_Conferencia})
        Me.mnu_Estoque_Relatorios_Fracionamento_Producao.Name = "mnu_Estoque_Relatorios_Fracionamento_Producao"
        Me.mnu_Estoque_Relatorios_Fracionamento_Producao.Size = New System.Drawing.Size(349, 26)
        Me.mnu_Estoque_Relatorios_Fracionamento_Producao.Text = "Fracionamento de Produção"
        '
        'mnu_Estoque_Relatorios_Fracionamento_Producao_Conferencia
        '
        Me.mnu_Estoque_Relatorios_Fracionamento_Producao_Conferencia.Name = "mnu_Estoque_Relatorios_Fracionamento_Producao_Conferencia"
        Me.mnu_Estoque_Relatorios_Fracionamento_Producao_Conferencia.Size = New System.Drawing.Size(162, 26)
        Me.mnu_Estoque_Relatorios_Fracionamento_Producao_Conferencia.Tag = "frm_Rel_Materiais_Fracionamento_Conferencia"
        Me.mnu_Estoque_Relatorios_Fracionamento_Producao_Conferencia.Text = "Conferência"
        '
        'mnu_Estoque_Relatorios_Inventario
        '
        Me.mnu_Estoque_Relatorios_Inventario.DropDownItems.AddRange(New ToolStripItem() {Me.mnu_Estoque_Relatorios_Inventario_Empresa, Me.mnu_Estoque_Relatorios_Inventario_Grupo, Me.mnu_Estoque_Relatorios_Inventario_SubGrupo, Me.mnu_Estoque_Relatorios_Inventario_Marca, Me.mnu_Estoque_Relatorios_Inventario_NCM})
        Me.mnu_Estoque_Relatorios_Inventario.Name = "mnu_Estoque_Relatorios_Inventario"
        Me.mnu_Estoque_Relatorios_Inventario.Size = New System.Drawing.Size(349, 26)
        Me.mnu_Estoque_Relatorios_Inventario.Text = "Inventário"
        '
        'mnu_Estoque_Relatorios_Inventario_Empresa
        '
        Me.mnu_Estoque_Relatorios_Inventario_Empresa.Name = "mnu_Estoque_Relatorios_Inventario_Empresa"
        Me.mnu_Estoque_Relatorios_Inventario_Empresa.Size = New System.Drawing.Size(152, 26)
        Me.mnu_Estoque_Relatorios_Inventario_Empresa.Tag = "frm_Rel_Materiais_Inventario_Empresa"
        Me.mnu_Estoque_Relatorios_Inventario_Empresa.Text = "Empresa"
        '
        'mnu_Estoque_Relatorios_Inventario_Grupo
        '
        Me.mnu_Estoque_Relatorios_Inventario_Grupo.Name = "mnu_Estoque_Relatorios_Inventario_Grupo"
        Me.mnu_Estoque_Relatorios_Inventario_Grupo.Size = New System.Drawing.Size(152, 26)
        Me.mnu_Estoque_Relatorios_Inventario_Grupo.Tag = "frm_Rel_Materiais_Inventario_Grupo"
        Me.mnu_Estoque_Relatorios_Inventario_Grupo.Text = "Grupo"
        '
        'mnu_Estoque_Relatorios_Inventario_SubGrupo
        '
        Me.mnu_Estoque_Relatorios_Inventario_SubGrupo.Name = "mnu_Estoque_Relatorios_Inventario_SubGrupo"
        Me.mnu_Estoque_Relatorios_Inventario_SubGrupo.Size = New System.Drawing.Size(152, 26)
        Me.mnu_Estoque_Relatorios_Inventario_SubGrupo.Tag = "frm_Rel_Materiais_Inventario_SubGrupo"
        Me.mnu_Estoque_Relatorios_Inventario_SubGrupo.Text = "SubGrupo"
        '
        'mnu_Estoque_Relatorios_Inventario_Marca
        '
        Me.mnu_Estoque_Relatorios_Inventario_Marca.Name = "mnu_Estoque_Relatorios_Inventario_Marca"
        Me.mnu_Estoque_Relatorios_Inventario_Marca.Size = New System.Drawing.Size(152, 26)
        Me.mnu_Estoque_Relatorios_Inventario_Marca.Tag = "frm_Rel_Materiais_Inventario_Marca"
        Me.mnu_Estoque_Relatorios_Inventario_Marca.Text = "Marca"
        '
        'mnu_Estoque_Relatorios_Inventario_NCM
        '
        Me.mnu_Estoque_Relatorios_Inventario_NCM.Name = "mnu_Estoque_Relatorios_Inventario_NCM"
        Me.mnu_Estoque_Relatorios_Inventario_NCM.Size = New System.Drawing.Size(152, 26)
        Me.mnu_Estoque_Relatorios_Inventario_NCM.Tag = "frm_Rel_Materiais_Inventario_NCM"
        Me.mnu_Estoque_Relatorios_Inventario_NCM.Text = "NCM"
        '
        'mnu_Estoque_Relatorios_LivroDeMovimentacao
        '
        Me.mnu_Estoque_Relatorios_LivroDeMovimentacao.DropDownItems.AddRange(New ToolStripItem() {Me.mnu_Estoque_Relatorios_LivroDeMovimentacao_Entradas, Me.mnu_Estoque_Relatorios_LivroDeMovimentacao_Saidas})
        Me.mnu_Estoque_Relatorios_LivroDeMovimentacao.Name = "mnu_Estoque_Relatorios_LivroDeMovimentacao"
        Me.mnu_Estoque_Relatorios_LivroDeMovimentacao.Size = New System.Drawing.Size(349, 26)
        Me.mnu_Estoque_Relatorios_LivroDeMovimentacao.Text = "Livro de Movimentação de Produtos - LMP"
        '
        'mnu_Estoque_Relatorios_LivroDeMovimentacao_Entradas
        '
        Me.mnu_Estoque_Relatorios_LivroDeMovimentacao_Entradas.Name = "mnu_Estoque_Relatorios_LivroDeMovimentacao_Entradas"
        Me.mnu_Estoque_Relatorios_LivroDeMovimentacao_Entradas.Size = New System.Drawing.Size(144, 26)
        Me.mnu_Estoque_Relatorios_LivroDeMovimentacao_Entradas.Tag = "frm_Rel_Materiais_Livro_Movimentacao_Produtos_LMP_Entradas"
        Me.mnu_Estoque_Relatorios_LivroDeMovimentacao_Entradas.Text = "Entradas"
        '
        'mnu_Estoque_Relatorios_LivroDeMovimentacao_Saidas
        '
        Me.mnu_Estoque_Relatorios_LivroDeMovimentacao_Saidas.Name = "mnu_Estoque_Relatorios_LivroDeMovimentacao_Saidas"
        Me.mnu_Estoque_Relatorios_LivroDeMovimentacao_Saidas.Size = New System.Drawing.Size(144, 26)
        Me.mnu_Estoque_Relatorios_LivroDeMovimentacao_Saidas.Tag = "frm_Rel_Materiais_Livro_Movimentacao_Produtos_LMP_Saidas"
        Me.mnu_Estoque_Relatorios_LivroDeMovimentacao_Saidas.Text = "Saídas"
        '
        'mnu_Estoque_Relatorios_Lotes
        '
        Me.mnu_Estoque_Relatorios_Lotes.DropDownItems.AddRange(New ToolStripItem() {Me.mnu_Estoque_Relatorios_Lotes_DataDeVencimento, Me.btnRelatorioEstoqueLoteSuspesaoTributos})
        Me.mnu_Estoque_Relatorios_Lotes.Name = "mnu_Estoque_Relatorios_Lotes"
        Me.mnu_Estoque_Relatorios_Lotes.Size = New System.Drawing.Size(349, 26)
        Me.mnu_Estoque_Relatorios_Lotes.Text = "Lotes"
        '
        'mnu_Estoque_Relatorios_Lotes_DataDeVencimento
        '
        Me.mnu_Estoque_Relatorios_Lotes_DataDeVencimento.Name = "mnu_Estoque_Relatorios_Lotes_DataDeVencimento"
        Me.mnu_Estoque_Relatorios_Lotes_DataDeVencimento.Size = New System.Drawing.Size(262, 26)
        Me.mnu_Estoque_Relatorios_Lotes_DataDeVencimento.Tag = "frm_Rel_Materiais_Lotes_Data_Vencimento"
        Me.mnu_Estoque_Relatorios_Lotes_DataDeVencimento.Text = "Data de Vencimento"
        '
        'btnRelatorioEstoqueLoteSuspesaoTributos
        '
        Me.btnRelatorioEstoqueLoteSuspesaoTributos.Enabled = False
        Me.btnRelatorioEstoqueLoteSuspesaoTributos.Name = "btnRelatorioEstoqueLoteSuspesaoTributos"
        Me.btnRelatorioEstoqueLoteSuspesaoTributos.Size = New System.Drawing.Size(262, 26)
        Me.btnRelatorioEstoqueLoteSuspesaoTributos.Tag = "frmRelatorioEstoqueLotesSuspensaoTributos"
        Me.btnRelatorioEstoqueLoteSuspesaoTributos.Text = "Data Suspensão de Tributos"
        '
        'mnu_Estoque_Relatorios_OrdemDeProducao
        '
        Me.mnu_Estoque_Relatorios_OrdemDeProducao.DropDownItems.AddRange(New ToolStripItem() {Me.mnu_Estoque_Relatorios_OrdemDeProducao_Entidade, Me.mnu_Estoque_Relatorios_OrdemDeProducao_Produto, Me.mnu_Estoque_Relatorios_OrdemDeProducao_DataDeEntrada, Me.mnu_Estoque_Relatorios_OrdemDeProducao_DataDeEntrega})
        Me.mnu_Estoque_Relatorios_OrdemDeProducao.Name = "mnu_Estoque_Relatorios_OrdemDeProducao"
        Me.mnu_Estoque_Relatorios_OrdemDeProducao.Size = New System.Drawing.Size(349, 26)
        Me.mnu_Estoque_Relatorios_OrdemDeProducao.Text = "Ordem de Produção"
        '
        'mnu_Estoque_Relatorios_OrdemDeProducao_Entidade
        '
        Me.mnu_Estoque_Relatorios_OrdemDeProducao_Entidade.Name = "mnu_Estoque_Relatorios_OrdemDeProducao_Entidade"
        Me.mnu_Estoque_Relatorios_OrdemDeProducao_Entidade.Size = New System.Drawing.Size(190, 26)
        Me.mnu_Estoque_Relatorios_OrdemDeProducao_Entidade.Tag = "frm_Rel_Materiais_Ordem_Producao_Cliente"
        Me.mnu_Estoque_Relatorios_OrdemDeProducao_Entidade.Text = "Entidade"
        '
        'mnu_Estoque_Relatorios_OrdemDeProducao_Produto
        '
        Me.mnu_Estoque_Relatorios_OrdemDeProducao_Produto.Name = "mnu_Estoque_Relatorios_OrdemDeProducao_Produto"
        Me.mnu_Estoque_Relatorios_OrdemDeProducao_Produto.Size = New System.Drawing.Size(190, 26)
        Me.mnu_Estoque_Relatorios_OrdemDeProducao_Produto.Tag = "frm_Rel_Materiais_Ordem_Producao_Produto"
        Me.mnu_Estoque_Relatorios_OrdemDeProducao_Produto.Text = "Produto"
        '
        'mnu_Estoque_Relatorios_OrdemDeProducao_DataDeEntrada
        '
        Me.mnu_Estoque_Relatorios_OrdemDeProducao_DataDeEntrada.Name = "mnu_Estoque_Relatorios_OrdemDeProducao_DataDeEntrada"
        Me.mnu_Estoque_Relatorios_OrdemDeProducao_DataDeEntrada.Size = New System.Drawing.Size(190, 26)
        Me.mnu_Estoque_Relatorios_OrdemDeProducao_DataDeEntrada.Tag = "frm_Rel_Materiais_Ordem_Producao_Data_Entrada"
        Me.mnu_Estoque_Relatorios_OrdemDeProducao_DataDeEntrada.Text = "Data de Entrada"
        '
        'mnu_Estoque_Relatorios_OrdemDeProducao_DataDeEntrega
        '
        Me.mnu_Estoque_Relatorios_OrdemDeProducao_DataDeEntrega.Name = "mnu_Estoque_Relatorios_OrdemDeProducao_DataDeEntrega"
        Me.mnu_Estoque_Relatorios_OrdemDeProducao_DataDeEntrega.Size = New System.Drawing.Size(190, 26)
        Me.mnu_Estoque_Relatorios_OrdemDeProducao_DataDeEntrega.Tag = "frm_Rel_Materiais_Ordem_Producao_Data_Entrega"
        Me.mnu_Estoque_Relatorios_OrdemDeProducao_DataDeEntrega.Text = "Data de Entrega"
        '
        'mnu_Estoque_Relatorios_Produtos_Promocao
        '
        Me.mnu_Estoque_Relatorios_Produtos_Promocao.DropDownItems.AddRange(New ToolStripItem() {Me.mnu_Estoque_Relatorios_Produtos_Promocao_Produto, Me.mnu_Estoque_Relatorios_Produtos_Promocao_SubGrupo, Me.mnu_Estoque_Relatorios_Produtos_Promocao_Marca})
        Me.mnu_Estoque_Relatorios_Produtos_Promocao.Name = "mnu_Estoque_Relatorios_Produtos_Promocao"
        Me.mnu_Estoque_Relatorios_Produtos_Promocao.Size = New System.Drawing.Size(349, 26)
        Me.mnu_Estoque_Relatorios_Produtos_Promocao.Text = "Produtos em Promoção"
        '
        'mnu_Estoque_Relatorios_Produtos_Promocao_Produto
        '
        Me.mnu_Estoque_Relatorios_Produtos_Promocao_Produto.Name = "mnu_Estoque_Relatorios_Produtos_Promocao_Produto"
        Me.mnu_Estoque_Relatorios_Produtos_Promocao_Produto.Size = New System.Drawing.Size(157, 26)
        Me.mnu_Estoque_Relatorios_Produtos_Promocao_Produto.Tag = "frm_Rel_Materiais_Promocao"
        Me.mnu_Estoque_Relatorios_Produtos_Promocao_Produto.Text = "Produto"
        '
        'mnu_Estoque_Relatorios_Produtos_Promocao_SubGrupo
        '
        Me.mnu_Estoque_Relatorios_Produtos_Promocao_SubGrupo.Name = "mnu_Estoque_Relatorios_Produtos_Promocao_SubGrupo"
        Me.mnu_Estoque_Relatorios_Produtos_Promocao_SubGrupo.Size = New System.Drawing.Size(157, 26)
        Me.mnu_Estoque_Relatorios_Produtos_Promocao_SubGrupo.Tag = "frm_Rel_Materiais_Promocao_SubGrupo"
        Me.mnu_Estoque_Relatorios_Produtos_Promocao_SubGrupo.Text = "Sub-Grupo"
        '
        'mnu_Estoque_Relatorios_Produtos_Promocao_Marca
        '
        Me.mnu_Estoque_Relatorios_Produtos_Promocao_Marca.Name = "mnu_Estoque_Relatorios_Produtos_Promocao_Marca"
        Me.mnu_Estoque_Relatorios_Produtos_Promocao_Marca.Size = New System.Drawing.Size(157, 26)
        Me.mnu_Estoque_Relatorios_Produtos_Promocao_Marca.Tag = "frm_Rel_Materiais_Promocao_Marca"
        Me.mnu_Estoque_Relatorios_Produtos_Promocao_Marca.Text = "Marca"
        '
        'mnu_Estoque_Relatorios_Requisicoes
        '
        Me.mnu_Estoque_Relatorios_Requisicoes.DropDownItems.AddRange(New ToolStripItem() {Me.mnu_Estoque_Relatorios_Requisicoes_Cliente, Me.mnu_Estoque_Relatorios_Requisicoes_Produto, Me.mnu_Estoque_Relatorios_Requisicoes_DataDeEmissao, Me.mnu_Estoque_Relatorios_Requisicoes_Vendedor, Me.mnu_Estoque_Relatorios_Requisicoes_CentroDeCusto, Me.mnu_Estoque_Relatorios_Requisicoes_ContaGerencial, Me.mnu_Estoque_Relatorios_Requisicoes_Funcionario, Me.mnu_Estoque_Relatorios_Requisicoes_Status})
        Me.mnu_Estoque_Relatorios_Requisicoes.Name = "mnu_Estoque_Relatorios_Requisicoes"
        Me.mnu_Estoque_Relatorios_Requisicoes.Size = New System.Drawing.Size(349, 26)
        Me.mnu_Estoque_Relatorios_Requisicoes.Text = "Requisições"
        '
        'mnu_Estoque_Relatorios_Requisicoes_Cliente
        '
        Me.mnu_Estoque_Relatorios_Requisicoes_Cliente.Name = "mnu_Estoque_Relatorios_Requisicoes_Cliente"
        Me.mnu_Estoque_Relatorios_Requisicoes_Cliente.Size = New System.Drawing.Size(191, 26)
        Me.mnu_Estoque_Relatorios_Requisicoes_Cliente.Tag = "frm_Rel_Materiais_Requisicoes_Cliente"
        Me.mnu_Estoque_Relatorios_Requisicoes_Cliente.Text = "Cliente"
        '
        'mnu_Estoque_Relatorios_Requisicoes_Produto
        '
        Me.mnu_Estoque_Relatorios_Requisicoes_Produto.Name = "mnu_Estoque_Relatorios_Requisicoes_Produto"
        Me.mnu_Estoque_Relatorios_Requisicoes_Produto.Size = New System.Drawing.Size(191, 26)
        Me.mnu_Estoque_Relatorios_Requisicoes_Produto.Tag = "frm_Rel_Materiais_Requisicoes_Produto"
        Me.mnu_Estoque_Relatorios_Requisicoes_Produto.Text = "Produto"
        '
        'mnu_Estoque_Relatorios_Requisicoes_DataDeEmissao
        '
        Me.mnu_Estoque_Relatorios_Requisicoes_DataDeEmissao.Name = "mnu_Estoque_Relatorios_Requisicoes_DataDeEmissao"
        Me.mnu_Estoque_Relatorios_Requisicoes_DataDeEmissao.Size = New System.Drawing.Size(191, 26)
        Me.mnu_Estoque_Relatorios_Requisicoes_DataDeEmissao.Tag = "frm_Rel_Materiais_Requisicoes_Data_Emissao"
        Me.mnu_Estoque_Relatorios_Requisicoes_DataDeEmissao.Text = "Data de Emissão"
        '
        'mnu_Estoque_Relatorios_Requisicoes_Vendedor
        '
        Me.mnu_Estoque_Relatorios_Requisicoes_Vendedor.Name = "mnu_Estoque_Relatorios_Requisicoes_Vendedor"
        Me.mnu_Estoque_Relatorios_Requisicoes_Vendedor.Size = New System.Drawing.Size(191, 26)
        Me.mnu_Estoque_Relatorios_Requisicoes_Vendedor.Tag = "frm_Rel_Materiais_Requisicoes_Vendedor"
        Me.mnu_Estoque_Relatorios_Requisicoes_Vendedor.Text = "Vendedor"
        '
        'mnu_Estoque_Relatorios_Requisicoes_CentroDeCusto
        '
        Me.mnu_Estoque_Relatorios_Requisicoes_CentroDeCusto.Name = "mnu_Estoque_Relatorios_Requisicoes_CentroDeCusto"
        Me.mnu_Estoque_Relatorios_Requisicoes_CentroDeCusto.Size = New System.Drawing.Size(191, 26)
        Me.mnu_Estoque_Relatorios_Requisicoes_CentroDeCusto.Tag = "frm_Rel_Materiais_Requisicoes_Centro_Custo"
        Me.mnu_Estoque_Relatorios_Requisicoes_CentroDeCusto.Text = "Centro de Custo"
        '
        'mnu_Estoque_Relatorios_Requisicoes_ContaGerencial
        '
        Me.mnu_Estoque_Relatorios_Requisicoes_ContaGerencial.Name = "mnu_Estoque_Relatorios_Requisicoes_ContaGerencial"
        Me.mnu_Estoque_Relatorios_Requisicoes_ContaGerencial.Size = New System.Drawing.Size(191, 26)
        Me.mnu_Estoque_Relatorios_Requisicoes_ContaGerencial.Tag = "frm_Rel_Materiais_Requisicoes_Conta_Gerencial"
        Me.mnu_Estoque_Relatorios_Requisicoes_ContaGerencial.Text = "Conta Gerencial"
        '
        'mnu_Estoque_Relatorios_Requisicoes_Funcionario
        '
        Me.mnu_Estoque_Relatorios_Requisicoes_Funcionario.Name = "mnu_Estoque_Relatorios_Requisicoes_Funcionario"
        Me.mnu_Estoque_Relatorios_Requisicoes_Funcionario.Size = New System.Drawing.Size(191, 26)
        Me.mnu_Estoque_Relatorios_Requisicoes_Funcionario.Tag = "frm_Rel_Materiais_Requisicoes_Funcionario"
        Me.mnu_Estoque_Relatorios_Requisicoes_Funcionario.Text = "Funcionário"
        '
        'mnu_Estoque_Relatorios_Requisicoes_Status
        '
        Me.mnu_Estoque_Relatorios_Requisicoes_Status.Name = "mnu_Estoque_Relatorios_Requisicoes_Status"
        Me.mnu_Estoque_Relatorios_Requisicoes_Status.Size = New System.Drawing.Size(191, 26)
        Me.mnu_Estoque_Relatorios_Requisicoes_Status.Tag = "frm_Rel_Materiais_Requisicoes_Status"
        Me.mnu_Estoque_Relatorios_Requisicoes_Status.Text = "Status"
        '
        'mnu_Estoque_Relatorios_TabelaDePrecos
        '
        Me.mnu_Estoque_Relatorios_TabelaDePrecos.DropDownItems.AddRange(New ToolStripItem() {Me.mnu_Estoque_Relatorios_TabelaDePrecos_FormaDePagamento, Me.mnu_Estoque_Relatorios_TabelaDePrecos_Marca, Me.mnu_Estoque_Relatorios_TabelaDePrecos_SubGrupo})
        Me.mnu_Estoque_Relatorios_TabelaDePrecos.Name = "mnu_Estoque_Relatorios_TabelaDePrecos"
        Me.mnu_Estoque_Relatorios_TabelaDePrecos.Size = New System.Drawing.Size(349, 26)
        Me.mnu_Estoque_Relatorios_TabelaDePrecos.Text = "Tabela de Preços"
        '
        'mnu_Estoque_Relatorios_TabelaDePrecos_FormaDePagamento
        '
        Me.mnu_Estoque_Relatorios_TabelaDePrecos_FormaDePagamento.Name = "mnu_Estoque_Relatorios_TabelaDePrecos_FormaDePagamento"
        Me.mnu_Estoque_Relatorios_TabelaDePrecos_FormaDePagamento.Size = New System.Drawing.Size(222, 26)
        Me.mnu_Estoque_Relatorios_TabelaDePrecos_FormaDePagamento.Tag = "frm_Rel_Materiais_Cadastros_Tabela_Preco_FrPagto"
        Me.mnu_Estoque_Relatorios_TabelaDePrecos_FormaDePagamento.Text = "Forma de Pagamento"
        '
        'mnu_Estoque_Relatorios_TabelaDePrecos_Marca
        '
        Me.mnu_Estoque_Relatorios_TabelaDePrecos_Marca.Name = "mnu_Estoque_Relatorios_TabelaDePrecos_Marca"
        Me.mnu_Estoque_Relatorios_TabelaDePrecos_Marca.Size = New System.Drawing.Size(222, 26)
        Me.mnu_Estoque_Relatorios_TabelaDePrecos_Marca.Tag = "frm_Rel_Materiais_Cadastros_Tabela_Preco_Marca"
        Me.mnu_Estoque_Relatorios_TabelaDePrecos_Marca.Text = "Marca"
        '
        'mnu_Estoque_Relatorios_TabelaDePrecos_SubGrupo
        '
        Me.mnu_Estoque_Relatorios_TabelaDePrecos_SubGrupo.Name = "mnu_Estoque_Relatorios_TabelaDePrecos_SubGrupo"
        Me.mnu_Estoque_Relatorios_TabelaDePrecos_SubGrupo.Size = New System.Drawing.Size(222, 26)
        Me.mnu_Estoque_Relatorios_TabelaDePrecos_SubGrupo.Tag = "frm_Rel_Materiais_Cadastros_Tabela_Preco_SubGrupo"
        Me.mnu_Estoque_Relatorios_TabelaDePrecos_SubGrupo.Text = "SubGrupo"
        '
        'ArmamentoToolStripMenuItem1
        '
        Me.ArmamentoToolStripMenuItem1.DropDownItems.AddRange(New ToolStripItem() {Me.btnMenuMapaEntradas, Me.btnMenuMapaSaidas, Me.btnMenuArmamentoSerie, Me.btnMenuArmamentoMapas, Me.BtnMenuArmamentoMapaEntradaESaida})
        Me.ArmamentoToolStripMenuItem1.Name = "ArmamentoToolStripMenuItem1"
        Me.ArmamentoToolStripMenuItem1.Size = New System.Drawing.Size(349, 26)
        Me.ArmamentoToolStripMenuItem1.Text = "Armamento"
        '
        'btnMenuMapaEntradas
        '
        Me.btnMenuMapaEntradas.Name = "btnMenuMapaEntradas"
        Me.btnMenuMapaEntradas.Size = New System.Drawing.Size(240, 26)
        Me.btnMenuMapaEntradas.Text = "Mapa Entradas"
        Me.btnMenuMapaEntradas.Visible = False
        '
        'btnMenuMapaSaidas
        '
        Me.btnMenuMapaSaidas.Name = "btnMenuMapaSaidas"
        Me.btnMenuMapaSaidas.Size = New System.Drawing.Size(240, 26)
        Me.btnMenuMapaSaidas.Text = "Mapa Saidas"
        Me.btnMenuMapaSaidas.Visible = False
        '
        'btnMenuArmamentoSerie
        '
        Me.btnMenuArmamentoSerie.Name = "btnMenuArmamentoSerie"
        Me.btnMenuArmamentoSerie.Size = New System.Drawing.Size(240, 26)
        Me.btnMenuArmamentoSerie.Text = "Série"
        '
        'btnMenuArmamentoMapas
        '
        Me.btnMenuArmamentoMapas.Name = "btnMenuArmamentoMapas"
        Me.btnMenuArmamentoMapas.Size = New System.Drawing.Size(240, 26)
        Me.btnMenuArmamentoMapas.Text = "Mapas - Polícia Federal"
        '
        'BtnMenuArmamentoMapaEntradaESaida
        '
        Me.BtnMenuArmamentoMapaEntradaESaida.Name = "BtnMenuArmamentoMapaEntradaESaida"
        Me.BtnMenuArmamentoMapaEntradaESaida.Size = New System.Drawing.Size(240, 26)
        Me.BtnMenuArmamentoMapaEntradaESaida.Text = "Mapa de Entrada e Saída"
        '
        'mnu_Compras
        '
        Me.mnu_Compras.DropDownItems.AddRange(New ToolStripItem() {Me.mnu_Compras_Cotacao, Me.mnu_Compras_Cotacao_Aguardando_Autorizacao, Me.mnu_Compras_CotacaoMultiplasPorProdutosFornecedores, Me.mnu_Compras_Manutencao_Markup, Me.mnu_Compras_NotaFiscal_Entrada, Me.mnu_Compras_NotaFiscal_Entrada_Conferencia, Me.mnu_Compras_OrdemDeCompra, Me.mnu_Compras_OrdemDeCompra_Aguardo, Me.mnu_Compras_RateioCustos, Me.mnu_Compras_Solicitacao, Me.mnu_Compras_Solicitacao_Pendente, Me.mnu_Compras_Solicitacao_Transferencias, Me.mnu_Compras_Solicitacao_Transferencias_Pendentes, Me.mnu_Compras_Sugestao_Compra, Me.ToolStripMenuItem39, Me.mnu_Compras_Configuracoes, Me.ToolStripSeparator5, Me.mnu_Compras_Relatorios, Me.ToolStripMenuItem40, Me.DeclaraçãoDeImportaçãoToolStripMenuItem})
        Me.mnu_Compras.Name = "mnu_Compras"
        Me.mnu_Compras.Size = New System.Drawing.Size(77, 21)
        Me.mnu_Compras.Text = "&Compras"
        '
        'mnu_Compras_Cotacao
        '
        Me.mnu_Compras_Cotacao.Name = "mnu_Compras_Cotacao"
        Me.mnu_Compras_Cotacao.Size = New System.Drawing.Size(493, 26)
        Me.mnu_Compras_Cotacao.Tag = "frm_Compras_Cotacao"
        Me.mnu_Compras_Cotacao.Text = "Cotação de Compra"
        '
        'mnu_Compras_Cotacao_Aguardando_Autorizacao
        '
        Me.mnu_Compras_Cotacao_Aguardando_Autorizacao.Name = "mnu_Compras_Cotacao_Aguardando_Autorizacao"
        Me.mnu_Compras_Cotacao_Aguardando_Autorizacao.Size = New System.Drawing.Size(493, 26)
        Me.mnu_Compras_Cotacao_Aguardando_Autorizacao.Tag = "frm_Busca_Cotacao_Compra_Pendentes"
        Me.mnu_Compras_Cotacao_Aguardando_Autorizacao.Text = "Cotação de Compras - Aguardando Autorização"
        '
        'mnu_Compras_CotacaoMultiplasPorProdutosFornecedores
        '
        Me.mnu_Compras_CotacaoMultiplasPorProdutosFornecedores.Name = "mnu_Compras_CotacaoMultiplasPorProdutosFornecedores"
        Me.mnu_Compras_CotacaoMultiplasPorProdutosFornecedores.Size = New System.Drawing.Size(493, 26)
        Me.mnu_Compras_CotacaoMultiplasPorProdutosFornecedores.Tag = "frm_Compras_Cotacao_Multipla"
        Me.mnu_Compras_CotacaoMultiplasPorProdutosFornecedores.Text = "Cotações Múltiplas por Produtos/Fornecedores"
        '
        'mnu_Compras_Manutencao_Markup
        '
        Me.mnu_Compras_Manutencao_Markup.Name = "mnu_Compras_Manutencao_Markup"
        Me.mnu_Compras_Manutencao_Markup.Size = New System.Drawing.Size(493, 26)
        Me.mnu_Compras_Manutencao_Markup.Tag = "frm_Compras_Manutencao_Markup"
        Me.mnu_Compras_Manutencao_Markup.Text = "Manutenção de Markup"
        '
        'mnu_Compras_NotaFiscal_Entrada
        '
        Me.mnu_Compras_NotaFiscal_Entrada.Name = "mnu_Compras_NotaFiscal_Entrada"
        Me.mnu_Compras_NotaFiscal_Entrada.Size = New System.Drawing.Size(493, 26)
        Me.mnu_Compras_NotaFiscal_Entrada.Tag = "frm_NotaFiscal_Entrada"
        Me.mnu_Compras_NotaFiscal_Entrada.Text = "Nota Fiscal de Entrada"
        '
        'mnu_Compras_NotaFiscal_Entrada_Conferencia
        '
        Me.mnu_Compras_NotaFiscal_Entrada_Conferencia.Name = "mnu_Compras_NotaFiscal_Entrada_Conferencia"
        Me.mnu_Compras_NotaFiscal_Entrada_Conferencia.Size = New System.Drawing.Size(493, 26)
        Me.mnu_Compras_NotaFiscal_Entrada_Conferencia.Tag = "frm_NotaFiscal_Entrada_Conferencia"
        Me.mnu_Compras_NotaFiscal_Entrada_Conferencia.Text = "Conferência - Nota Fiscal de Entrada"
        '
        'mnu_Compras_OrdemDeCompra
        '
        Me.mnu_Compras_OrdemDeCompra.Name = "mnu_Compras_OrdemDeCompra"
        Me.mnu_Compras_OrdemDeCompra.Size = New System.Drawing.Size(493, 26)
        Me.mnu_Compras_OrdemDeCompra.Tag = "frm_Compras_Ordem_Compra"
        Me.mnu_Compras_OrdemDeCompra.Text = "Ordem de Compra"
        '
        'mnu_Compras_OrdemDeCompra_Aguardo
        '
        Me.mnu_Compras_OrdemDeCompra_Aguardo.Name = "mnu_Compras_OrdemDeCompra_Aguardo"
        Me.mnu_Compras_OrdemDeCompra_Aguardo.Size = New System.Drawing.Size(493, 26)
        Me.mnu_Compras_OrdemDeCompra_Aguardo.Tag = "frm_Busca_Compras_Ordem_Compra_Pendentes"
        Me.mnu_Compras_OrdemDeCompra_Aguardo.Text = "Ordem de Compra - Aguardando Autorização"
        '
        'mnu_Compras_RateioCustos
        '
        Me.mnu_Compras_RateioCustos.Name = "mnu_Compras_RateioCustos"
        Me.mnu_Compras_RateioCustos.Size = New System.Drawing.Size(493, 26)
        Me.mnu_Compras_RateioCustos.Tag = "frm_Rateio_Custos"
        Me.mnu_Compras_RateioCustos.Text = "Rateio Automático de Custos"
        '
        'mnu_Compras_Solicitacao
        '
        Me.mnu_Compras_Solicitacao.Name = "mnu_Compras_Solicitacao"
        Me.mnu_Compras_Solicitacao.Size = New System.Drawing.Size(493, 26)
        Me.mnu_Compras_Solicitacao.Tag = "frm_Compras_Solicitacao"
        Me.mnu_Compras_Solicitacao.Text = "Solicitação de Compra"
        '
        'mnu_Compras_Solicitacao_Pendente
        '
        Me.mnu_Compras_Solicitacao_Pendente.Name = "mnu_Compras_Solicitacao_Pendente"
        Me.mnu_Compras_Solicitacao_Pendente.Size = New System.Drawing.Size(493, 26)
        Me.mnu_Compras_Solicitacao_Pendente.Tag = "frm_Busca_Compras_Solicitacoes_Pendentes"
        Me.mnu_Compras_Solicitacao_Pendente.Text = "Solicitação de Compra - Pendentes"
        '
        'mnu_Compras_Solicitacao_Transferencias
        '
        Me.mnu_Compras_Solicitacao_Transferencias.Name = "mnu_Compras_Solicitacao_Transferencias"
        Me.mnu_Compras_Solicitacao_Transferencias.Size = New System.Drawing.Size(493, 26)
        Me.mnu_Compras_Solicitacao_Transferencias.Tag = "frm_Compras_Solicitacao_Transferencias"
        Me.mnu_Compras_Solicitacao_Transferencias.Text = "Solicitação de Mercadorias - Transferências entre Filiais"
        '
        'mnu_Compras_Solicitacao_Transferencias_Pendentes
        '
        Me.mnu_Compras_Solicitacao_Transferencias_Pendentes.Name = "mnu_Compras_Solicitacao_Transferencias_Pendentes"
        Me.mnu_Compras_Solicitacao_Transferencias_Pendentes.Size = New System.Drawing.Size(493, 26)
        Me.mnu_Compras_Solicitacao_Transferencias_Pendentes.Tag = "frm_Busca_Compras_Solicitacoes_Transferencias_Pendentes"
        Me.mnu_Compras_Solicitacao_Transferencias_Pendentes.Text = "Solicitação de Mercadorias - Transferências entre Filiais - Pendentes"
        '
        'mnu_Compras_Sugestao_Compra
        '
        Me.mnu_Compras_Sugestao_Compra.Name = "mnu_Compras_Sugestao_Compra"
        Me.mnu_Compras_Sugestao_Compra.Size = New System.Drawing.Size(493, 26)
        Me.mnu_Compras_Sugestao_Compra.Tag = "frm_Compras_Sugestao"
        Me.mnu_Compras_Sugestao_Compra.Text = "Sugestão de Compra"
        '
        'ToolStripMenuItem39
        '
        Me.ToolStripMenuItem39.Name = "ToolStripMenuItem39"
        Me.ToolStripMenuItem39.Size = New System.Drawing.Size(490, 6)
        '
        'mnu_Compras_Configuracoes
        '
        Me.mnu_Compras_Configuracoes.Name = "mnu_Compras_Configuracoes"
        Me.mnu_Compras_Configuracoes.Size = New System.Drawing.Size(493, 26)
        Me.mnu_Compras_Configuracoes.Tag = "frm_Compras_Configuracoes"
        Me.mnu_Compras_Configuracoes.Text = "Configurações"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(490, 6)
        '
        'mnu_Compras_Relatorios
        '
        Me.mnu_Compras_Relatorios.DropDownItems.AddRange(New ToolStripItem() {Me.mnu_Compras_Relatorios_Compras, Me.mnu_Compras_Relatorios_Cotacao, Me.mnu_Compras_Relatorios_ImpostosRetidos, Me.mnu_Compras_Relatorios_OrdemDeCompra, Me.mnu_Compras_Relatorios_Outras_Entradas, Me.mnu_Compras_Relatorios_Solicitacao})
        Me.mnu_Compras_Relatorios.Name = "mnu_Compras_Relatorios"
        Me.mnu_Compras_Relatorios.Size = New System.Drawing.Size(493, 26)
        Me.mnu_Compras_Relatorios.Text = "Relatórios"
        '
        'mnu_Compras_Relatorios_Compras
        '
        Me.mnu_Compras_Relatorios_Compras.DropDownItems.AddRange(New ToolStripItem() {Me.mnu_Compras_Relatorios_Compras_CFOP, Me.mnu_Compras_Relatorios_Compras_DataEntradaProduto, Me.mnu_Compras_Relatorios_Compras_Documento, Me.mnu_Compras_Relatorios_Compras_Fornecedor, Me.mnu_Compras_Relatorios_Compras_Filial, Me.mnu_Compras_Relatorios_Compras_Estado_UF, Me.Grupomnu_Compras_Relatorios_Compras_, Me.mnu_Compras_Relatorios_Compras_Impostos, Me.mnu_Compras_Relatorios_Compras_ImpostosContaContabil, Me.mnu_Compras_Relatorios_Compras_Impostos_Por_Produto, Me.mnu_Compras_Relatorios_Compras_Lotes, Me.mnu_Compras_Relatorios_Compras_Margem, Me.mnu_Compras_Relatorios_Compras_NumerosDeSerie, Me.mnu_Compras_Relatorios_Compras_ListagemSeguradora, Me.mnu_Compras_Relatorios_Compras_Produto, Me.mnu_Compras_Relatorios_Compras_Qualificacao_Fornecedor, Me.mnu_Compras_Relatorios_Compras_Peso, Me.mnu_Compras_Relatorios_Compras_SubGrupo, Me.mnu_Compras_Relatorios_Compras_Tipo_Item, Me.mnu_Compras_Relatorios_Compras_Centro_Custo, Me.ToolStripMenuItem12, Me.mnu_Compras_Relatorios_Compras_Comparativo_Copmras, Me.btnGeral})
        Me.mnu_Compras_Relatorios_Compras.Name = "mnu_Compras_Relatorios_Compras"
        Me.mnu_Compras_Relatorios_Compras.Size = New System.Drawing.Size(204, 26)
        Me.mnu_Compras_Relatorios_Compras.Text = "Compras"
        '
        'mnu_Compras_Relatorios_Compras_CFOP
        '
        Me.mnu_Compras_Relatorios_Compras_CFOP.Name = "mnu_Compras_Relatorios_Compras_CFOP"
        Me.mnu_Compras_Relatorios_Compras_CFOP.Size = New System.Drawing.Size(250, 26)
        Me.mnu_Compras_Relatorios_Compras_CFOP.Tag = "frm_Rel_Compras_CFOP"
        Me.mnu_Compras_Relatorios_Compras_CFOP.Text = "CFOP"
        '
        'mnu_Compras_Relatorios_Compras_DataEntradaProduto
        '
        Me.mnu_Compras_Relatorios_Compras_DataEntradaProduto.Name = "mnu_Compras_Relatorios_Compras_DataEntradaProduto"
        Me.mnu_Compras_Relatorios_Compras_DataEntradaProduto.Size = New System.Drawing.Size(250, 26)
        Me.mnu_Compras_Relatorios_Compras_DataEntradaProduto.Tag = "frm_Rel_Compras_Data_Entrada_Produto"
        Me.mnu_Compras_Relatorios_Compras_DataEntradaProduto.Text = "Data Entrada/Produto"
        '
        'mnu_Compras_Relatorios_Compras_Documento
        '
        Me.mnu_Compras_Relatorios_Compras_Documento.Name = "mnu_Compras_Relatorios_Compras_Documento"
        Me.mnu_Compras_Relatorios_Compras_Documento.Size = New System.Drawing.Size(250, 26)
        Me.mnu_Compras_Relatorios_Compras_Documento.Tag = "frm_Rel_Compras_Documento"
        Me.mnu_Compras_Relatorios_Compras_Documento.Text = "Documento"
        '
        'mnu_Compras_Relatorios_Compras_Fornecedor
        '
        Me.mnu_Compras_Relatorios_Compras_Fornecedor.Name = "mnu_Compras_Relatorios_Compras_Fornecedor"
        Me.mnu_Compras_Relatorios_Compras_Fornecedor.Size = New System.Drawing.Size(250, 26)
        Me.mnu_Compras_Relatorios_Compras_Fornecedor.Tag = "frm_Rel_Compras_Fornecedor"
        Me.mnu_Compras_Relatorios_Compras_Fornecedor.Text = "Fornecedor"
        '
        'mnu_Compras_Relatorios_Compras_Filial
        '
        Me.mnu_Compras_Relatorios_Compras_Filial.Name = "mnu_Compras_Relatorios_Compras_Filial"
        Me.mnu_Compras_Relatorios_Compras_Filial.Size = New System.Drawing.Size(250, 26)
        Me.mnu_Compras_Relatorios_Compras_Filial.Tag = "frm_Rel_Compras_Filial"
        Me.mnu_Compras_Relatorios_Compras_Filial.Text = "Filial"
        '
        'mnu_Compras_Relatorios_Compras_Estado_UF
        '
        Me.mnu_Compras_Relatorios_Compras_Estado_UF.Name = "mnu_Compras_Relatorios_Compras_Estado_UF"
        Me.mnu_Compras_Relatorios_Compras_Estado_UF.Size = New System.Drawing.Size(250, 26)
        Me.mnu_Compras_Relatorios_Compras_Estado_UF.Tag = "frm_Rel_Compras_Estado_UF"
        Me.mnu_Compras_Relatorios_Compras_Estado_UF.Text = "Estado/UF"
        '
        'Grupomnu_Compras_Relatorios_Compras_
        '
        Me.Grupomnu_Compras_Relatorios_Compras_.Name = "Grupomnu_Compras_Relatorios_Compras_"
        Me.Grupomnu_Compras_Relatorios_Compras_.Size = New System.Drawing.Size(250, 26)
        Me.Grupomnu_Compras_Relatorios_Compras_.Tag = "frm_Rel_Compras_Grupo"
        Me.Grupomnu_Compras_Relatorios_Compras_.Text = "Grupo"
        '
        'mnu_Compras_Relatorios_Compras_Impostos
        '
        Me.mnu_Compras_Relatorios_Compras_Impostos.Name = "mnu_Compras_Relatorios_Compras_Impostos"
        Me.mnu_Compras_Relatorios_Compras_Impostos.Size = New System.Drawing.Size(250, 26)
        Me.mnu_Compras_Relatorios_Compras_Impostos.Tag = "frm_Rel_Compras_Impostos"
        Me.mnu_Compras_Relatorios_Compras_Impostos.Text = "Impostos"
        '
        'mnu_Compras_Relatorios_Compras_ImpostosContaContabil
        '
        Me.mnu_Compras_Relatorios_Compras_ImpostosContaContabil.Name = "mnu_Compras_Relatorios_Compras_ImpostosContaContabil"
        Me.mnu_Compras_Relatorios_Compras_ImpostosContaContabil.Size = New System.Drawing.Size(250, 26)
        Me.mnu_Compras_Relatorios_Compras_ImpostosContaContabil.Tag = "frm_Rel_Compras_Impostos_Conta_Contabil"
        Me.mnu_Compras_Relatorios_Compras_ImpostosContaContabil.Text = "Impostos - Conta Contábil"
        '
        'mnu_Compras_Relatorios_Compras_Impostos_Por_Produto
        '
        Me.mnu_Compras_Relatorios_Compras_Impostos_Por_Produto.Name = "mnu_Compras_Relatorios_Compras_Impostos_Por_Produto"
        Me.mnu_Compras_Relatorios_Compras_Impostos_Por_Produto.Size = New System.Drawing.Size(250, 26)
        Me.mnu_Compras_Relatorios_Compras_Impostos_Por_Produto.Tag = "frm_Rel_Compras_Impostos_Por_Produto"
        Me.mnu_Compras_Relatorios_Compras_Impostos_Por_Produto.Text = "Impostos - Por Produto"
        '
        'mnu_Compras_Relatorios_Compras_Lotes
        '
        Me.mnu_Compras_Relatorios_Compras_Lotes.Name = "mnu_Compras_Relatorios_Compras_Lotes"
        Me.mnu_Compras_Relatorios_Compras_Lotes.Size = New System.Drawing.Size(250, 26)
        Me.mnu_Compras_Relatorios_Compras_Lotes.Tag = "frm_Rel_Compras_Lotes"
        Me.mnu_Compras_Relatorios_Compras_Lotes.Text = "Lotes"
        '
        'mnu_Compras_Relatorios_Compras_Margem
        '
        Me.mnu_Compras_Relatorios_Compras_Margem.Name = "mnu_Compras_Relatorios_Compras_Margem"
        Me.mnu_Compras_Relatorios_Compras_Margem.Size = New System.Drawing.Size(250, 26)
        Me.mnu_Compras_Relatorios_Compras_Margem.Tag = "frm_Rel_Compras_Margem"
        Me.mnu_Compras_Relatorios_Compras_Margem.Text = "Margem"
        '
        'mnu_Compras_Relatorios_Compras_NumerosDeSerie
        '
        Me.mnu_Compras_Relatorios_Compras_NumerosDeSerie.Name = "mnu_Compras_Relatorios_Compras_NumerosDeSerie"
        Me.mnu_Compras_Relatorios_Compras_NumerosDeSerie.Size = New System.Drawing.Size(250, 26)
        Me.mnu_Compras_Relatorios_Compras_NumerosDeSerie.Tag = "frm_Rel_Compras_Numeros_Serie"
        Me.mnu_Compras_Relatorios_Compras_NumerosDeSerie.Text = "Números de Série"
        '
        'mnu_Compras_Relatorios_Compras_ListagemSeguradora
        '
        Me.mnu_Compras_Relatorios_Compras_ListagemSeguradora.Name = "mnu_Compras_Relatorios_Compras_ListagemSeguradora"
        Me.mnu_Compras_Relatorios_Compras_ListagemSeguradora.Size = New System.Drawing.Size(250, 26)
        Me.mnu_Compras_Relatorios_Compras_ListagemSeguradora.Tag = "frm_Rel_Compras_Listagem_Seguradora"
        Me.mnu_Compras_Relatorios_Compras_ListagemSeguradora.Text = "Listagem Seguradora"
        '
        'mnu_Compras_Relatorios_Compras_Produto
        '
        Me.mnu_Compras_Relatorios_Compras_Produto.Name = "mnu_Compras_Relatorios_Compras_Produto"
        Me.mnu_Compras_Relatorios_Compras_Produto.Size = New System.Drawing.Size(250, 26)
        Me.mnu_Compras_Relatorios_Compras_Produto.Tag = "frm_Rel_Compras_Produto"
        Me.mnu_Compras_Relatorios_Compras_Produto.Text = "Produto"
        '
        'mnu_Compras_Relatorios_Compras_Qualificacao_Fornecedor
        '
        Me.mnu_Compras_Relatorios_Compras_Qualificacao_Fornecedor.Name = "mnu_Compras_Relatorios_Compras_Qualificacao_Fornecedor"
        Me.mnu_Compras_Relatorios_Compras_Qualificacao_Fornecedor.Size = New System.Drawing.Size(250, 26)
        Me.mnu_Compras_Relatorios_Compras_Qualificacao_Fornecedor.Tag = "frm_Rel_Compras_Qualificacao_Fornecedor"
        Me.mnu_Compras_Relatorios_Compras_Qualificacao_Fornecedor.Text = "Qualificação Fornecedor"
        '
        'mnu_Compras_Relatorios_Compras_Peso
        '
        Me.mnu_Compras_Relatorios_Compras_Peso.Name = "mnu_Compras_Relatorios_Compras_Peso"
        Me.mnu_Compras_Relatorios_Compras_Peso.Size = New System.Drawing.Size(250, 26)
        Me.mnu_Compras_Relatorios_Compras_Peso.Tag = "frm_Rel_Compras_Peso"
        Me.mnu_Compras_Relatorios_Compras_Peso.Text = "Peso"
        '
        'mnu_Compras_Relatorios_Compras_SubGrupo
        '
        Me.mnu_Compras_Relatorios_Compras_SubGrupo.Name = "mnu_Compras_Relatorios_Compras_SubGrupo"
        Me.mnu_Compras_Relatorios_Compras_SubGrupo.Size = New System.Drawing.Size(250, 26)
        Me.mnu_Compras_Relatorios_Compras_SubGrupo.Tag = "frm_Rel_Compras_SubGrupo"
        Me.mnu_Compras_Relatorios_Compras_SubGrupo.Text = "SubGrupo"
        '
        'mnu_Compras_Relatorios_Compras_Tipo_Item
        '
        Me.mnu_Compras_Relatorios_Compras_Tipo_Item.Name = "mnu_Compras_Relatorios_Compras_Tipo_Item"
        Me.mnu_Compras_Relatorios_Compras_Tipo_Item.Size = New System.Drawing.Size(250, 26)
        Me.mnu_Compras_Relatorios_Compras_Tipo_Item.Tag = "frm_Rel_Compras_Tipo_Item"
        Me.mnu_Compras_Relatorios_Compras_Tipo_Item.Text = "Tipo Item"
        '
        'mnu_Compras_Relatorios_Compras_Centro_Custo
        '
        Me.mnu_Compras_Relatorios_Compras_Centro_Custo.Name = "mnu_Compras_Relatorios_Compras_Centro_Custo"
        Me.mnu_Compras_Relatorios_Compras_Centro_Custo.Size = New System.Drawing.Size(250, 26)
        Me.mnu_Compras_Relatorios_Compras_Centro_Custo.Tag = "frm_Rel_Compras_Centro_Custo"
        Me.mnu_Compras_Relatorios_Compras_Centro_Custo.Text = "Centro de Custo"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(247, 6)
        '
        'mnu_Compras_Relatorios_Compras_Comparativo_Copmras
        '
        Me.mnu_Compras_Relatorios_Compras_Comparativo_Copmras.Name = "mnu_Compras_Relatorios_Compras_Comparativo_Copmras"
        Me.mnu_Compras_Relatorios_Compras_Comparativo_Copmras.Size = New System.Drawing.Size(250, 26)
        Me.mnu_Compras_Relatorios_Compras_Comparativo_Copmras.Tag = "frm_Rel_Compras_Comparativo"
        Me.mnu_Compras_Relatorios_Compras_Comparativo_Copmras.Text = "Comparativo de Compras"
        '
        'btnGeral
        '
        Me.btnGeral.Name = "btnGeral"
        Me.btnGeral.Size = New System.Drawing.Size(250, 26)
        Me.btnGeral.Tag = "frmRelatorioGeralCompras"
        Me.btnGeral.Text = "Geral"
        '
        'mnu_Compras_Relatorios_Cotacao
        '
        Me.mnu_Compras_Relatorios_Cotacao.DropDownItems.AddRange(New ToolStripItem() {Me.mnu_Compras_Relatorios_Cotacao_Produto, Me.mnu_Compras_Relatorios_Cotacao_DataDeEmissao, Me.mnu_Compras_Relatorios_Cotacao_Fornecedor, Me.mnu_Compras_Relatorios_Cotacao_Filial, Me.mnu_Compras_Relatorios_Cotacao_Grupo, Me.mnu_Compras_Relatorios_Cotacao_SubGrupo})
        Me.mnu_Compras_Relatorios_Cotacao.Name = "mnu_Compras_Relatorios_Cotacao"
        Me.mnu_Compras_Relatorios_Cotacao.Size = New System.Drawing.Size(204, 26)
        Me.mnu_Compras_Relatorios_Cotacao.Text = "Cotação"
        '
        'mnu_Compras_Relatorios_Cotacao_Produto
        '
        Me.mnu_Compras_Relatorios_Cotacao_Produto.Name = "mnu_Compras_Relatorios_Cotacao_Produto"
        Me.mnu_Compras_Relatorios_Cotacao_Produto.Size = New System.Drawing.Size(191, 26)
        Me.mnu_Compras_Relatorios_Cotacao_Produto.Tag = "frm_Rel_Compras_Cotacao_Produto"
        Me.mnu_Compras_Relatorios_Cotacao_Produto.Text = "Produto"
        '
        'mnu_Compras_Relatorios_Cotacao_DataDeEmissao
        '
        Me.mnu_Compras_Relatorios_Cotacao_DataDeEmissao.Name = "mnu_Compras_Relatorios_Cotacao_DataDeEmissao"
        Me.mnu_Compras_Relatorios_Cotacao_DataDeEmissao.Size = New System.Drawing.Size(191, 26)
        Me.mnu_Compras_Relatorios_Cotacao_DataDeEmissao.Tag = "frm_Rel_Compras_Cotacao_Data_Emissao"
        Me.mnu_Compras_Relatorios_Cotacao_DataDeEmissao.Text = "Data de Emissão"
        '
        'mnu_Compras_Relatorios_Cotacao_Fornecedor
        '
        Me.mnu_Compras_Relatorios_Cotacao_Fornecedor.Name = "mnu_Compras_Relatorios_Cotacao_Fornecedor"
        Me.mnu_Compras_Relatorios_Cotacao_Fornecedor.Size = New System.Drawing.Size(191, 26)
        Me.mnu_Compras_Relatorios_Cotacao_Fornecedor.Tag = "frm_Rel_Compras_Cotacao_Fornecedor"
        Me.mnu_Compras_Relatorios_Cotacao_Fornecedor.Text = "Fornecedor"
        '
        'mnu_Compras_Relatorios_Cotacao_Filial
        '
        Me.mnu_Compras_Relatorios_Cotacao_Filial.Name = "mnu_Compras_Relatorios_Cotacao_Filial"
        Me.mnu_Compras_Relatorios_Cotacao_Filial.Size = New System.Drawing.Size(191, 26)
        Me.mnu_Compras_Relatorios_Cotacao_Filial.Tag = "frm_Rel_Compras_Cotacao_Filial"
        Me.mnu_Compras_Relatorios_Cotacao_Filial.Text = "Filial"
        '
        'mnu_Compras_Relatorios_Cotacao_Grupo
        '
        Me.mnu_Compras_Relatorios_Cotacao_Grupo.Name = "mnu_Compras_Relatorios_Cotacao_Grupo"
        Me.mnu_Compras_Relatorios_Cotacao_Grupo.Size = New System.Drawing.Size(191, 26)
        Me.mnu_Compras_Relatorios_Cotacao_Grupo.Tag = "frm_Rel_Compras_Cotacao_Grupo"
        Me.mnu_Compras_Relatorios_Cotacao_Grupo.Text = "Grupo"
        '
        'mnu_Compras_Relatorios_Cotacao_SubGrupo
        '
        Me.mnu_Compras_Relatorios_Cotacao_SubGrupo.Name = "mnu_Compras_Relatorios_Cotacao_SubGrupo"
        Me.mnu_Compras_Relatorios_Cotacao_SubGrupo.Size = New System.Drawing.Size(191, 26)
        Me.mnu_Compras_Relatorios_Cotacao_SubGrupo.Tag = "frm_Rel_Compras_Cotacao_SubGrupo"
        Me.mnu_Compras_Relatorios_Cotacao_SubGrupo.Text = "SubGrupo"
        '
        'mnu_Compras_Relatorios_ImpostosRetidos
        '
        Me.mnu_Compras_Relatorios_ImpostosRetidos.DropDownItems.AddRange(New ToolStripItem() {Me.mnu_Compras_Relatorios_ImpostosRetidos_Fornecedor})
        Me.mnu_Compras_Relatorios_ImpostosRetidos.Name = "mnu_Compras_Relatorios_ImpostosRetidos"
        Me.mnu_Compras_Relatorios_ImpostosRetidos.Size = New System.Drawing.Size(204, 26)
        Me.mnu_Compras_Relatorios_ImpostosRetidos.Text = "Impostos Retidos"
        '
        'mnu_Compras_Relatorios_ImpostosRetidos_Fornecedor
        '
        Me.mnu_Compras_Relatorios_ImpostosRetidos_Fornecedor.Name = "mnu_Compras_Relatorios_ImpostosRetidos_Fornecedor"
        Me.mnu_Compras_Relatorios_ImpostosRetidos_Fornecedor.Size = New System.Drawing.Size(160, 26)
        Me.mnu_Compras_Relatorios_ImpostosRetidos_Fornecedor.Tag = "frm_Rel_Compras_Impostos_Retidos_Fornecedor"
        Me.mnu_Compras_Relatorios_ImpostosRetidos_Fornecedor.Text = "Fornecedor"
        '
        'mnu_Compras_Relatorios_OrdemDeCompra
        '
        Me.mnu_Compras_Relatorios_OrdemDeCompra.DropDownItems.AddRange(New ToolStripItem() {Me.mnu_Compras_Relatorios_OrdemDeCompra_Produto, Me.mnu_Compras_Relatorios_OrdemDeCompra_DataDeEmissao, Me.mnu_Compras_Relatorios_OrdemDeCompra_Fornecedor, Me.mnu_Compras_Relatorios_OrdemDeCompra_Filial, Me.mnu_Compras_Relatorios_OrdemDeCompra_Grupo, Me.mnu_Compras_Relatorios_OrdemDeCompra_SubGrupo, Me.mnu_Compras_Relatorios_Ordem_Compra_Comprador, Me.mnu_Compras_Relatorios_OrdemDeCompra_RecebimentoXPrevisao, Me.mnu_Compras_Relatorios_OrdemDeCompra_Prazo_Entrega, Me.mnu_Compras_Relatorios_OrdemDeCompra_Data_Prevista_Entrega, Me.mnu_Compras_Relatorios_Ordem_Compra_Parcial, Me.mnu_Compras_Relatorios_OrdemDeCompra_Departamento})
        Me.mnu_Compras_Relatorios_OrdemDeCompra.Name = "mnu_Compras_Relatorios_OrdemDeCompra"
        Me.mnu_Compras_Relatorios_OrdemDeCompra.Size = New System.Drawing.Size(204, 26)
        Me.mnu_Compras_Relatorios_OrdemDeCompra.Text = "Ordem de Compra"
        '
        'mnu_Compras_Relatorios_OrdemDeCompra_Produto
        '
        Me.mnu_Compras_Relatorios_OrdemDeCompra_Produto.Name = "mnu_Compras_Relatorios_OrdemDeCompra_Produto"
        Me.mnu_Compras_Relatorios_OrdemDeCompra_Produto.Size = New System.Drawing.Size(262, 26)
        Me.mnu_Compras_Relatorios_OrdemDeCompra_Produto.Tag = "frm_Rel_Compras_Ordem_de_Compra_Produto"
        Me.mnu_Compras_Relatorios_OrdemDeCompra_Produto.Text = "Produto"
        '
        'mnu_Compras_Relatorios_OrdemDeCompra_DataDeEmissao
        '
        Me.mnu_Compras_Relatorios_OrdemDeCompra_DataDeEmissao.Name = "mnu_Compras_Relatorios_OrdemDeCompra_DataDeEmissao"
        Me.mnu_Compras_Relatorios_OrdemDeCompra_DataDeEmissao.Size = New System.Drawing.Size(262, 26)
        Me.mnu_Compras_Relatorios_OrdemDeCompra_DataDeEmissao.Tag = "frm_Rel_Compras_Ordem_de_Compra_Data_Emissao"
        Me.mnu_Compras_Relatorios_OrdemDeCompra_DataDeEmissao.Text = "Data de Emissão"
        '
        'mnu_Compras_Relatorios_OrdemDeCompra_Fornecedor
        '
        Me.mnu_Compras_Relatorios_OrdemDeCompra_Fornecedor.Name = "mnu_Compras_Relatorios_OrdemDeCompra_Fornecedor"
        Me.mnu_Compras_Relatorios_OrdemDeCompra_Fornecedor.Size = New System.Drawing.Size(262, 26)
        Me.mnu_Compras_Relatorios_OrdemDeCompra_Fornecedor.Tag = "frm_Rel_Compras_Ordem_de_Compra_Fornecedor"
        Me.mnu_Compras_Relatorios_OrdemDeCompra_Fornecedor.Text = "Fornecedor"
        '
        'mnu_Compras_Relatorios_OrdemDeCompra_Filial
        '
        Me.mnu_Compras_Relatorios_OrdemDeCompra_Filial.Name = "mnu_Compras_Relatorios_OrdemDeCompra_Filial"
        Me.mnu_Compras_Relatorios_OrdemDeCompra_Filial.Size = New System.Drawing.Size(262, 26)
        Me.mnu_Compras_Relatorios_OrdemDeCompra_Filial.Tag = "frm_Rel_Compras_Ordem_de_Compra_Filial"
        Me.mnu_Compras_Relatorios_OrdemDeCompra_Filial.Text = "Fililal"
        '
        'mnu_Compras_Relatorios_OrdemDeCompra_Grupo
        '
        Me.mnu_Compras_Relatorios_OrdemDeCompra_Grupo.Name = "mnu_Compras_Relatorios_OrdemDeCompra_Grupo"
        Me.mnu_Compras_Relatorios_OrdemDeCompra_Grupo.Size = New System.Drawing.Size(262, 26)
        Me.mnu_Compras_Relatorios_OrdemDeCompra_Grupo.Tag = "frm_Rel_Compras_Ordem_de_Compra_Grupo"
        Me.mnu_Compras_Relatorios_OrdemDeCompra_Grupo.Text = "Grupo"
        '
        'mnu_Compras_Relatorios_OrdemDeCompra_SubGrupo
        '
        Me.mnu_Compras_Relatorios_OrdemDeCompra_SubGrupo.Name = "mnu_Compras_Relatorios_OrdemDeCompra_SubGrupo"
        Me.mnu_Compras_Relatorios_OrdemDeCompra_SubGrupo.Size = New System.Drawing.Size(262, 26)
        Me.mnu_Compras_Relatorios_OrdemDeCompra_SubGrupo.Tag = "frm_Rel_Compras_Ordem_de_Compra_SubGrupo"
        Me.mnu_Compras_Relatorios_OrdemDeCompra_SubGrupo.Text = "SubGrupo"
        '
        'mnu_Compras_Relatorios_Ordem_Compra_Comprador
        '
        Me.mnu_Compras_Relatorios_Ordem_Compra_Comprador.Name = "mnu_Compras_Relatorios_Ordem_Compra_Comprador"
        Me.mnu_Compras_Relatorios_Ordem_Compra_Comprador.Size = New System.Drawing.Size(262, 26)
        Me.mnu_Compras_Relatorios_Ordem_Compra_Comprador.Tag = "frm_Rel_Compras_Ordem_de_Compra_Comprador"
        Me.mnu_Compras_Relatorios_Ordem_Compra_Comprador.Text = "Comprador"
        '
        'mnu_Compras_Relatorios_OrdemDeCompra_RecebimentoXPrevisao
        '
        Me.mnu_Compras_Relatorios_OrdemDeCompra_RecebimentoXPrevisao.Name = "mnu_Compras_Relatorios_OrdemDeCompra_RecebimentoXPrevisao"
        Me.mnu_Compras_Relatorios_OrdemDeCompra_RecebimentoXPrevisao.Size = New System.Drawing.Size(262, 26)
        Me.mnu_Compras_Relatorios_OrdemDeCompra_RecebimentoXPrevisao.Tag = "frm_Rel_Compras_Ordem_de_Compra_Recebimento_Previsao"
        Me.mnu_Compras_Relatorios_OrdemDeCompra_RecebimentoXPrevisao.Text = "Recebimento x Previsão"
        '
        'mnu_Compras_Relatorios_OrdemDeCompra_Prazo_Entrega
        '
        Me.mnu_Compras_Relatorios_OrdemDeCompra_Prazo_Entrega.Name = "mnu_Compras_Relatorios_OrdemDeCompra_Prazo_Entrega"
        Me.mnu_Compras_Relatorios_OrdemDeCompra_Prazo_Entrega.Size = New System.Drawing.Size(262, 26)
        Me.mnu_Compras_Relatorios_OrdemDeCompra_Prazo_Entrega.Tag = "frm_Rel_Compras_Ordem_de_Compra_Prazo_Entrega"
        Me.mnu_Compras_Relatorios_OrdemDeCompra_Prazo_Entrega.Text = "Prazo de Entrega"
        '
        'mnu_Compras_Relatorios_OrdemDeCompra_Data_Prevista_Entrega
        '
        Me.mnu_Compras_Relatorios_OrdemDeCompra_Data_Prevista_Entrega.Name = "mnu_Compras_Relatorios_OrdemDeCompra_Data_Prevista_Entrega"
        Me.mnu_Compras_Relatorios_OrdemDeCompra_Data_Prevista_Entrega.Size = New System.Drawing.Size(262, 26)
        Me.mnu_Compras_Relatorios_OrdemDeCompra_Data_Prevista_Entrega.Tag = "frm_Rel_Compras_Ordem_de_Compra_Data_Prevista"
        Me.mnu_Compras_Relatorios_OrdemDeCompra_Data_Prevista_Entrega.Text = "Data Prevista de Entrega"
        '
        'mnu_Compras_Relatorios_Ordem_Compra_Parcial
        '
        Me.mnu_Compras_Relatorios_Ordem_Compra_Parcial.Name = "mnu_Compras_Relatorios_Ordem_Compra_Parcial"
        Me.mnu_Compras_Relatorios_Ordem_Compra_Parcial.Size = New System.Drawing.Size(262, 26)
        Me.mnu_Compras_Relatorios_Ordem_Compra_Parcial.Tag = "frm_Rel_Compras_Ordem_de_Compra_Controle_Parcial"
        Me.mnu_Compras_Relatorios_Ordem_Compra_Parcial.Text = "Controle Parcial de Compras"
        '
        'mnu_Compras_Relatorios_OrdemDeCompra_Departamento
        '
        Me.mnu_Compras_Relatorios_OrdemDeCompra_Departamento.Name = "mnu_Compras_Relatorios_OrdemDeCompra_Departamento"
        Me.mnu_Compras_Relatorios_OrdemDeCompra_Departamento.Size = New System.Drawing.Size(262, 26)
        Me.mnu_Compras_Relatorios_OrdemDeCompra_Departamento.Tag = "frm_Rel_Compras_Ordem_de_Compra_Departamento"
        Me.mnu_Compras_Relatorios_OrdemDeCompra_Departamento.Text = "Saldo de Departamento"
        '
    End Sub

End Class
