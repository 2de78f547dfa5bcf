Partial Class frm_CME_Contabilizacao
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Compras_IPI As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbl_Compras_IPI As System.Windows.Forms.Label
    Friend WithEvents btn_Compras_IPI As System.Windows.Forms.Button
    Friend WithEvents lbl_Vendas_Retidos As System.Windows.Forms.Label
    Friend WithEvents btn_Vendas_Retidos As System.Windows.Forms.Button
    Friend WithEvents txt_Vendas_Retidos As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbl_Vendas_Retido_CSLL As System.Windows.Forms.Label
    Friend WithEvents btn_Vendas_Retido_CSLL As System.Windows.Forms.Button
    Friend WithEvents txt_Vendas_Retido_CSLL As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents lbl_Vendas_Retido_COFINS As System.Windows.Forms.Label
    Friend WithEvents btn_Vendas_Retido_COFINS As System.Windows.Forms.Button
    Friend WithEvents txt_Vendas_Retido_COFINS As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents lbl_Vendas_Retido_PIS As System.Windows.Forms.Label
    Friend WithEvents btn_Vendas_Retido_PIS As System.Windows.Forms.Button
    Friend WithEvents txt_Vendas_Retido_PIS As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_Vendas_Retido_ISS As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btn_Vendas_Retido_ISS As System.Windows.Forms.Button
    Friend WithEvents lbl_Vendas_Retido_ISS As System.Windows.Forms.Label
    Friend WithEvents txt_Vendas_Retido_INSS As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Vendas_Retido_IRRF As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents btn_Vendas_Retido_INSS As System.Windows.Forms.Button
    Friend WithEvents btn_Vendas_Retido_IRRF As System.Windows.Forms.Button
    Friend WithEvents lbl_Vendas_Retido_INSS As System.Windows.Forms.Label
    Friend WithEvents txt_Vendas_Retido_IRRF As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txt_Compras_Retidos_CSLL As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents lbl_Compras_Retidos_CSLL As System.Windows.Forms.Label
    Friend WithEvents btn_Compras_Retidos_CSLL As System.Windows.Forms.Button
    Friend WithEvents txt_Compras_Retidos_IRRF As System.Windows.Forms.TextBox

End Class
