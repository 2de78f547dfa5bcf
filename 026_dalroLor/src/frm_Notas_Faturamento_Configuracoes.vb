' Declares the designer-generated half of a Windows Forms partial class for a billing-note
' settings form, along with the private data fields its logic uses. The controls cover accounting
' history and account lookups, a group of integration keys and a webhook, switches that make
' fields mandatory, and sales and stock rules. Two ADODB recordsets, an encryption service, a
' billing search service and two string arrays are declared but left unassigned here.
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Bibliotecas.Criptografias
Imports Mivorio.Empresarial.Repositorio.Faturamentos

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Notas_Faturamento_Configuracoes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container for non-visual components. It stays Nothing until other code assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Every control field is declared WithEvents, so Handles clauses can bind to it. Assigning a
    ''' different control to a field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents lbl_HistoricoContabilDarf As Label
    Friend WithEvents btnHistoricoContabilDarf As Button
    Friend WithEvents txtHistoricoContabilDarf As TextBox
    Friend WithEvents lkb_ContaContabilDarf As Label
    Friend WithEvents lkb_HistoricoContabilDarf As Label
    Friend WithEvents txtContaCorrenteDarf As TextBox
    Friend WithEvents Label92 As Label
    Friend WithEvents btnContaCorrenteDarf As Button
    Friend WithEvents lbl_ContaCorrenteDarf As Label
    Friend WithEvents btnClassificacaoClienteEstrangeira As Button
    Friend WithEvents btnCarteiraTalroLix As Button
    Friend WithEvents Label91 As Label
    Friend WithEvents btnFormaPagamentoTalroLix As Button
    Friend WithEvents Label89 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents txtStoneCode As TextBox
    Friend WithEvents Label94 As Label
    Friend WithEvents txtStoneChave As TextBox
    Friend WithEvents Label95 As Label
    Friend WithEvents cbxStoneTipoFluxo As ComboBox
    Friend WithEvents Label96 As Label
    Friend WithEvents txtStoneWebhook As TextBox
    Friend WithEvents Label97 As Label
    Friend WithEvents txtStoneAmkAtivacao As TextBox
    Friend WithEvents Label90 As Label
    Friend WithEvents txtStoneChaveAtivacao As TextBox
    Friend WithEvents Label88 As Label
    Friend WithEvents cmb_Obriga_Finalidade_Saida As ComboBox
    Friend WithEvents cmb_Obriga_Tipo_Acesso As ComboBox
    Friend WithEvents cmb_Obriga_Protocolo_ISP As ComboBox
    Friend WithEvents cmb_Obriga_Tecnico As ComboBox
    Friend WithEvents Label98 As Label
    Friend WithEvents Label100 As Label
    Friend WithEvents Label99 As Label
    Friend WithEvents Label93 As Label
    Friend WithEvents lkbTipoDocumento As LinkLabel
    Friend WithEvents btnTipoDocumento As Button
    Friend WithEvents cmbValidarEstoqueAlmoxarifadoLotes As ComboBox
    Friend WithEvents Label101 As Label
    Friend WithEvents cmbGerarVendedorObsNf As ComboBox
    Friend WithEvents Label102 As Label
    Friend WithEvents cmbImprimirNfce As ComboBox
    Friend WithEvents Label103 As Label
    Friend WithEvents cmb_TransmitirNfeAutomaticamenteAposPagamentoTalroLix As ComboBox
    Friend WithEvents Label104 As Label
    Friend WithEvents cmbControleDescontoPedidoOrcamento As ComboBox
    Friend WithEvents Label105 As Label
    Friend WithEvents Label106 As Label
    Friend WithEvents Label108 As Label
    Friend WithEvents cmbValidarQuantidadeVendasAbertas As ComboBox
    Friend WithEvents Label107 As Label
    Friend WithEvents cmbPadraoValorTotalContratos As ComboBox
    Friend WithEvents Label109 As Label
    Friend WithEvents cmbGerarDefensivosAutomaticamente As ComboBox
    Friend WithEvents Label111 As Label

    ''' <summary>
    ''' Recordset for the billing configuration. It is Nothing until opened elsewhere, so any access
    ''' before that fails.
    ''' </summary>
    Private TbConfiguracaoFaturamento As ADODB.Recordset
    Private TbPermissoes As ADODB.Recordset

    ''' <summary>
    ''' A class-level Dim is Private by default, so this field is private like its neighbours.
    ''' </summary>
    Dim criptografiaServico As CriptografiaServico

    ''' <summary>
    ''' Both arrays are Nothing until assigned. Code that reads them first must assign them or check
    ''' for Nothing.
    ''' </summary>
    Private Vetor_Dados_Atual As String()

    Private Vetor_Dados_Anterior As String()
    ''' <summary>
    ''' Search service for billing data. It is declared here, and nothing in this class creates it.
    ''' </summary>
    Private _faturamentoServicoBusca As FaturamentoServicoBusca

End Class
