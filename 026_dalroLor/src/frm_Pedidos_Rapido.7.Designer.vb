Partial Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label31 As Label
    Friend WithEvents txt_Produto As TextBox
    Friend WithEvents btn_Produto As Button
    Friend WithEvents lbl_Produto As Label
    Friend WithEvents txt_NrQuantidade As TextBox
    Friend WithEvents Label32 As Label
    Friend WithEvents txt_VlUnitario As TextBox
    Friend WithEvents Label36 As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents ed_VlTotal As TextBox
    Friend WithEvents lbl_Unidade As Label
    Friend WithEvents lbl_Entidade_Venda_Ordem As Label
    Friend WithEvents btn_Entidade_Venda_Ordem As Button
    Friend WithEvents txt_Entidade_Venda_Ordem As TextBox
    Friend WithEvents Label43 As Label
    Friend WithEvents txt_Peso_Liquido As TextBox
    Friend WithEvents txt_OBS_Produto As TextBox
    Friend WithEvents Label44 As Label
    Friend WithEvents Label46 As Label
    Friend WithEvents txt_AliquotaIPI As TextBox
    Friend WithEvents Label47 As Label
    Friend WithEvents txt_PrReducao As TextBox
    Friend WithEvents txt_Aliquota_ICMS As TextBox
    Friend WithEvents lab_Aliquota_ICMS As Label
    Friend WithEvents txt_DtEntrega_Produto As TextBox
    Friend WithEvents Label48 As Label
    Friend WithEvents Label49 As Label
    Friend WithEvents txt_Peso_Bruto As TextBox
    Friend WithEvents Label50 As Label
    Friend WithEvents txt_PrDesconto_Produto As TextBox
    Friend WithEvents Label51 As Label
    Friend WithEvents txt_VlDesconto_Produto As TextBox
    Friend WithEvents txt_PrComissao As TextBox
    Friend WithEvents Label52 As Label
    Friend WithEvents lbl_Lote As Label
    Friend WithEvents btn_Lote As Button
    Friend WithEvents txt_Lote As TextBox
End Class
