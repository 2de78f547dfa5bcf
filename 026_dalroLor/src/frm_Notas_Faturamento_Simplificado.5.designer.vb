Partial Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form


    Friend WithEvents lkb_Vendedor As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel30 As System.Windows.Forms.Panel
    Friend WithEvents txt_VlFrete_NF As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txt_Almoxarifado As System.Windows.Forms.TextBox
    Friend WithEvents btn_Almoxarifado As System.Windows.Forms.Button
    Friend WithEvents pnGrid As System.Windows.Forms.Panel
    Friend WithEvents pnlComplemento As System.Windows.Forms.Panel
    Friend WithEvents txt_OBS As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btn_Mensagem_ICMS_TRR As System.Windows.Forms.Button
    Friend WithEvents btn_Regra_OBS As System.Windows.Forms.Button
    Friend WithEvents lblAlmoxarifado As System.Windows.Forms.Label
    Friend WithEvents lblLote As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents lblMaterial As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Detalhamento As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Detalhamento_Parcelas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnDetalhamentoTalroLix As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnCotaViajante As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnConsultaCotacaoDolar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnEnviarNotaTalroLixHomologacao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnEntregaVenda As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnCancelarNotaTalroLix As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnReprocessarVendaTalroLix As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Integracao_Contabil As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lab_Almoxarifado As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ed_vlTotalNf As System.Windows.Forms.TextBox
    Friend WithEvents ed_TotalMoeda As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents gbValoresTotais As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_Orcamento As System.Windows.Forms.LinkLabel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ed_Status_NFE As System.Windows.Forms.TextBox
    Friend WithEvents btnCadastroCliente As System.Windows.Forms.Button
    Friend WithEvents btn_Nfe_Detalhes As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_ConsultaNFE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Consulta_ReciboNFE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Carta_Correcao_Eletronica As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_NFe_VisualizarXML As System.Windows.Forms.ToolStripMenuItem
End Class
