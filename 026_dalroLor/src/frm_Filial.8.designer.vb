Partial Class frm_Filial
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Historico_Desconto_Rec As System.Windows.Forms.Button
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txt_Historico_Desconto_Rec As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Historico_Juros_Rec As System.Windows.Forms.Label
    Friend WithEvents btn_Historico_Juros_Rec As System.Windows.Forms.Button
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txt_Historico_Juros_Rec As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Historico_Desconto_Pag As System.Windows.Forms.Label
    Friend WithEvents btn_Historico_Desconto_Pag As System.Windows.Forms.Button
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txt_Historico_Desconto_Pag As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Historico_Juros_Pag As System.Windows.Forms.Label
    Friend WithEvents btn_Historico_Juros_Pag As System.Windows.Forms.Button
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txt_Historico_Juros_Pag As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents cmb_X_Controle_Entrega As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_Centro_Custo As System.Windows.Forms.Label
    Friend WithEvents btn_Centro_Custo As System.Windows.Forms.Button
    Friend WithEvents txt_Centro_Custo As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txt_Nome_NFOutras As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents txt_Nome_NFVendas As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents btn_Nome_NFOutras As System.Windows.Forms.Button
    Friend WithEvents btn_Nome_NFVendas As System.Windows.Forms.Button
    Friend WithEvents txt_NrSeapa As System.Windows.Forms.TextBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents cmb_Apuracao_IPI As System.Windows.Forms.ComboBox
    Friend WithEvents btn_ReceitaCrea As ToolStripButton
    Friend WithEvents Label42 As Label
    Friend WithEvents cmb_Metodo_ST As ComboBox
    Friend WithEvents txt_Contador As TextBox
    Friend WithEvents Label44 As Label
    Friend WithEvents btn_Contador As Button
    Friend WithEvents lbl_Contador As Label
    Friend WithEvents Label46 As Label
    Friend WithEvents txt_Filial_Mivorio As TextBox
    Friend WithEvents lbl_Historico_Pagamentos As Label
    Friend WithEvents btn_Historico_Pagamentos As Button
    Friend WithEvents Label50 As Label
End Class
