Partial Class frm_Materiais
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Copiar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents cmb_Controlado As System.Windows.Forms.ComboBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents txt_OBSNF As System.Windows.Forms.TextBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents cmb_Controlado_Pauta As System.Windows.Forms.ComboBox
	Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents btn_CodigoDoProdutoNoFornecedor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txt_Localizacao_Estoque As System.Windows.Forms.TextBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
	Friend WithEvents btn_ProdutosGenericos As ToolStripMenuItem
    Friend WithEvents txt_Conta_Ctb As System.Windows.Forms.TextBox
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents btn_ContaCtb As System.Windows.Forms.Button
    Friend WithEvents lbl_ContaCtb As System.Windows.Forms.Label
	Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
	Friend WithEvents btn_DadosAdicionais As ToolStripMenuItem
	Friend WithEvents txt_Localizacao_Estoque_Cadastro As TextBox
	Friend WithEvents Label58 As Label
	Friend WithEvents btn_Localizacao_Estoque_Cadastro As Button
	Friend WithEvents lbl_Localizacao_Estoque_Cadastro As Label
	Friend WithEvents btn_Caracteristicas As ToolStripMenuItem
	Friend WithEvents txt_NrDensidade As TextBox
	Friend WithEvents Label5 As Label
	Friend WithEvents txt_Material_Fracionado As TextBox
	Friend WithEvents Label8 As Label
	Friend WithEvents btn_Material_Fracionado As Button
	Friend WithEvents lbl_Material_Fracionado As Label
	Friend WithEvents btn_Informacoes_Tecnicas As ToolStripMenuItem
	Friend WithEvents txt_NrEspessura As TextBox
	Friend WithEvents Label59 As Label
	Friend WithEvents txt_NrComprimento As TextBox
	Friend WithEvents Label35 As Label
	Friend WithEvents txt_NrLargura As TextBox
	Friend WithEvents Label30 As Label
	Friend WithEvents txt_NrAltura As TextBox
	Friend WithEvents Label9 As Label
	Friend WithEvents txt_NrCod_Inteligente As TextBox
	Friend WithEvents Label60 As Label
End Class
