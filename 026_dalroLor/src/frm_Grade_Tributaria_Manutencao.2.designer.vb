Partial Class frm_Grade_Tributaria_Manutencao
    Inherits System.Windows.Forms.Form

    Friend WithEvents bar_Menu As ToolStrip
    Friend WithEvents btn_Pesquisar As ToolStripButton
    Friend WithEvents separador2 As ToolStripSeparator
    Friend WithEvents btn_Ajuda As ToolStripButton
    Friend WithEvents btn_Informacao As ToolStripButton
    Friend WithEvents separador4 As ToolStripSeparator
    Friend WithEvents btn_Sair As ToolStripButton
    Friend WithEvents btn_Executar As ToolStripButton
    Friend WithEvents Panel1 As Panel
    Friend WithEvents dgv_Pesquisa As DataGridView
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btn_Nenhum As ToolStripButton
    Friend WithEvents btn_Todos As ToolStripButton
    Friend WithEvents btn_Limpar As ToolStripButton
    Friend WithEvents cmb_Campos As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txt_Para As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents txt_Grade_Tributaria As TextBox
    Friend WithEvents lbl_Grade_Tributaria As Label
    Friend WithEvents btn_Grade_Tributaria As Button
    Friend WithEvents Label69 As Label
    Friend WithEvents txt_TipoDoc As TextBox
    Friend WithEvents lab_TipoDoc As Label
    Friend WithEvents btn_TipoDoc As Button
    Friend WithEvents lbl_TipoDoc As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents btn_CME_Simples_Remessa As Button
    Friend WithEvents txt_CME_Simples_Remessa As TextBox
    Friend WithEvents lbl_CME_Simples_Remessa As Label
    Friend WithEvents lbl_Classificacao As Label
    Friend WithEvents btn_Classificacao As Button
    Friend WithEvents Label59 As Label
    Friend WithEvents txt_Classificacao As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents btn_CME_Entradas_FUF As Button
    Friend WithEvents btn_CME_Saidas_FUF As Button
    Friend WithEvents txt_CME_Entradas_FUF As TextBox
    Friend WithEvents lbl_CME_Entradas_FUF As Label
    Friend WithEvents txt_CME_Saidas_FUF As TextBox
    Friend WithEvents lbl_CME_Saidas_FUF As Label
End Class
