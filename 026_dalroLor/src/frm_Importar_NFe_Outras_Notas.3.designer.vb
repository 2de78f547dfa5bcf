Partial Class frm_Importar_NFe_Outras_Notas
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
    Friend WithEvents lkb_SubGrupo As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lkb_Lote As System.Windows.Forms.LinkLabel
End Class
