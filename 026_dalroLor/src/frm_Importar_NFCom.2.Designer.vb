Partial Class frm_Importar_NFCom
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Arquivo_XML As System.Windows.Forms.Button
    Friend WithEvents ed_ArquivoXML As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_Vincular_Produtos_Semelhantes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txt_Chave_NFCom As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmb_Importar_Parcial As System.Windows.Forms.ComboBox
    Friend WithEvents lab_Importar_Parcial As System.Windows.Forms.Label
    Friend WithEvents gb_Importar_Produtos As System.Windows.Forms.GroupBox
    Friend WithEvents lkb_SubGrupo As System.Windows.Forms.LinkLabel
    Friend WithEvents txt_Grade_Tributaria As System.Windows.Forms.TextBox
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents btn_Grade_Tributaria As System.Windows.Forms.Button
    Friend WithEvents lbl_Grade_Tributaria As System.Windows.Forms.Label
    Friend WithEvents txt_CME_DUF As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btn_CME_FUF As System.Windows.Forms.Button
    Friend WithEvents lbl_CME_DUF As System.Windows.Forms.Label
    Friend WithEvents txt_CME_FUF As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btn_CME_DUF As System.Windows.Forms.Button
    Friend WithEvents lbl_CME_FUF As System.Windows.Forms.Label
    Friend WithEvents btn_Importar_Produtos As System.Windows.Forms.Button
    Friend WithEvents txt_SubGrupo As System.Windows.Forms.TextBox
    Friend WithEvents btn_SubGrupo As System.Windows.Forms.Button
    Friend WithEvents lbl_SubGrupo As System.Windows.Forms.Label
    Friend WithEvents txt_Tipo_Item As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btn_Tipo_Item As System.Windows.Forms.Button
    Friend WithEvents lbl_Tipo_Item As System.Windows.Forms.Label
    Friend WithEvents txt_Historico As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_Contabil As System.Windows.Forms.Label
    Friend WithEvents dgv_Itens As System.Windows.Forms.DataGridView
    Friend WithEvents bar_Menu_Similares As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btn_Conta_Contabil As System.Windows.Forms.Button
    Friend WithEvents lblTabelaContabil As Label
    Friend WithEvents btnTabelaContabil As Button
    Friend WithEvents labTabelaContabil As Label
    Friend WithEvents txtTabelaContabil As TextBox
    Friend WithEvents cmb_DataEntrada As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents GroupBox1 As GroupBox
End Class
