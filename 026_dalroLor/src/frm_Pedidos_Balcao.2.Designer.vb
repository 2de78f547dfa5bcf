Partial Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Transportador As System.Windows.Forms.TextBox
    Friend WithEvents btn_Transportador As System.Windows.Forms.Button
    Friend WithEvents lbl_Transportador As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents ed_VlProdutos As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents txt_NrVolumes As System.Windows.Forms.TextBox
    Friend WithEvents txt_VlOutras As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txt_VlDesconto As System.Windows.Forms.TextBox
    Friend WithEvents pnl_Cabecalho As System.Windows.Forms.Panel
    Friend WithEvents txt_Cliente As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt_DtEmissao As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Cod As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl_Cliente As System.Windows.Forms.Label
    Friend WithEvents btn_Cliente As System.Windows.Forms.Button
    Friend WithEvents pnl_Produtos As System.Windows.Forms.Panel
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents ed_Item As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_Produto As System.Windows.Forms.TextBox
    Friend WithEvents btn_Produto As System.Windows.Forms.Button
    Friend WithEvents lbl_Produto As System.Windows.Forms.Label
    Friend WithEvents txt_NrQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_VlUnitario As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ed_VlTotal As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Unidade As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents dgv_Detalhamento As System.Windows.Forms.DataGridView
    Friend WithEvents pnl_Fechamento As System.Windows.Forms.Panel
    Friend WithEvents btn_Nota As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_Tipo_Embalagem As System.Windows.Forms.Label
    Friend WithEvents btn_Tipo_Embalagem As System.Windows.Forms.Button
    Friend WithEvents txt_Tipo_Embalagem As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ed_VlIPI As System.Windows.Forms.TextBox
    Friend WithEvents tab_Principal As System.Windows.Forms.TabControl
End Class
