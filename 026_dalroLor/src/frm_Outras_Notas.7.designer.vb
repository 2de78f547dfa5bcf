Partial Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_InformacoesDeExportacao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Mensagem_ICMS_TRR As System.Windows.Forms.Button
    Friend WithEvents btn_ImportarNFe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txt_NrVolumes As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lbl_OBSSped As System.Windows.Forms.Label
    Friend WithEvents btn_OBSSped As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_OBSSped As System.Windows.Forms.TextBox
    Friend WithEvents txt_NrOrdemCarregamento As System.Windows.Forms.TextBox
    Friend WithEvents lab_NrOrdemCompra As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Detalhamento_Referenciar_NFe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_NFeConsultaDisponiblidadeDosServicosOnLine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_NFeConsultaRelacaoDosWebServicesOnLine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Regra_OBS As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ed_VlTotal_Descontos As System.Windows.Forms.TextBox
    Friend WithEvents btn_Carta_Correcao_Eletronica As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txt_NrOrdemCompra As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btn_NFe_ReEnviar_XML_Cancelamento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Markup As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_ReferenciarNF_Produtor_Rural As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Gerar_Ordem_Servico As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Gerar_Ordem_Servico_Individual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txt_tomador_Frete As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents btn_tomador_Frete As System.Windows.Forms.Button
    Friend WithEvents lbl_tomador_Frete As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Gerar_NF_Transferencia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbl_Solicitacao As System.Windows.Forms.LinkLabel
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Emitir_Comprovante_Adiantamento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Verificar_Estoque As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_InformacoesDeImportacao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Lancamentos_Importados As System.Windows.Forms.ToolStripMenuItem
End Class
