Partial Class frm_Materiais_SubGrupo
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_SubGrupo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_OBS As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Grupo As System.Windows.Forms.Label
    Friend WithEvents btn_Grupo As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_Grupo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_CME_FUF As System.Windows.Forms.Label
    Friend WithEvents btn_CME_DUF As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txt_CME_FUF As System.Windows.Forms.TextBox
    Friend WithEvents lbl_CME_DUF As System.Windows.Forms.Label
    Friend WithEvents btn_CME_FUF As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt_CME_DUF As System.Windows.Forms.TextBox
    Friend WithEvents txt_Codigo As System.Windows.Forms.TextBox
    Friend WithEvents btn_Detalhamento As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Regra_Venda As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label18 As Label
    Friend WithEvents txt_NrONU As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txt_NrClasse_Risco As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents txt_Grupo_Embarque As TextBox
    Friend WithEvents txt_Conta_Ctb As TextBox
    Friend WithEvents Label34 As Label
    Friend WithEvents btn_Conta_Ctb As Button
End Class
