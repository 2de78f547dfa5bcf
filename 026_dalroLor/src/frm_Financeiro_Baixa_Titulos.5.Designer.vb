Partial Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdAtualizarSituacaoTitulos As System.Windows.Forms.Button
    Friend WithEvents btn_SituacaoTitulos As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Imprimir_Recibos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Imprimir_Ordem_Pagamento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Imprimir_Espelho As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents X_EmAberto As System.Windows.Forms.RadioButton
    Friend WithEvents btn_Abrir As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Abrir_LancamentoSelecionado As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_brirCadastroDaEntidadeSelecionada As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_AbrirHistoricoResumidoDaEntidadeSelecionada As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AbrirNotaFiscal_VendaSelecionada As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_GeraCR_Agrupado As System.Windows.Forms.ToolStripButton
    Friend WithEvents lab_Situacao As System.Windows.Forms.Label
    Friend WithEvents cmb_Situacao_Filtro As System.Windows.Forms.ComboBox
    Friend WithEvents txt_DtEmissao_Inicial As Windows.Forms.TextBox
    Friend WithEvents txt_DtEmissao_Final As Windows.Forms.TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Menu_Grid As ContextMenuStrip
    Friend WithEvents mnu_AnotacoesNaAgenda As ToolStripMenuItem
    Friend WithEvents mnu_NovaAnotacaoNaAgenda As ToolStripMenuItem
    Friend WithEvents txt_Nosso_Numero_Inicial As Windows.Forms.TextBox
    Friend WithEvents txt_Nosso_Numero_Final As Windows.Forms.TextBox
    Friend WithEvents Label6 As Windows.Forms.Label
    Friend WithEvents Label16 As Windows.Forms.Label
    Friend WithEvents txt_PrJuros_Mensal As Windows.Forms.TextBox
    Friend WithEvents Label18 As Windows.Forms.Label
    Friend WithEvents txt_DtBase_Juros As Windows.Forms.TextBox
    Friend WithEvents Label21 As Windows.Forms.Label
    Friend WithEvents txt_NrDias_Tolerancia As Windows.Forms.TextBox
    Friend WithEvents gb_Filtrar_Titulos As Windows.Forms.GroupBox
    Friend WithEvents X_Ambos As Windows.Forms.RadioButton
    Friend WithEvents X_Cheques As Windows.Forms.RadioButton
    Friend WithEvents X_Titulos_AReceber As Windows.Forms.RadioButton
    Friend WithEvents txt_PrMulta_Mensal As Windows.Forms.TextBox
    Friend WithEvents Label25 As Windows.Forms.Label
    Friend WithEvents pnl_Filtro As Windows.Forms.Panel
End Class
