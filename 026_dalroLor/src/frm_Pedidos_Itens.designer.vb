Partial Class frm_Pedidos_Itens
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_PrComissao As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt_PrDesconto As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txt_VlDesconto As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Vendedor As System.Windows.Forms.Label
    Friend WithEvents btn_Vendedor As System.Windows.Forms.Button
    Friend WithEvents txt_Vendedor As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtEntrega As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents btn_Detalhamento As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Detalhamento_Comissoes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbl_Tipo_Embalagem As System.Windows.Forms.Label
    Friend WithEvents btn_Tipo_Embalagem As System.Windows.Forms.Button
    Friend WithEvents txt_Tipo_Embalagem As System.Windows.Forms.TextBox
    Friend WithEvents txt_Aliquota_ICMS As System.Windows.Forms.TextBox
    Friend WithEvents lab_Aliquota_ICMS As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txt_PrReducao As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txt_AliquotaIPI As System.Windows.Forms.TextBox
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents txt_CME As System.Windows.Forms.TextBox
    Friend WithEvents btn_CME As System.Windows.Forms.Button
    Friend WithEvents lbl_CME As System.Windows.Forms.Label
    Friend WithEvents lab_Dados_Ultima_Venda As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txt_OBS As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents lkb_Vendedor As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_CME As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Produto As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Tipo_Embalagem As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Lote As System.Windows.Forms.LinkLabel
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalVl_IPI As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalVl_ICMSSubst As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalVl_ICMS As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
End Class
