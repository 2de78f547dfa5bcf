Partial Class FrmEmpresaIntegracaoConfiguracao
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtFolhaPagamentoFormaPagamentoPadrao As System.Windows.Forms.TextBox
    Friend WithEvents lbFolhaPagamentoFormaPagamentoPadrao As System.Windows.Forms.Label
    Friend WithEvents btnFolhaPagamentoFormaPagamentoPadrao As System.Windows.Forms.Button
    Friend WithEvents lblFolhaPagamentoFormaPagamentoPadrao As System.Windows.Forms.Label

    Friend WithEvents txtFolhaPagamentoEntidadePadrao As System.Windows.Forms.TextBox
    Friend WithEvents lbFolhaPagamentoEntidadePadrao As System.Windows.Forms.Label
    Friend WithEvents btnFolhaPagamentoEntidadePadrao As System.Windows.Forms.Button
    Friend WithEvents lblFolhaPagamentoEntidadePadrao As System.Windows.Forms.Label

    Friend WithEvents txtFgtsCarteiraPadrao As System.Windows.Forms.TextBox
    Friend WithEvents lbFgtsCarteiraPadrao As System.Windows.Forms.Label
    Friend WithEvents btnFgtsCarteiraPadrao As System.Windows.Forms.Button
    Friend WithEvents lblFgtsCarteiraPadrao As System.Windows.Forms.Label

    Friend WithEvents txtFgtsFormaPagamentoPadrao As System.Windows.Forms.TextBox
    Friend WithEvents lbFgtsFormaPagamentoPadrao As System.Windows.Forms.Label
    Friend WithEvents btnFgtsFormaPagamentoPadrao As System.Windows.Forms.Button
    Friend WithEvents lblFgtsFormaPagamentoPadrao As System.Windows.Forms.Label

    Friend WithEvents txtFgtsEntidadePadrao As System.Windows.Forms.TextBox
    Friend WithEvents lbFgtsEntidadePadrao As System.Windows.Forms.Label
    Friend WithEvents btnFgtsEntidadePadrao As System.Windows.Forms.Button
    Friend WithEvents lblFgtsEntidadePadrao As System.Windows.Forms.Label

    Friend WithEvents txtGpsCarteiraPadrao As System.Windows.Forms.TextBox
    Friend WithEvents lbGpsCarteiraPadrao As System.Windows.Forms.Label
    Friend WithEvents btnGpsCarteiraPadrao As System.Windows.Forms.Button
    Friend WithEvents lblGpsCarteiraPadrao As System.Windows.Forms.Label

    Friend WithEvents txtGpsFormaPagamentoPadrao As System.Windows.Forms.TextBox
    Friend WithEvents lbGpsFormaPagamentoPadrao As System.Windows.Forms.Label
    Friend WithEvents btnGpsFormaPagamentoPadrao As System.Windows.Forms.Button
    Friend WithEvents lblGpsFormaPagamentoPadrao As System.Windows.Forms.Label

    Friend WithEvents txtGpsEntidadePadrao As System.Windows.Forms.TextBox
    Friend WithEvents lbGpsEntidadePadrao As System.Windows.Forms.Label
    Friend WithEvents btnGpsEntidadePadrao As System.Windows.Forms.Button
    Friend WithEvents lblGpsEntidadePadrao As System.Windows.Forms.Label

    Friend WithEvents GbxSindicais As System.Windows.Forms.GroupBox
    Friend WithEvents txtSindicaisCarteiraPadrao As System.Windows.Forms.TextBox
    Friend WithEvents lbSindicaisCarteiraPadrao As System.Windows.Forms.Label
    Friend WithEvents btnSindicaisCarteiraPadrao As System.Windows.Forms.Button
    Friend WithEvents lblSindicaisCarteiraPadrao As System.Windows.Forms.Label

    Friend WithEvents txtSindicaisFormaPagamentoPadrao As System.Windows.Forms.TextBox
    Friend WithEvents lbSindicaisFormaPagamentoPadrao As System.Windows.Forms.Label
    Friend WithEvents btnSindicaisFormaPagamentoPadrao As System.Windows.Forms.Button
End Class
