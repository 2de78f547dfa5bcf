Partial Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents txt_NrVolumes As System.Windows.Forms.TextBox
    Friend WithEvents txt_VlOutras As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents lbl_PrEntrega As System.Windows.Forms.Label
    Friend WithEvents btn_PrEntrega As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_PrEntrega As System.Windows.Forms.TextBox
    Friend WithEvents btn_ContratoDeVenda As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Imprimir_PedidoDeProducao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Imprimir_PedidoInternoDeFaturamento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txt_Validade As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ed_VlServicos As System.Windows.Forms.TextBox
    Friend WithEvents btn_Importar_Dados As System.Windows.Forms.ToolStripButton
    Friend WithEvents txt_Impostos As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txt_VlCotacao As System.Windows.Forms.TextBox
    Friend WithEvents btn_ImprimirPedido_Modelo2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_ImprimirPedido_Modelo3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txt_Observacoes_Internas As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txt_VlDesconto As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents btn_Copiar As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_Cod As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_AtualizarValorDaUltimaCotacao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbl_Tipo_Embalagem As System.Windows.Forms.Label
    Friend WithEvents btn_Tipo_Embalagem As System.Windows.Forms.Button
    Friend WithEvents txt_Tipo_Embalagem As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    Friend WithEvents ed_Item As System.Windows.Forms.TextBox

End Class
