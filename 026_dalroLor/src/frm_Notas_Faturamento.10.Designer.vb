Partial Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    Friend WithEvents lbl_Convenio As System.Windows.Forms.Label
    Friend WithEvents btn_Vincular_Contratos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Imprimir_Numeros_Serie As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_VisualizarDanfeSimplificado As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_ImprimirEtiquetaNF_Volumes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txt_Tabela_Preco As System.Windows.Forms.TextBox
    Friend WithEvents btn_Tabela_Preco As System.Windows.Forms.Button
    Friend WithEvents lbl_Tabela_Preco As System.Windows.Forms.Label
    Friend WithEvents lkb_Carteira As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Forma_Pagamento As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Transportador As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Veiculo As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Moeda As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Indicador_Venda As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Tabela_Preco As System.Windows.Forms.LinkLabel
    Friend WithEvents btn_Reprocessar_Faturamento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_DocumentosDeArrecadacaoReferenciados As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmb_Nr_Ind_Pres As System.Windows.Forms.ComboBox
    Friend WithEvents Label300 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnIntegrarMivorioZen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Registro_Bloqueado_Edicao As System.Windows.Forms.ToolStripButton
    Friend WithEvents lkCidadePrestacaoServico As System.Windows.Forms.LinkLabel
    Friend WithEvents txtCidade As System.Windows.Forms.TextBox
    Friend WithEvents btnCidade As System.Windows.Forms.Button
    Friend WithEvents lbl_Cidade As System.Windows.Forms.Label
    Friend WithEvents txt_DtCompetencia As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label19 As Label
End Class
