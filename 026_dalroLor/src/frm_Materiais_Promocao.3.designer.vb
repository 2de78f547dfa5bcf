Partial Class frm_Materiais_Promocao
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Importar_Produto As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_LocalizarArquivo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_ExemploLayout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Agrupamento_Promocao As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Exclusao_Multipla As System.Windows.Forms.ToolStripButton
    Friend WithEvents txt_PrMaximoDesconto_Produto_Promocao As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents btn_Refresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Mostrar_Todos As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Promocao As System.Windows.Forms.Button
    Friend WithEvents txt_Promocao As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Promocao As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_Nome_Produto As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_PrDesconto As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_Codigo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_VlVenda As System.Windows.Forms.Label
    Friend WithEvents txt_Filial As System.Windows.Forms.TextBox
    Friend WithEvents lab_Filial As System.Windows.Forms.Label
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents lblQtdMinima As System.Windows.Forms.Label
    Friend WithEvents txtQuantidadeMinima As System.Windows.Forms.TextBox
    Friend WithEvents lblItens As System.Windows.Forms.Label
    Friend WithEvents cmbAplicarQuantidadeItens As System.Windows.Forms.ComboBox
    Friend WithEvents btnProdutoPromocao As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents grbPromocao As System.Windows.Forms.GroupBox
    Friend WithEvents btnAjustar As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtDataInicioAjuste As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtDataFimAjuste As System.Windows.Forms.TextBox
    Friend WithEvents btnMarcarTodos As System.Windows.Forms.Button
    Friend WithEvents Panel76 As System.Windows.Forms.Panel
    Friend WithEvents cmb_Integracao_web As System.Windows.Forms.ComboBox
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Selecionado As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents CD_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_FORMA_PAGAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_FORMA_PAGAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_SUBGRUPO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_SUBGRUPO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MARCA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_NOME_PROMOCAO As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
