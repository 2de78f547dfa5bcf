Partial Class frm_Filial
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_CTB_Descontos_Pag As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_CTB_Juros_Pag As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_CTB_Juros_Pag As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_CTB_Juros_Pag As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmb_Segue_NrNF As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_CME_FUF As System.Windows.Forms.Label
    Friend WithEvents btn_CME_DUF As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txt_CME_FUF As System.Windows.Forms.TextBox
    Friend WithEvents lbl_CME_DUF As System.Windows.Forms.Label
    Friend WithEvents btn_CME_FUF As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt_CME_DUF As System.Windows.Forms.TextBox
    Friend WithEvents btn_Cme_Ord_Compra As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lbl_Cme_Imp_Ord_Compra As System.Windows.Forms.Label
    Friend WithEvents txt_Cme_Imp_Ord_Compra As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_Caixa_Recebimentos As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Caixa_Recebimentos As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Caixa_Recebimentos As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_CTB_RecebimentoAVista As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_CTB_RecebimentoAVista As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_CTB_RecebimentoAVista As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Historico_Recebimentos As System.Windows.Forms.Label
    Friend WithEvents btn_Historico_Recebimentos As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_Historico_Recebimentos As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents cmb_Layout_Danfe As System.Windows.Forms.ComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents cmb_Nr_Casas_Decimais_Quantidades As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents cmb_Nr_Casas_Decimais_Valor_Unitario As System.Windows.Forms.ComboBox
    Friend WithEvents txt_Codigo As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents lbl_Historico_Desconto_Rec As Label
End Class
