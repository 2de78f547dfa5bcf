Partial Class frm_Montagem_Cargas_Detalhamento
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label42 As Label
    Friend WithEvents txt_Carteira As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents cmb_Filtrar_Dados As ComboBox
    Friend WithEvents txt_NrDocumento As TextBox
    Friend WithEvents lab_NrDocumento As Label
    Friend WithEvents gb_Carga As GroupBox
    Friend WithEvents lbl_Conferente As Label
    Friend WithEvents btn_Conferente As Button
    Friend WithEvents Label11 As Label
    Friend WithEvents txt_Conferente As TextBox
    Friend WithEvents lbl_Ajudante_Tres As Label
    Friend WithEvents btn_Ajudante_Tres As Button
    Friend WithEvents Label8 As Label
    Friend WithEvents txt_Ajudante_Tres As TextBox
    Friend WithEvents lbl_Ajudante_Dois As Label
    Friend WithEvents btn_Ajudante_Dois As Button
    Friend WithEvents Label6 As Label
    Friend WithEvents txt_Ajudante_Dois As TextBox
    Friend WithEvents lbl_Ajudante_Um As Label
    Friend WithEvents btn_Ajudante_Um As Button
    Friend WithEvents Label16 As Label
    Friend WithEvents txt_Ajudante_Um As TextBox
    Friend WithEvents txt_DtEntrega As TextBox
    Friend WithEvents lab_DtEntrega As Label
    Friend WithEvents lbl_Vendedor As Label
    Friend WithEvents btn_Vendedor As Button
    Friend WithEvents lab_Vendedor As Label
    Friend WithEvents txt_Vendedor As TextBox
    Friend WithEvents txt_VlCarga As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents btn_Imprimir As ToolStripDropDownButton
    Friend WithEvents btn_Imprimir_Cargas_Todas As ToolStripMenuItem
    Friend WithEvents btn_Imprimir_Cargas_Selecionada As ToolStripMenuItem
    Friend WithEvents lkb_Rota As LinkLabel
    Friend WithEvents txt_Filial As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents btn_Filial As Button
    Friend WithEvents lbl_Filial As Label
End Class
