Partial Class frm_Compras_Ordem_Compra
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_VlCotacao As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtEmissao As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbl_Moeda As System.Windows.Forms.Label
    Friend WithEvents btn_Moeda As System.Windows.Forms.Button
    Friend WithEvents txt_Moeda As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_AtualizarValorDaUltimaCotacao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txt_DtEntrega_Prevista As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_Documento As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents txt_VlOutras As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents ed_VlICMS_Subst As System.Windows.Forms.TextBox
    Friend WithEvents ed_VlBase_ICMS As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents txt_VlFrete_Conhecimento As System.Windows.Forms.TextBox
    Friend WithEvents txt_AliquotaICMS_Conhecimento_Frete As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnu_Layout1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Layout2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_DadosInternacionais As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Layout3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ed_DtAutorizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAutorizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Autorizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario_Autorizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Gerar_Previsao_Financeira As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label26 As Label
    Friend WithEvents ed_VlBase_ICMS_Subst As TextBox
    Friend WithEvents ed_DtReprovacao As ToolStripStatusLabel
    Friend WithEvents lbl_DtReprovacao As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Reprovacao As ToolStripStatusLabel
    Friend WithEvents lbl_Usuario_Reprovacao As ToolStripStatusLabel
    Friend WithEvents txt_Veiculo As TextBox
    Friend WithEvents btn_Veiculo As Button
End Class
