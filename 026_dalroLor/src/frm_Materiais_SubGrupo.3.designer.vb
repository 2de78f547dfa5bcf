Partial Class frm_Materiais_SubGrupo
    Inherits System.Windows.Forms.Form

    Friend WithEvents lbl_Conta_Ctb As Label
    Friend WithEvents txt_VlMargem_Minima As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents lbl_Conta_Gerencial_Saida As Label
    Friend WithEvents btn_Conta_Gerencial_Saida As Button
    Friend WithEvents Label44 As Label
    Friend WithEvents txt_Conta_Gerencial_Saida As TextBox
    Friend WithEvents lbl_Conta_Gerencial_Entrada As Label
    Friend WithEvents btn_Conta_Gerencial_Entrada As Button
    Friend WithEvents Label13 As Label
    Friend WithEvents txt_Conta_Gerencial_Entrada As TextBox
    Friend WithEvents stb_Usuarios As StatusStrip
    Friend WithEvents ed_DtCadastro As ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As ToolStripStatusLabel
    Friend WithEvents txt_Conta_Ctb_APrazo As TextBox
    Friend WithEvents Label61 As Label
    Friend WithEvents btn_ContaCtb_APrazo As Button
    Friend WithEvents lbl_Conta_Ctb_APrazo As Label
    Friend WithEvents btn_Historico_Alteracoes As ToolStripButton
    Friend WithEvents txt_Lucro_Estimado As TextBox
    Friend WithEvents Label65 As Label
    Friend WithEvents txt_Lucro_Minimo_Estimado As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents lbl_Centro_Custo_Venda As Label
    Friend WithEvents btn_Centro_Custo_Venda As Button
    Friend WithEvents Label9 As Label
    Friend WithEvents txt_Centro_Custo_Venda As TextBox
    Friend WithEvents lbl_Centro_Custo_Compra As Label
    Friend WithEvents btn_Centro_Custo_Compra As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents txt_Centro_Custo_Compra As TextBox
    Friend WithEvents txt_Grade_Tributaria As TextBox
    Friend WithEvents Label69 As Label
    Friend WithEvents btn_Grade_Tributaria As Button
    Friend WithEvents lbl_Grade_Tributaria As Label
    Friend WithEvents GroupBox1 As GroupBox
End Class
