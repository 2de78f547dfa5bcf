Partial Class frm_Filial
    Inherits System.Windows.Forms.Form

    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents txt_Filial As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbl_Entidade As System.Windows.Forms.Label
    Friend WithEvents btn_Entidade As System.Windows.Forms.Button
    Friend WithEvents txt_Entidade As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Empresa As System.Windows.Forms.Label
    Friend WithEvents btn_Empresa As System.Windows.Forms.Button
    Friend WithEvents txt_Empresa As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_CTB_Variacao_Rec As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_CTB_Variacao_Rec As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_CTB_Variacao_Rec As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_CTB_Descontos_Rec As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_CTB_Descontos_Rec As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_CTB_Descontos_Rec As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_CTB_Juros_Rec As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_CTB_Juros_Rec As System.Windows.Forms.Button
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_CTB_Juros_Rec As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_CTB_Variacao_Pag As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_CTB_Variacao_Pag As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_CTB_Variacao_Pag As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_CTB_Descontos_Pag As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_CTB_Descontos_Pag As System.Windows.Forms.Button
End Class
