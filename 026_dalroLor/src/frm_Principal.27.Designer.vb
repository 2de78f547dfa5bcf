Partial Class frm_Principal
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnu_Estoque_Cadastros_Almoxarifado As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HELPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_EstoqueMovimentacao_Almoxarifado As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_ConsultaEstoque_Almoxarifado As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Compras_Relatorios_Solicitacao_Status As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Ordens_Servico_Tecnico_Hora As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Duplicatas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Duplicatas_Livro_Registro_Receber As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Duplicatas_Livro_Registro_Pagar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Pagar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_Duplicatas_Livro_Razao_Receber As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_Faturamento_Relatorios_Orcamentos_Situacao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Cadastros_Obras As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Relatorios_Orcamentos_Obra As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Transferencia_Almoxarifado As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_EstoqueMovimentacao_Almoxarifado_Transferencia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_ContasAReceber_Conta_Gerencial As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_ContasAPagar_Conta_Gerencial As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_ContasAReceber_Centro_Custo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Financeiro_Relatorios_ContasAPagar_Centro_Custo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Compras_NotaFiscal_Entrada_Conferencia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Relatorios_Cadastros_Material_Historico_Preco As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Estoque_Cadastros_TipoDeGarantia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Veiculos_Cadastro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Veiculos_Marca As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_Veiculos_Modelos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Faturamento_OS_Emissao_Simplificado As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents img_Registro_Bloqueado As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripMenuItem16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_Faturamento_OS_Manutencao_Dados As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Tipo_Atendimento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem18 As System.Windows.Forms.ToolStripSeparator
End Class
