Imports Mivorio.Empresarial.UI
Partial Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label32 As Label
    Friend WithEvents txt_Lista_Servico As TextBox
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents btn_Importar_Doc As ToolStripButton
    Friend WithEvents btn_Custos As ToolStripButton
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents btn_Ajustar As ToolStripButton
    Friend WithEvents lbl_OBSSped As Label
    Friend WithEvents btn_OBSSped As Button
    Friend WithEvents Label38 As Label
    Friend WithEvents txt_OBSSped As TextBox
    Friend WithEvents lbl_Frete As Label
    Friend WithEvents btn_Frete As Button
    Friend WithEvents Label39 As Label
    Friend WithEvents txt_Frete As TextBox
    Friend WithEvents btn_ImpostoRetido As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents btn_Imprimir As ToolStripDropDownButton
    Friend WithEvents btn_ImprimirLancamentoAtual As ToolStripMenuItem
    Friend WithEvents btn_Imprimir_Nota_Liquidacao As ToolStripMenuItem
    Friend WithEvents btn_EmitirEtiquetasMateriais As ToolStripMenuItem
    Friend WithEvents txt_DtRecebimento As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents lab_Fornecedor_Destino As Label
    Friend WithEvents btn_Fornecedor_Destino As Button
    Friend WithEvents lbl_Fornecedor_Destino As Label
    Friend WithEvents txt_Fornecedor_Destino As TextBox
    Friend WithEvents btn_Finalizar As ToolStripButton
    Friend WithEvents lbl_Status As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents ed_Status As TextBox
    Friend WithEvents btn_CancelaNF As ToolStripButton
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents btn_Gerar_Financeiro As ToolStripButton
    Friend WithEvents btn_Importar_Dados As ToolStripButton
    Friend WithEvents stb_Usuarios As StatusStrip
    Friend WithEvents ed_DtCadastro As ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As ToolStripStatusLabel
End Class
