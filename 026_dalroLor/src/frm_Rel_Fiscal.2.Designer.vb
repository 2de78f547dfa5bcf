Partial Class frm_Rel_Fiscal
    Inherits System.Windows.Forms.Form

    Friend WithEvents lab_DtFinal As System.Windows.Forms.Label
    Friend WithEvents lab_DtInicial As System.Windows.Forms.Label
    Friend WithEvents cmb_Modelo As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmb_Layout As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmb_Relatorio As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Executar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents txt_DtInicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtFinal As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Transportador As System.Windows.Forms.Label
    Friend WithEvents btn_Transportador As System.Windows.Forms.Button
    Friend WithEvents lab_Transportador As System.Windows.Forms.Label
    Friend WithEvents txt_Transportador As System.Windows.Forms.TextBox
    Friend WithEvents lbl_FrPagto As System.Windows.Forms.Label
    Friend WithEvents btn_FrPagto As System.Windows.Forms.Button
    Friend WithEvents lab_FrPagto As System.Windows.Forms.Label
    Friend WithEvents txt_FrPagto As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Carteira As System.Windows.Forms.Label
    Friend WithEvents btn_Carteira As System.Windows.Forms.Button
    Friend WithEvents lab_Carteira As System.Windows.Forms.Label
    Friend WithEvents txt_Carteira As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Entidade As System.Windows.Forms.Label
    Friend WithEvents btn_Entidade As System.Windows.Forms.Button
    Friend WithEvents lab_Entidade As System.Windows.Forms.Label
    Friend WithEvents txt_Entidade As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents lab_Filial As System.Windows.Forms.Label
    Friend WithEvents ed_Filial As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Empresa As System.Windows.Forms.Label
    Friend WithEvents btn_Empresa As System.Windows.Forms.Button
    Friend WithEvents lab_Empresa As System.Windows.Forms.Label
    Friend WithEvents ed_Empresa As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Vendedor As System.Windows.Forms.Label
    Friend WithEvents btn_Vendedor As System.Windows.Forms.Button
    Friend WithEvents lab_Vendedor As System.Windows.Forms.Label
    Friend WithEvents txt_Vendedor As System.Windows.Forms.TextBox
    Friend WithEvents txt_TipoDoc As System.Windows.Forms.TextBox
End Class
