Partial Class frm_Servicos
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Codigo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Lista_Servico As System.Windows.Forms.Label
    Friend WithEvents btn_Lista_Servico As System.Windows.Forms.Button
    Friend WithEvents txt_Lista_Servico As System.Windows.Forms.TextBox
    Friend WithEvents txt_CME_DUF As System.Windows.Forms.TextBox
    Friend WithEvents btn_CME_FUF As System.Windows.Forms.Button
    Friend WithEvents lbl_CME_DUF As System.Windows.Forms.Label
    Friend WithEvents txt_CME_FUF As System.Windows.Forms.TextBox
    Friend WithEvents btn_CME_DUF As System.Windows.Forms.Button
    Friend WithEvents lbl_CME_FUF As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmb_Ativo As System.Windows.Forms.ComboBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents txt_OBS As System.Windows.Forms.TextBox
    Friend WithEvents txt_CodIdentificacao As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents btn_Unificar_Cadastro As System.Windows.Forms.ToolStripButton
    Friend WithEvents txt_Tipo As System.Windows.Forms.TextBox
    Friend WithEvents btn_Tipo As System.Windows.Forms.Button
    Friend WithEvents lbl_Tipo As System.Windows.Forms.Label
    Friend WithEvents txt_Genero As System.Windows.Forms.TextBox
    Friend WithEvents btn_Genero As System.Windows.Forms.Button
    Friend WithEvents lbl_Genero As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmb_Reter_ISS As System.Windows.Forms.ComboBox
    Friend WithEvents btn_Historico_Alteracoes As ToolStripButton
    Friend WithEvents txt_Vl_Minimo_Ret_INSS As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents txt_Vl_Minimo_Ret_INSS_PF As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents btn_Detalhamento As ToolStripDropDownButton
    Friend WithEvents btn_NaturezasDeEstoquePorEmpresa As ToolStripMenuItem
    Friend WithEvents Label36 As Label
    Friend WithEvents txt_PrRed_ISS As TextBox
    Friend WithEvents txt_Codigo_Tributacao_NFSe As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txt_Vl_Minimo_Ret_ISS_PF As TextBox
End Class
