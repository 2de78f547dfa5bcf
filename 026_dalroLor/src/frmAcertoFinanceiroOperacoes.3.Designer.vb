Partial Class frmAcertoFinanceiroOperacoes
    Inherits System.Windows.Forms.Form

    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnPesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnAjuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnInformacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton

    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblSituacaoTitulo As System.Windows.Forms.Label
    Friend WithEvents lblFiliaisPermitidas As System.Windows.Forms.Label
    Friend WithEvents cmbMovimentacoesPermitidas As ComboBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents lblHistoricoContabilLancamentoDiario As Label
    Friend WithEvents txtContaContabilLancamentoDiario As TextBox
    Friend WithEvents txtHistoricoContabilLancamentoDiario As TextBox
    Friend WithEvents btnContaContabilLancamentoDiario As Button
    Friend WithEvents Label8 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents btnHistoricoContabilLancamentoDiario As Button
    Friend WithEvents lblContaContabilLancamentoDiario As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents lblHistoricoContabilTroco As Label
    Friend WithEvents txtHistoricoContabilTroco As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents btnHistoricoContabilTroco As Button
    Friend WithEvents lblContaContabilTroco As Label
    Friend WithEvents txtContaContabilTroco As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents btnContaContabilTroco As Button
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents pnlTitulosTerceiros As Panel
    Friend WithEvents pnlResgateCheques As Panel
    Friend WithEvents lblHistoricoContabilResgate As Label
    Friend WithEvents txtHistoricoContabilResgate As TextBox
    Friend WithEvents Label31 As Label
    Friend WithEvents btnHistoricoContabilResgate As Button
    Friend WithEvents lblContaCorrenteResgate As Label
    Friend WithEvents txtContaCorrenteResgate As TextBox
    Friend WithEvents Label35 As Label
End Class
