Partial Class frm_Pedidos
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Vendedor_Indicador_Venda As System.Windows.Forms.TextBox
    Friend WithEvents btn_Indicador_Venda As System.Windows.Forms.Button
    Friend WithEvents lbl_Vendedor_Indicador_Venda As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents txt_Carteira As System.Windows.Forms.TextBox
    Friend WithEvents btn_Carteira As System.Windows.Forms.Button
    Friend WithEvents lbl_Carteira As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents txt_FrPagto As System.Windows.Forms.TextBox
    Friend WithEvents btn_FrPagto As System.Windows.Forms.Button
    Friend WithEvents lbl_FrPagto As System.Windows.Forms.Label
    Friend WithEvents lkb_Forma_Pagamento As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents txt_Moeda As System.Windows.Forms.TextBox
    Friend WithEvents btn_Moeda As System.Windows.Forms.Button
    Friend WithEvents lbl_Moeda As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents txt_Status As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Status As System.Windows.Forms.Label
    Friend WithEvents btn_Status As System.Windows.Forms.Button
    Friend WithEvents lkb_Status As System.Windows.Forms.LinkLabel
    Friend WithEvents pnl_PrazoEntrega As System.Windows.Forms.Panel
    Friend WithEvents txt_PrEntrega As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents btn_PrEntrega As System.Windows.Forms.Button
    Friend WithEvents lbl_PrEntrega As System.Windows.Forms.Label
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents txt_Negociador As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btn_Negociador As System.Windows.Forms.Button
    Friend WithEvents lbl_Negociador As System.Windows.Forms.Label
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents txt_DtEntrega As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lbl_Nota_Fiscal As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents txt_DtEmissao As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents txt_DtCarregamento As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
End Class
