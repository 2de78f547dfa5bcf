Partial Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnu_Separador_Financeiro As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_Autorizar_Pagamento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Imprimir_Espelho_Selecionados As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmb_Baixa_Adto_Cliente As System.Windows.Forms.ComboBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents btn_Todos As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Nenhum As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_Historico_Situacoes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Detalhamento As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Incluir_Serasa_Pefin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Excluir_Serasa_Pefin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Convenio_Empresa As System.Windows.Forms.Button
    Friend WithEvents Label146 As System.Windows.Forms.Label
    Friend WithEvents txt_Convenio_Empresa As System.Windows.Forms.TextBox
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Email As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_Convenio As System.Windows.Forms.Label
    Friend WithEvents btn_Convenio As System.Windows.Forms.Button
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txt_Convenio As System.Windows.Forms.TextBox
    Friend WithEvents lblSituacao As System.Windows.Forms.Label

End Class
