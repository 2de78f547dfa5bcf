Partial Class frm_Importar_CTe
    Inherits System.Windows.Forms.Form

    Friend WithEvents bar_Menu As ToolStrip
    Friend WithEvents separador2 As ToolStripSeparator
    Friend WithEvents btn_Ajuda As ToolStripButton
    Friend WithEvents btn_Informacao As ToolStripButton
    Friend WithEvents btn_Executar As ToolStripButton
    Friend WithEvents Panel1 As Panel
    Friend WithEvents ed_ArquivoXML As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btn_Arquivo_XML As Button
    Friend WithEvents lbl_CME As Label
    Friend WithEvents btn_CME As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents txt_CME As TextBox
    Friend WithEvents btn_Importar As ToolStripButton
    Friend WithEvents Label19 As Label
    Friend WithEvents txt_Carteira As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents btn_Carteira As Button
    Friend WithEvents lbl_Carteira As Label
    Friend WithEvents txt_FrPagto As TextBox
    Friend WithEvents btn_FrPagto As Button
    Friend WithEvents lbl_FrPagto As Label
    Friend WithEvents lab_Lote As Label
    Friend WithEvents lbl_Lote As Label
    Friend WithEvents btn_Lote As Button
    Friend WithEvents txt_Lote As TextBox
    Friend WithEvents lbl_Almoxarifado As Label
    Friend WithEvents btn_Almoxarifado As Button
    Friend WithEvents lab_Almoxarifado As Label
    Friend WithEvents txt_Almoxarifado As TextBox
    Friend WithEvents lbl_OBSSped As Label
    Friend WithEvents btn_OBSSped As Button
    Friend WithEvents Label38 As Label
    Friend WithEvents txt_OBSSped As TextBox
    Friend WithEvents btn_Diretorio_XML As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lbl_Produto As Label
    Friend WithEvents btn_Produto As Button
    Friend WithEvents Label9 As Label
    Friend WithEvents txt_Produto As TextBox
    Friend WithEvents lbl_Historico As Label
    Friend WithEvents txt_Conta_Contabil As TextBox
    Friend WithEvents btn_Historico As Button
    Friend WithEvents lab_Conta_Contabil As Label

End Class
