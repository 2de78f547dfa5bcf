Partial Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Copiar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_Placa As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txt_Codigo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Cod As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Markup As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_Moeda As System.Windows.Forms.Label
    Friend WithEvents btn_Moeda As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_Moeda As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_VlCotacao As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_AtualizarValorDaUltimaCotacao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents txt_AliquotaICMS_Conhecimento_Frete As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_VlOutras_Despesas As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents btn_DocumentosDeArrecadacaoReferenciados As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_DevolucaoDeVenda As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_GerarOrdemDeServico As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Complementares As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_NF_Conhecimento_Frete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Reprocessar_Estoque As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_ImpostoRetido_InformacoesImportacao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Gerar_Ordem_Servico As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_DisponibilizarArquivoXMLNFeViaFTP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Manifesto_Eletronico_Destinatario As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BTN_Download_XML_NFe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Reprocessar_Custo_Final As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_UF_Consumo_Produtos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Atualizar_Ficha_Tecnica As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripSeparator
End Class
