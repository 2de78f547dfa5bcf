Partial Class frm_Rel_Contabil
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "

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
    Friend WithEvents lbl_Entidade As System.Windows.Forms.Label
    Friend WithEvents btn_Entidade As System.Windows.Forms.Button
    Friend WithEvents lab_Entidade As System.Windows.Forms.Label
    Friend WithEvents txt_Entidade As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Empresa As System.Windows.Forms.Label
    Friend WithEvents btn_Empresa As System.Windows.Forms.Button
    Friend WithEvents lab_Empresa As System.Windows.Forms.Label
    Friend WithEvents ed_Empresa As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Centro_Custo As System.Windows.Forms.Label
    Friend WithEvents btn_Centro_Custo As System.Windows.Forms.Button
    Friend WithEvents lab_Centro_Custo As System.Windows.Forms.Label
    Friend WithEvents txt_Centro_Custo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_Contabil As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Contabil As System.Windows.Forms.Button
    Friend WithEvents lab_Conta_Contabil As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Contabil As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents lab_Filial As System.Windows.Forms.Label
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents ed_Filial As System.Windows.Forms.TextBox
    Friend WithEvents cmb_Modo_Impressao As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbl_Conta_Gerencial As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Gerencial As System.Windows.Forms.Button
    Friend WithEvents lab_Conta_Gerencial As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Gerencial As System.Windows.Forms.TextBox
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents lbl_FrPagto As System.Windows.Forms.Label
    Friend WithEvents btn_FrPagto As System.Windows.Forms.Button
    Friend WithEvents lab_FrPagto As System.Windows.Forms.Label

#End Region

End Class
