Partial Class frm_Materiais
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Dacon_AlCofins As System.Windows.Forms.TextBox
    Friend WithEvents txt_Dacon_AlPis As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Dacon_Tipo_Debito_PisCofins As System.Windows.Forms.Label
    Friend WithEvents btn_Dacon_Tipo_Debito_PisCofins As System.Windows.Forms.Button
    Friend WithEvents txt_Dacon_Tipo_Debito_PisCofins As System.Windows.Forms.TextBox
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents lbl_Dacon_SitTributaria_PIS_Saida As System.Windows.Forms.Label
    Friend WithEvents btn_Dacon_SitTributaria_PIS_Saida As System.Windows.Forms.Button
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents txt_Dacon_SitTributaria_PIS_Saida As System.Windows.Forms.TextBox
    Friend WithEvents txt_NrConcentracao As System.Windows.Forms.TextBox
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents cmb_Calcular_MTCubico As System.Windows.Forms.ComboBox
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents cmb_Integracao_web As System.Windows.Forms.ComboBox
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents cmb_Calcular_MTQuadrado As System.Windows.Forms.ComboBox
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents txt_NrLargura_Minima As System.Windows.Forms.TextBox
    Friend WithEvents txt_NrAltura_Minima As System.Windows.Forms.TextBox
    Friend WithEvents btn_Simulador_Venda As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents txt_NrMetro_Quadrado_Minimo As System.Windows.Forms.TextBox
    Friend WithEvents pnl_Cabecalho As System.Windows.Forms.Panel
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents txt_NrIndice_CalculoQtde_Peso As System.Windows.Forms.TextBox
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents txt_ContaCTB_SPED As System.Windows.Forms.TextBox
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Ctb_SPED As System.Windows.Forms.Button
    Friend WithEvents lbl_ContaCTB_SPED As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label

End Class
