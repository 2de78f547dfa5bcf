Partial Class frm_PDV_Impressoras
    Inherits System.Windows.Forms.Form

    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txt_NrCaixa As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_Modelo As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_Tipo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_Corrente_PDV As Label
    Friend WithEvents btn_Conta_Corrente_PDV As Button
    Friend WithEvents Label39 As Label
    Friend WithEvents txt_Conta_Corrente_PDV As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents txt_Mensagem_DPV As TextBox
    Friend WithEvents lbl_Conta_Contabil_Sangria_PDV As Label
    Friend WithEvents btn_Conta_Contabil_Sangria_PDV As Button
    Friend WithEvents Label41 As Label
    Friend WithEvents txt_Conta_Contabil_Sangria_PDV As TextBox
    Friend WithEvents lbl_Historico_Sangria_PDV As Label
    Friend WithEvents btn_Historico_Sangria_PDV As Button
    Friend WithEvents Label43 As Label
    Friend WithEvents txt_Historico_Sangria_PDV As TextBox
    Friend WithEvents lbl_Conta_Corrente_Sangria_PDV As Label
    Friend WithEvents btn_Conta_Corrente_Sangria_PDV As Button
    Friend WithEvents Label45 As Label
    Friend WithEvents txt_Conta_Corrente_Sangria_PDV As TextBox
    Friend WithEvents lbl_Conta_Contabil_Suprimento_PDV As Label
    Friend WithEvents btn_Conta_Contabil_Suprimento_PDV As Button
    Friend WithEvents Label40 As Label
    Friend WithEvents txt_Conta_Contabil_Suprimento_PDV As TextBox
    Friend WithEvents lbl_Historico_PDV As Label
    Friend WithEvents btn_Historico_PDV As Button
    Friend WithEvents Label29 As Label
    Friend WithEvents txt_Historico_PDV As TextBox
    Friend WithEvents lbl_Conta_Contabil_PDV As Label
    Friend WithEvents btn_Conta_Contabil_PDV As Button
    Friend WithEvents Label47 As Label
End Class
