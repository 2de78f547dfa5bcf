Partial Class FrmEmpresaIntegracaoConfiguracao
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblSindicaisFormaPagamentoPadrao As System.Windows.Forms.Label
    Friend WithEvents txtSinciaisEntidadePadrao As System.Windows.Forms.TextBox
    Friend WithEvents lbSinciaisEntidadePadrao As System.Windows.Forms.Label
    Friend WithEvents btnSinciaisEntidadePadrao As System.Windows.Forms.Button
    Friend WithEvents lblSinciaisEntidadePadrao As System.Windows.Forms.Label
    Friend WithEvents gbxMunicipais As System.Windows.Forms.GroupBox
    Friend WithEvents txtMunicipaisCarteiraPadrao As System.Windows.Forms.TextBox
    Friend WithEvents lbMunicipaisCarteiraPadrao As System.Windows.Forms.Label
    Friend WithEvents btnMunicipaisCarteiraPadrao As System.Windows.Forms.Button
    Friend WithEvents lblMunicipaisCarteiraPadrao As System.Windows.Forms.Label
    Friend WithEvents txtMunicipaisFormaPagamentoPadrao As System.Windows.Forms.TextBox
    Friend WithEvents lbMunicipaisFormaPagamentoPadrao As System.Windows.Forms.Label
    Friend WithEvents btnMunicipaisFormaPagamentoPadrao As System.Windows.Forms.Button
    Friend WithEvents lblMunicipaisFormaPagamentoPadrao As System.Windows.Forms.Label
    Friend WithEvents txtMunicipaisEntidadePadrao As System.Windows.Forms.TextBox
    Friend WithEvents lbMunicipaisEntidadePadrao As System.Windows.Forms.Label
    Friend WithEvents btnMunicipaisEntidadePadrao As System.Windows.Forms.Button
    Friend WithEvents lblMunicipaisEntidadePadrao As System.Windows.Forms.Label
    Friend WithEvents txtEstaduaisCarteiraPadrao As System.Windows.Forms.TextBox
    Friend WithEvents lbEstaduaisCarteiraPadrao As System.Windows.Forms.Label
    Friend WithEvents btnEstaduaisCarteiraPadrao As System.Windows.Forms.Button
    Friend WithEvents lblEstaduaisCarteiraPadrao As System.Windows.Forms.Label
    Friend WithEvents txtEstaduaisFormaPagamentoPadrao As System.Windows.Forms.TextBox
    Friend WithEvents lbEstaduaisFormaPagamentoPadrao As System.Windows.Forms.Label
    Friend WithEvents btnEstaduaisFormaPagamentoPadrao As System.Windows.Forms.Button
    Friend WithEvents lblEstaduaisFormaPagamentoPadrao As System.Windows.Forms.Label
    Friend WithEvents txtEstaduaisEntidadePadrao As System.Windows.Forms.TextBox
    Friend WithEvents lbEstatuaisEntidadePadrao As System.Windows.Forms.Label
    Friend WithEvents btnEstatuaisEntidadePadrao As System.Windows.Forms.Button
    Friend WithEvents lblEstaduaisEntidadePadrao As System.Windows.Forms.Label
    Friend WithEvents lbGeraisIntegracaoAutomatizada As System.Windows.Forms.Label
    Friend WithEvents txtGeraisPeriodoCicloIntegracao As System.Windows.Forms.TextBox
    Friend WithEvents lbGeraisPeriodoCicloIntegracao As System.Windows.Forms.Label
    Friend WithEvents txtGeraisConexaoIntegracao As System.Windows.Forms.TextBox
    Friend WithEvents lbGeraisConexaoIntegracao As System.Windows.Forms.Label
    Friend WithEvents btnGeraisConexaoIntegracao As System.Windows.Forms.Button
    Friend WithEvents lblGeraisConexaoIntegracao As System.Windows.Forms.Label
    Friend WithEvents cmbGeraisIntegracaoAutomatizada As System.Windows.Forms.ComboBox
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btnEditar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnSalvar As System.Windows.Forms.ToolStripButton
End Class
