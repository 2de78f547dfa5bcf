Partial Public Class frm_CME_Contabilizacao
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Vendas_Principal As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Vendas_ICMS As System.Windows.Forms.Label
    Friend WithEvents btn_Vendas_Principal As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt_Vendas_ICMS As System.Windows.Forms.TextBox
    Friend WithEvents btn_Vendas_PIS As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lbl_Vendas_PIS As System.Windows.Forms.Label
    Friend WithEvents txt_Vendas_PIS As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_Filial As System.Windows.Forms.TextBox
    Friend WithEvents lbl_CME As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents ed_Cme As System.Windows.Forms.TextBox
    Friend WithEvents gb_ConfigRec As System.Windows.Forms.GroupBox
    Friend WithEvents gb_Compras As System.Windows.Forms.GroupBox
    Friend WithEvents txt_Compras_COFINS As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btn_Compras_COFINS As System.Windows.Forms.Button
    Friend WithEvents lbl_Compras_COFINS As System.Windows.Forms.Label
    Friend WithEvents txt_Compras_Funrural As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btn_Compras_Funrural As System.Windows.Forms.Button
    Friend WithEvents lbl_Compras_Funrural As System.Windows.Forms.Label
    Friend WithEvents txt_Compras_ST As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents lbl_Compras_ST As System.Windows.Forms.Label
    Friend WithEvents btn_Compras_ST As System.Windows.Forms.Button
    Friend WithEvents stb_Usuarios As StatusStrip
    Friend WithEvents ed_DtCadastro As ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As ToolStripStatusLabel
    Friend WithEvents btn_Historico_Alteracoes As ToolStripButton
    Friend WithEvents lbl_Vendas_IPI As Label
    Friend WithEvents btn_Vendas_IPI As Button
    Friend WithEvents txt_Vendas_IPI As TextBox
    Friend WithEvents Label7 As Label
End Class
