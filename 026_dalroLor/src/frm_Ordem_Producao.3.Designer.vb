Partial Class frm_Ordem_Producao
    Inherits System.Windows.Forms.Form

    Friend WithEvents lbl_DtCadastro As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As ToolStripStatusLabel
    Friend WithEvents txt_Comentarios As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents lbl_Transportador As Label
    Friend WithEvents btn_Transportador As Button
    Friend WithEvents Label23 As Label
    Friend WithEvents txt_Transportador As TextBox
    Friend WithEvents btn_Historico_Alteracoes As ToolStripButton
    Friend WithEvents txt_DtFinalizacao As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents btn_GerarOrdemDeServico As ToolStripMenuItem
    Friend WithEvents btn_Copiar As ToolStripButton
    Friend WithEvents Label16 As Label
    Friend WithEvents lbl_Obra As Label
    Friend WithEvents txt_Obra As TextBox
    Friend WithEvents btn_Obra As Button
    Friend WithEvents txt_Codigo As TextBox
    Friend WithEvents btn_Imprimir As ToolStripDropDownButton
    Friend WithEvents btn_Imprimir_OP As ToolStripMenuItem
    Friend WithEvents btn_Imprimir_OP_Modelo2 As ToolStripMenuItem
    Friend WithEvents btn_Consulta_Estoque_Consumidos As ToolStripButton
    Friend WithEvents btn_Atualizar_Produtos_Consumo As ToolStripButton
    Friend WithEvents Label6 As Label
    Friend WithEvents txt_Ordem_Anterior As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents cmb_Reprocessamento_Materiais As ComboBox
    Friend WithEvents btn_Executar As ToolStripButton
    Friend WithEvents btn_Detalhamento_Custos_Agregados As ToolStripMenuItem
    Friend WithEvents btnClassificarLotes As ToolStripButton
    Friend WithEvents ImprimirOrdemDeProduçãoExpandidaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ImprimirItensFaltantesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents lblTabelaContabil As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents txtTabelaContabil As TextBox
    Friend WithEvents btnTabelaContabil As Button
    Friend WithEvents IntegraçãoContábilToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
End Class
