Imports System.Windows.Forms

Partial Class frm_Financeiro_Conta_Corrente_Transferencias
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Conta_Corrente_Entrada As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_Documento As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txt_NrCheque As System.Windows.Forms.TextBox
    Friend WithEvents btn_Custos As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Detalhamento As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents mnu_Consulta_Lancamentos_Contabeis As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txt_Codigo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Cod As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Mivorio As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_Operacao As System.Windows.Forms.Label
    Friend WithEvents btn_Operacao As System.Windows.Forms.Button
    Friend WithEvents txt_Operacao As System.Windows.Forms.TextBox
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents btn_Copiar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents pnl_Entidade As System.Windows.Forms.Panel
    Friend WithEvents pnl_Operacao As System.Windows.Forms.Panel
    Friend WithEvents pnl_Codigo As System.Windows.Forms.Panel
    Friend WithEvents lbl_VlSaldo_Conta_Corrente_Saida As System.Windows.Forms.Label
    Friend WithEvents pnl_TabelaContabil As System.Windows.Forms.Panel
    Friend WithEvents txt_TabelaContabil As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents btn_TabelaContabil As Button
    Friend WithEvents lbl_TabelaContabil As Label
    Friend WithEvents PanelCaixa As Panel
    Friend WithEvents txtCaixa As TextBox
    Friend WithEvents LabelCaixa As Label
    Friend WithEvents btnCaixa As Button
    Friend WithEvents lblCaixa As Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
