Partial Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtSituacao As System.Windows.Forms.TextBox
    Friend WithEvents btnSituacao As System.Windows.Forms.Button
    Friend WithEvents labelSituacao As System.Windows.Forms.Label
    Friend WithEvents lblContaCorrenteEntrada As System.Windows.Forms.Label
    Friend WithEvents txtContaCorrenteEntrada As System.Windows.Forms.TextBox
    Friend WithEvents btnContaCorrenteEntrada As System.Windows.Forms.Button
    Friend WithEvents labelContaCorrenteEntrada As System.Windows.Forms.Label
    Friend WithEvents txtDataAtualizacaoSituacao As System.Windows.Forms.TextBox
    Friend WithEvents labelDataAtualizacaoSituacao As System.Windows.Forms.Label
    Friend WithEvents btnConfigurarColunasGrid As ToolStripButton
    Friend WithEvents Panel_Filtros_Busca As Panel
    Friend WithEvents lbl_Convenio_Empresa As Label
    Friend WithEvents PanelConvenio As Panel
    Friend WithEvents PanelConvenioEmpresa As Panel
    Friend WithEvents PanelMulta As Panel
    Friend WithEvents PanelSituacao As Panel
    Friend WithEvents PanelDataBaseJuros As Panel
    Friend WithEvents PanelJuros As Panel
    Friend WithEvents Panel1 As Panel
End Class
