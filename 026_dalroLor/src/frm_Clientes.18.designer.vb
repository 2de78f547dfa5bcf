Partial Class frm_Clientes
    Inherits System.Windows.Forms.Form

    Friend WithEvents grp7ConfiguracoesPadrao As System.Windows.Forms.GroupBox
    Friend WithEvents Panel130 As System.Windows.Forms.Panel
    Friend WithEvents Panel129 As System.Windows.Forms.Panel
    Friend WithEvents txt_Vendedor_Indicador_Venda As System.Windows.Forms.TextBox
    Friend WithEvents Label139 As System.Windows.Forms.Label
    Friend WithEvents btn_Indicador_Venda As System.Windows.Forms.Button
    Friend WithEvents lbl_Vendedor_Indicador_Venda As System.Windows.Forms.Label
    Friend WithEvents Panel58 As System.Windows.Forms.Panel
    Friend WithEvents txt_Vendedor As System.Windows.Forms.TextBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents btn_Vendedor As System.Windows.Forms.Button
    Friend WithEvents lbl_Vendedor As System.Windows.Forms.Label
    Friend WithEvents lbl_Transportador_Redespacho As System.Windows.Forms.Label
    Friend WithEvents btn_Transportador_Redespacho As System.Windows.Forms.Button
    Friend WithEvents Label158 As System.Windows.Forms.Label
    Friend WithEvents txt_Transportador_Redespacho As System.Windows.Forms.TextBox
    Friend WithEvents txt_Tipo_Orcamento As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Tipo_Orcamento As System.Windows.Forms.Label
    Friend WithEvents btn_Tipo_Orcamento As System.Windows.Forms.Button
    Friend WithEvents lab_Tipo_Orcamento As System.Windows.Forms.Label
    Friend WithEvents Label145 As System.Windows.Forms.Label
    Friend WithEvents txt_PrComissaoVendedor As System.Windows.Forms.TextBox
    Friend WithEvents Label138 As System.Windows.Forms.Label
    Friend WithEvents cmb_Permite_Gerar_Remessa_Boleto As System.Windows.Forms.ComboBox
    Friend WithEvents Label134 As System.Windows.Forms.Label
    Friend WithEvents txt_PrCota_Capital_Funrural As System.Windows.Forms.TextBox
    Friend WithEvents Label126 As System.Windows.Forms.Label
    Friend WithEvents txt_PrDesconto_Financeiro As System.Windows.Forms.TextBox
    Friend WithEvents Label122 As System.Windows.Forms.Label
    Friend WithEvents txt_NrDias_Desconto_Boleto As System.Windows.Forms.TextBox
    Friend WithEvents Label121 As System.Windows.Forms.Label
    Friend WithEvents txt_PrDesconto_Boleto As System.Windows.Forms.TextBox
    Friend WithEvents lab_NrProtesto As System.Windows.Forms.Label
    Friend WithEvents txt_NrProtesto As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_PrJuros As System.Windows.Forms.TextBox
    Friend WithEvents txt_PrMulta As System.Windows.Forms.TextBox
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents lbl_Moeda As System.Windows.Forms.Label
    Friend WithEvents btn_Moeda As System.Windows.Forms.Button
    Friend WithEvents Label60 As System.Windows.Forms.Label

End Class
