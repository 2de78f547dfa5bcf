Partial Class frm_PDV_Impressoras
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Conta_Contabil_PDV As System.Windows.Forms.TextBox
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents cmb_Mostrar_Limite_Credito As System.Windows.Forms.ComboBox
    Friend WithEvents Label120 As System.Windows.Forms.Label
    Friend WithEvents cmb_CPF_Fechamento_Cupom As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmb_Contabilizar_Suprimento As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmb_Contabilizar_Sangria As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cmb_Tecla_Atalho_PesqProduto As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txt_Lote As System.Windows.Forms.TextBox
    Friend WithEvents btn_Lote As System.Windows.Forms.Button
    Friend WithEvents lbl_Lote As System.Windows.Forms.Label
    Friend WithEvents lbl_Conta_Corrente_Adiantamento_TEF As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Corrente_Adiantamento_TEF As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Corrente_Adiantamento_TEF As System.Windows.Forms.TextBox
    Friend WithEvents txt_VlSolicitar_CPF As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txt_Codigo As System.Windows.Forms.TextBox
    Friend WithEvents cmb_Padrao_ICMS As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txt_Serie_Padrao_NF As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents lbl_Serie_Padrao_NF As System.Windows.Forms.Label
    Friend WithEvents btn_Serie_Padrao_NF As System.Windows.Forms.Button
    Friend WithEvents lbl_Conta_Corrente_Recebimento_TEF As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Corrente_Recebimento_TEF As System.Windows.Forms.Button
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Corrente_Recebimento_TEF As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_CTB_Recebimento_TEF As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_CTB_Recebimento_TEF As System.Windows.Forms.Button
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_CTB_Recebimento_TEF As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Historico_Recebimento_TEF As System.Windows.Forms.Label
    Friend WithEvents btn_Historico_Recebimento_TEF As System.Windows.Forms.Button
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txt_Historico_Recebimento_TEF As System.Windows.Forms.TextBox
End Class
