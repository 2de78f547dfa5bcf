Partial Class frm_Materiais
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
    Friend WithEvents txt_Material As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbl_SubGrupo As System.Windows.Forms.Label
    Friend WithEvents btn_SubGrupo As System.Windows.Forms.Button
    Friend WithEvents txt_SubGrupo As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_Material_Venda As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Unidade As System.Windows.Forms.Label
    Friend WithEvents btn_Unidade As System.Windows.Forms.Button
    Friend WithEvents txt_Unidade As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Marca As System.Windows.Forms.Label
    Friend WithEvents btn_Marca As System.Windows.Forms.Button
    Friend WithEvents txt_Marca As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Tipo_Item As System.Windows.Forms.Label
    Friend WithEvents btn_Tipo_Item As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txt_Tipo_Item As System.Windows.Forms.TextBox
    Friend WithEvents lbl_CME_DUF As System.Windows.Forms.Label
    Friend WithEvents btn_CME_FUF As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt_CME_DUF As System.Windows.Forms.TextBox
    Friend WithEvents lbl_CME_FUF As System.Windows.Forms.Label
    Friend WithEvents btn_CME_DUF As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txt_CME_FUF As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Genero As System.Windows.Forms.Label
    Friend WithEvents btn_Genero As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
End Class
