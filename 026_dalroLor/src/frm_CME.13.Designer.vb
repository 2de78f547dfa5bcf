Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports nMivorio.TabOrder.TabOrderManager
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.BDExecute
Imports Mivorio.Empresarial.CalculosEmpresarial
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.FuncoesBasicasEmpresarial
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.IntegracaoBigData

Partial Class frm_CME
    Inherits System.Windows.Forms.Form

    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents pnl_STSaidas As System.Windows.Forms.Panel
    Friend WithEvents pnl_STEntradas As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel As System.Windows.Forms.Panel
    Friend WithEvents Label116 As System.Windows.Forms.Label
    Friend WithEvents cmb_Importar_ICMS_Conforme_XML_NFe As System.Windows.Forms.ComboBox
    Friend WithEvents Label118 As System.Windows.Forms.Label
    Friend WithEvents Label117 As System.Windows.Forms.Label
    Friend WithEvents cmb_Gerar_Produto_Ficha_Tecnica As ComboBox
    Friend WithEvents lab_Gerar_Obs_Produto_Principal_FT As Label
    Friend WithEvents cmb_Gerar_Obs_Produto_Principal_FT As ComboBox
    Friend WithEvents Label120 As System.Windows.Forms.Label
    Friend WithEvents cmb_Ipi_Quantidade As System.Windows.Forms.ComboBox
    Friend WithEvents Label119 As Label
    Friend WithEvents Label122 As System.Windows.Forms.Label
    Friend WithEvents cmb_Credita_Pis As System.Windows.Forms.ComboBox
    Friend WithEvents Label121 As System.Windows.Forms.Label
    Friend WithEvents cmb_Credita_Cofins As System.Windows.Forms.ComboBox
    Friend WithEvents txt_Regra_Base_Credito_ICMSST As System.Windows.Forms.TextBox
    Friend WithEvents btn_Regra_Base_Credito_ICMSST As System.Windows.Forms.Button
    Friend WithEvents Label124 As System.Windows.Forms.Label
    Friend WithEvents Label125 As System.Windows.Forms.Label
    Friend WithEvents btn_Regra_Valor_Credito_ICMSST As System.Windows.Forms.Button
    Friend WithEvents txt_Regra_Valor_Credito_ICMSST As System.Windows.Forms.TextBox
    Friend WithEvents Label123 As System.Windows.Forms.Label
    Friend WithEvents cmb_Mensagem_Credito_BaseValorST As System.Windows.Forms.ComboBox
    Friend WithEvents btn_Historico_Estoque_Custo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label128 As System.Windows.Forms.Label
    Friend WithEvents cmb_Somar_ICMS_ST_Total_NF As System.Windows.Forms.ComboBox
    Friend WithEvents lab_Somar_ICMS_ST_Total_NF As Label
    Friend WithEvents Label127 As System.Windows.Forms.Label
    Friend WithEvents btn_Regra_Custo_Operacao As System.Windows.Forms.Button
    Friend WithEvents txt_Regra_Custo_Operacao As System.Windows.Forms.TextBox
    Friend WithEvents Label130 As Label
    Friend WithEvents cmb_Gerar_C197_Automatico As ComboBox
    Friend WithEvents Label129 As Label
    Friend WithEvents Label131 As Label
    Friend WithEvents cmb_Exibir_Historico_Material As ComboBox
    Friend WithEvents Label132 As Label
    Friend WithEvents cmb_Considerar_Valor_IPI_PDV As ComboBox
    Friend WithEvents Label133 As Label
    Friend WithEvents Label135 As Label
    Friend WithEvents Label134 As Label
    Friend WithEvents cmb_Importar_IPI_Conforme_XML_NFe As ComboBox
    Friend WithEvents cmb_motDesICMS As ComboBox
    Friend WithEvents Label137 As Label
    Friend WithEvents cmbMotivoDesoneracaoIcmsST As ComboBox
    Friend WithEvents cmb_ICMS_Desonerado As ComboBox
    Friend WithEvents Label136 As Label
    Friend WithEvents cmb_Exibilidade_ISS_NFe As ComboBox
    Friend WithEvents Label138 As Label
    Friend WithEvents Label139 As Label
    Friend WithEvents cmb_indIncentivo As ComboBox
    Friend WithEvents txt_Regra_Valor_ICMS_GNRE As TextBox
    Friend WithEvents Label140 As Label
    Friend WithEvents btn_Regra_Valor_ICMS_GNRE As Button
End Class
