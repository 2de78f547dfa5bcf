Partial Class frm_Impostos
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_CSSL_Servico As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txt_IRRF_Servico As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txt_INSS_Servico As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txt_Cofins_Servico As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents cmb_Ativa As System.Windows.Forms.ComboBox
    Friend WithEvents txt_Vl_Minimo_Ret_Servicos As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txt_Funrural_PJ As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txt_II As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txt_PreEmprego As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txt_PrRoyaltie As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents stb_Usuarios As StatusStrip
    Friend WithEvents ed_DtCadastro As ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As ToolStripStatusLabel
    Friend WithEvents btn_Historico_Alteracoes As ToolStripButton
    Friend WithEvents txt_PrCredito_Simples_Nacional As TextBox
    Friend WithEvents lab_PrCredito_Simples_Nacional As Label
    Friend WithEvents pnl_Principal As Panel
    Friend WithEvents cmb_Base_Simples_Nacional As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txt_VlMinimo_Retencao_ISS As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents txt_VlMinimo_Retencao_IRRF As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txt_VlMinimo_Retencao_INSS As TextBox
    Friend WithEvents Label5 As Label
End Class
