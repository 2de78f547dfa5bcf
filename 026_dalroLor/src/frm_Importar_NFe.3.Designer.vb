Partial Class frm_Importar_NFe
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Tipo_Item As System.Windows.Forms.Button
    Friend WithEvents lbl_Tipo_Item As System.Windows.Forms.Label
    Friend WithEvents txt_Grade_Tributaria As System.Windows.Forms.TextBox
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents btn_Grade_Tributaria As System.Windows.Forms.Button
    Friend WithEvents lbl_Grade_Tributaria As System.Windows.Forms.Label
    Friend WithEvents txt_CME_DUF As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btn_CME_FUF As System.Windows.Forms.Button
    Friend WithEvents lbl_CME_DUF As System.Windows.Forms.Label
    Friend WithEvents txt_CME_FUF As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btn_CME_DUF As System.Windows.Forms.Button
    Friend WithEvents lbl_CME_FUF As System.Windows.Forms.Label
    Friend WithEvents lbl_Almoxarifado As System.Windows.Forms.Label
    Friend WithEvents btn_Almoxarifado As System.Windows.Forms.Button
    Friend WithEvents lab_Almoxarifado As System.Windows.Forms.Label
    Friend WithEvents txt_Almoxarifado As System.Windows.Forms.TextBox
    Friend WithEvents bar_Menu_Similares As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btn_Vincular_Produtos_Semelhantes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbl_OBSSped As System.Windows.Forms.Label
    Friend WithEvents btn_OBSSped As System.Windows.Forms.Button
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents txt_OBSSped As System.Windows.Forms.TextBox
    Friend WithEvents txt_Chave_NFE As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Download_NFE As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Manifestar_NFE As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Diretorio_XML As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents bar_Menu_NFe As ContextMenuStrip
    Friend WithEvents mnu_Destino_Compras As ToolStripMenuItem
    Friend WithEvents mnu_Destino_Outras As ToolStripMenuItem
    Friend WithEvents mnu_Destino_Faturamento As ToolStripMenuItem
    Friend WithEvents btn_Todos As ToolStripButton
    Friend WithEvents btn_Nenhum As ToolStripButton
    Friend WithEvents txt_SerieNF As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents lbl_SerieNF As Label
    Friend WithEvents btn_SerieNF As Button
    Friend WithEvents cmb_GerarFinanceiro As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
End Class
