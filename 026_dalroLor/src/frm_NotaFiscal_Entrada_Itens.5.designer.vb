Partial Class frm_NotaFiscal_Entrada_Itens
    Inherits System.Windows.Forms.Form

    Friend WithEvents st_Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btn_Serie As ToolStripButton
    Friend WithEvents Loading As MRG.Controls.UI.LoadingCircleToolStripMenuItem
    Friend WithEvents lbl_Unidade As Label
    Friend WithEvents lbl_Conta_Contabil As Label
    Friend WithEvents btn_Conta_Contabil As Button
    Friend WithEvents lab_Conta_Contabil As Label
    Friend WithEvents txt_Conta_Contabil As TextBox
    Friend WithEvents lbl_Historico As Label
    Friend WithEvents btn_Historico As Button
    Friend WithEvents lab_Historico As Label
    Friend WithEvents txt_Historico As TextBox
    Friend WithEvents lbl_Lote As Label
    Friend WithEvents btn_Lote As Button
    Friend WithEvents txt_Lote As TextBox
    Friend WithEvents Label31 As Label
    Friend WithEvents txt_PrDesconto As TextBox
    Friend WithEvents Label33 As Label
    Friend WithEvents txt_VlDesconto As TextBox
    Friend WithEvents btn_TabelaPreco As Button
    Friend WithEvents lkb_CME As LinkLabel
    Friend WithEvents lkb_Produto As LinkLabel
    Friend WithEvents lkb_Lote As LinkLabel
    Friend WithEvents pnl_Principal As Panel
    Friend WithEvents dgv_Detalhamento As DataGridView
    Friend WithEvents txt_OBS As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents btn_Historico_Alteracoes As ToolStripButton
    Friend WithEvents txt_VlUnitario_Moeda As TextBox
    Friend WithEvents lab_VlUnitario_Moeda As Label
    Friend WithEvents lab_VlTotal_Moeda As Label
    Friend WithEvents ed_VlTotal_Moeda As TextBox
    Friend WithEvents txt_Unidade_Conversao As TextBox
    Friend WithEvents Label34 As Label
    Friend WithEvents btn_Unidade_Conversao As Button
    Friend WithEvents lbl_Unidade_Conversao As Label
    Friend WithEvents lbl_VlUnitario_Convertido As Label
    Friend WithEvents lbl_NrQuantidade_Convertida As Label
    Friend WithEvents txt_AliquotaICMS_ST As TextBox
    Friend WithEvents Label35 As Label
    Friend WithEvents Label36 As Label
End Class
