Partial Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Moeda As System.Windows.Forms.Button
    Friend WithEvents txt_Moeda As System.Windows.Forms.TextBox
    Friend WithEvents btn_ImprimirLaudo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_InformacoesDeExportacao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_ConsultaSituacaoNFSe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_ConsultaLoteNFSe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_DisponibilizarArquivoXMLNFeViaFTP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbl_RPS As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ed_VlTotal_Descontos As System.Windows.Forms.TextBox
    Friend WithEvents btn_Gerar_Financeiro As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_GerarGNRESubstituicaoTributaria As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_NFeConsultaDisponiblidadeDosServicosOnLine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_NFeConsultaRelacaoDosWebServicesOnLine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Carta_Correcao_Eletronica As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_NFe_ReEnviar_XML_Cancelamento As System.Windows.Forms.ToolStripMenuItem

End Class
