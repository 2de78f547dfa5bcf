Partial Class frm_Importar_NFe_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_CME_DUF As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents btn_CME_FUF As Button
    Friend WithEvents lbl_CME_DUF As Label
    Friend WithEvents txt_CME_FUF As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents btn_CME_DUF As Button
    Friend WithEvents lbl_CME_FUF As Label
    Friend WithEvents txt_Lote As TextBox
    Friend WithEvents btn_Lote As Button
    Friend WithEvents lbl_Lote As Label
    Friend WithEvents cmb_Importar_Parcial As ComboBox
    Friend WithEvents lab_Importar_Parcial As Label
    Friend WithEvents lbl_Historico As Label
    Friend WithEvents txt_Conta_Contabil As TextBox
    Friend WithEvents btn_Historico As Button
    Friend WithEvents lab_Conta_Contabil As Label
    Friend WithEvents lab_Historico As Label
    Friend WithEvents btn_Conta_Contabil As Button
    Friend WithEvents txt_Historico As TextBox
    Friend WithEvents lbl_Conta_Contabil As Label
    Friend WithEvents lbl_Almoxarifado As Label
    Friend WithEvents btn_Almoxarifado As Button
    Friend WithEvents txt_Almoxarifado As TextBox
    Friend WithEvents bar_Menu_Similares As ContextMenuStrip
    Friend WithEvents btn_Vincular_Produtos_Semelhantes As ToolStripMenuItem
    Friend WithEvents lbl_OBSSped As Label
    Friend WithEvents btn_OBSSped As Button
    Friend WithEvents Label38 As Label
    Friend WithEvents txt_OBSSped As TextBox
    Friend WithEvents txt_Chave_NFE As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btn_Download_NFE As ToolStripButton
    Friend WithEvents btn_Manifestar_NFE As ToolStripButton
    Friend WithEvents lkb_SubGrupo As LinkLabel
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lkb_Lote As LinkLabel
    Friend WithEvents lbk_Almoxarifado As LinkLabel
    Friend WithEvents cmb_DataEntrada As ComboBox
    Friend WithEvents Label6 As Label
End Class
