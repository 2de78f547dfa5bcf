Partial Class frm_PDV_ReducaoZ
    Inherits System.Windows.Forms.Form

    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents lab_Filial As System.Windows.Forms.Label
    Friend WithEvents ed_Filial As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Empresa As System.Windows.Forms.Label
    Friend WithEvents lab_Empresa As System.Windows.Forms.Label
    Friend WithEvents ed_Empresa As System.Windows.Forms.TextBox
    Friend WithEvents txt_NrCupom_Final As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txt_NrCupom_Inicial As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_VlISSQN_Substituicao_Tributaria As System.Windows.Forms.TextBox
    Friend WithEvents txt_VlISSQN_Nao_Incidencia As System.Windows.Forms.TextBox
    Friend WithEvents txt_VlISSQN_Isento As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_VlICMS_Substitucao_Tributaria As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents txt_VlICMS_Nao_Incidencia As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents txt_VlICMS_Isento As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents txt_OPNF_VlCancelamentos As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents txt_OPNF_VlTotal As System.Windows.Forms.TextBox
    Friend WithEvents txt_OPNF_VlDescontos As System.Windows.Forms.TextBox
    Friend WithEvents txt_OPNF_VlAcrescimos As System.Windows.Forms.TextBox
    Friend WithEvents btn_Detalhamento As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Detalhamento_ICMS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_DetalhamentoDeISSQN As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_AtualizarCodigoDaReducaoDosCupons As System.Windows.Forms.ToolStripMenuItem
End Class
