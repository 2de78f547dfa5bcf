#Region "Imports"

Imports ADODB
Imports Mivorio.Empresarial.Entities.Cadastros
Imports Mivorio.Empresarial.Entities.Configuracoes
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.UI.Printing
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.UI.Extensions
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Clientes
    Inherits System.Windows.Forms.Form

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnlTipoLogradouroNfse As Panel
    Friend WithEvents cmbTipoLogradouro As ComboBox
    Friend WithEvents Label119 As System.Windows.Forms.Label
    Friend WithEvents Panel57 As Panel
    Friend WithEvents txtEmailCte As TextBox
    Friend WithEvents Label170 As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem5 As ToolStripSeparator
    Friend WithEvents DadosDeAssinanteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Panel162 As Panel
    Friend WithEvents cmbTipoEnteGovernamental As ComboBox
    Friend WithEvents Label171 As System.Windows.Forms.Label
    Friend WithEvents pnlAliquotaRedGov As Panel
    Friend WithEvents txtAliquotaGovernamental As TextBox
    Friend WithEvents Label172 As System.Windows.Forms.Label
    Friend WithEvents pnl_EmailNfse As Panel
    Friend WithEvents txt_EmailNfse As TextBox
    Friend WithEvents lb_EmailNfse As System.Windows.Forms.Label
    Friend WithEvents Panel163 As Panel
    Friend WithEvents cmbVinculoPrestacao As ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents pnlModoPrestacao As Panel
    Friend WithEvents cmbModoPrestacao As ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Panel165 As Panel
    Friend WithEvents cmbTipoFomentoTomador As ComboBox
    Friend WithEvents Label173 As System.Windows.Forms.Label
    Friend WithEvents Panel164 As Panel
    Friend WithEvents cmbTipoFomentoPrestador As ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents btnPagamentosAntecipados As ToolStripButton
    Friend WithEvents pnl_Coordenadas As Panel
    Friend WithEvents txt_Longitude As TextBox
    Friend WithEvents lb_Longitude As System.Windows.Forms.Label
    Friend WithEvents txt_Latitude As TextBox
    Friend WithEvents lb_Latitude As System.Windows.Forms.Label

#Region "Campos"

    ''' <summary>
    ''' Public, so code outside the form can read or assign it. It starts False until assigned.
    ''' </summary>
    Public X_ESTRANGEIRA As Boolean

    ''' <summary>
    ''' Each address on the form has its own CEP and UF pair: main here, then billing (Cobranca),
    ''' delivery (Entrega), spouse work and work below. Unassigned String fields are Nothing. The =
    ''' operator treats Nothing as "", but calling a member such as Length on Nothing throws.
    ''' </summary>
    Private CEP As String       'Codigo de Endereçamento Postal
    Private Ds_UF As String     'UF do território da Republica Federativa do Brasil à qual sua Localidade está circunscrita...

    ''' <summary>
    ''' Pair for the billing address, kept apart from the main address pair above.
    ''' </summary>
    Private CEP_Cobranca As String   'Codigo de Endereçamento Postal
    Private Ds_UF_Cobranca As String     'UF do território da Republica Federativa do Brasil à qual sua Localidade está circunscrita...

    ''' <summary>
    ''' Pair for the delivery address, kept apart from the main and billing pairs.
    ''' </summary>
    Private CEP_Entrega As String   'Codigo de Endereçamento Postal
    Private Ds_UF_Entrega As String     'UF do território da Republica Federativa do Brasil à qual sua Localidade está circunscrita...

    ''' <summary>
    ''' Pair for the spouse's work address.
    ''' </summary>
    Private CEP_Trabalho_Conjuge As String   'Codigo de Endereçamento Postal
    Private Ds_UF_Trabalho_Conjuge As String     'UF do território da Republica Federativa do Brasil à qual sua Localidade está circunscrita...

    ''' <summary>
    ''' Pair for the work address.
    ''' </summary>
    Private CEP_Trabalho As String   'Codigo de Endereçamento Postal
    Private Ds_UF_Trabalho As String     'UF do território da Republica Federativa do Brasil à qual sua Localidade está circunscrita...

    ''' <summary>
    ''' Nothing until assigned.
    ''' </summary>
    Private frm_Detalhamento As String


    ' Variavel usada para Integração com o modulo PDV...

    ''' <summary>
    ''' Control does not override Equals or GetHashCode, so keys compare by reference. Two different
    ''' controls never collide, and adding the same control twice with Add throws ArgumentException.
    ''' The dictionary is Nothing until constructed, so lookups before then throw
    ''' NullReferenceException.
    ''' </summary>
    Private _camposObrigatoriosParametrizadosDicionario As Dictionary(Of Control, String)

    ''' <summary>
    ''' These service and configuration references are all Nothing until assigned. Any call through
    ''' them before that throws NullReferenceException.
    ''' </summary>
    Private _entidadeRepositorio As EntidadeRepositorio
    Private _configuracaoNfse As ConfiguracaoNfse
    Private _buscaEntidadeServico As Mivorio.Empresarial.Negocios.Cadastros.BuscaEntidadeServico

    ''' <summary>
    ''' Nothing until assigned.
    ''' </summary>
    Private _visualizacaoWebServico As VisualizacaoWebServico

#End Region

End Class
