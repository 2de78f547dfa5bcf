Partial Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Detalhamento_Servicos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Nota As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_CancelaNF As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_NFE As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Duplicata As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Nfe_Detalhes As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_ConsultaNFE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Consulta_ReciboNFE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Refaz_Contabilizacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Boleto As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txt_Veiculo As System.Windows.Forms.TextBox
    Friend WithEvents btn_Veiculo As System.Windows.Forms.Button
    Friend WithEvents lbl_Veiculo As System.Windows.Forms.Label
    Friend WithEvents btn_Receituario As System.Windows.Forms.ToolStripButton
End Class
