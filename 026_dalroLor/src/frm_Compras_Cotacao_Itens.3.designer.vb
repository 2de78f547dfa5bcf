Partial Class frm_Compras_Cotacao_Itens
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_VlSubstTributaria As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_PrReducao As System.Windows.Forms.TextBox

    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txt_AliquotaIPI As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt_AliquotaICMS As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ed_VlCusto As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalVl_IPI As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalVl_ICMSSubst As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalVl_ICMS As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalVlBase_ICMS As System.Windows.Forms.TextBox
    Friend WithEvents txt_OBS As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txt_VlCofins As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txt_VlPis As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txt_PrMargem_ST As System.Windows.Forms.TextBox
    Friend WithEvents txt_PrCofins As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txt_PrPis As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents dgv_UltimaCompra As System.Windows.Forms.DataGridView
    Friend WithEvents DS_FORNECEDOR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL_ULTIMA_COMPRA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgv_Detalhamento As System.Windows.Forms.DataGridView
    Friend WithEvents lab_VlTotal_Moeda As System.Windows.Forms.Label
    Friend WithEvents ed_VlTotal_Moeda As System.Windows.Forms.TextBox
    Friend WithEvents txt_VlUnitario_Moeda As System.Windows.Forms.TextBox
    Friend WithEvents lab_VlUnitario_Moeda As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents ed_VlPIS_Frete As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents ed_VlICMS_Frete As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
End Class
