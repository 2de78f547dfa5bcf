Partial Class frm_Materiais
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_NaturezasDeEstoquePorEmpresa As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txt_Medida As System.Windows.Forms.TextBox
    Friend WithEvents btn_Medida As System.Windows.Forms.Button
    Friend WithEvents lbl_Medida As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents lbl_Historico_Despesa_NFEntrada As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Contabil_Despesa_NFEntrada As System.Windows.Forms.TextBox
    Friend WithEvents btn_Historico_Despesa_NFEntrada As System.Windows.Forms.Button
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Contabil_Despesa_NFEntrada As System.Windows.Forms.Button
    Friend WithEvents txt_Historico_Despesa_NFEntrada As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_Contabil_Despesa_NFEntrada As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents txt_VlCusto_Final As System.Windows.Forms.TextBox
    Friend WithEvents btn_Localizacao_Estoque_Filial As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Codigos_Identificacao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Estoque_Minimo_Filial As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Gerar_Codigo_Barra As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents txt_Filiais As System.Windows.Forms.TextBox
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents btn_Carteiras_Autorizadas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Formas_Pagamento_Autorizadas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents gb_Dacon As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_Dacon_Tipo_Credito_PisCofins As System.Windows.Forms.Label
    Friend WithEvents btn_Dacon_Tipo_Credito_PisCofins As System.Windows.Forms.Button
    Friend WithEvents txt_Dacon_Tipo_Credito_PisCofins As System.Windows.Forms.TextBox
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents lbl_Dacon_SitTributaria_PIS_Entrada As System.Windows.Forms.Label
    Friend WithEvents btn_Dacon_SitTributaria_PIS_Entrada As System.Windows.Forms.Button
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents txt_Dacon_SitTributaria_PIS_Entrada As System.Windows.Forms.TextBox
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents cmb_Dacon_Tipo_Apuracao As System.Windows.Forms.ComboBox
    Friend WithEvents txt_Dacon_Codigo_Produto As System.Windows.Forms.TextBox
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
End Class
