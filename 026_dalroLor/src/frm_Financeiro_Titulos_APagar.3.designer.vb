Partial Class frm_Financeiro_Titulos_APagar
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_OBS As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents txt_VlTitulo As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_Referente As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_Debito As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Debito As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Debito As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_Credito As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Credito As System.Windows.Forms.Button
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Credito As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtLancamento As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtEmissao As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Importar_Doc As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Custos As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lbl_Historico As System.Windows.Forms.Label
    Friend WithEvents btn_Historico As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txt_Historico As System.Windows.Forms.TextBox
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
    Friend WithEvents lbl_Moeda As System.Windows.Forms.Label
    Friend WithEvents btn_Moeda As System.Windows.Forms.Button
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents txt_Moeda As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_VlCotacao As System.Windows.Forms.TextBox
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_AtualizarValorDaUltimaCotacao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lab_VlTitulo_Moeda As System.Windows.Forms.Label
End Class
