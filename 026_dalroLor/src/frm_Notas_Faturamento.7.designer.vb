Partial Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Importar_Doc As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Visualiza As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_VisualizarNF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_VisualizarDanfe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Custos As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_NFe_VisualizarXML As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Importar_Dados As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_Frete As System.Windows.Forms.Label
    Friend WithEvents btn_Frete As System.Windows.Forms.Button
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents txt_Frete As System.Windows.Forms.TextBox
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_ImprimirLancamentoAtual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_ImprimirEtiquetaNF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_ImprimirEtiquetaMateriais As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Ajustar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents ed_VlRetencoes As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txt_Transportador_Redespacho As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents btn_Transportador_Redespacho As System.Windows.Forms.Button
    Friend WithEvents lbl_Transportador_Redespacho As System.Windows.Forms.Label
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btn_Copiar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_ImprimirFatura As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbl_Moeda As System.Windows.Forms.Label
End Class
