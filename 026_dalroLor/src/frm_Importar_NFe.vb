' Declares the controls and private state of a Windows Forms screen for importing NF-e documents.
' The grid columns hold per-row data such as an import check box, a destination choice, document
' number, key, total and XML text, plus button columns for picking a portador and a purchase
' order. Class-level fields hold a supplier code and UF string, repositories, a database context,
' Zen integration and purchase services, and a stopwatch, each of which stays Nothing or zero
' until assigned.
Imports System.ComponentModel
Imports System.Linq.Expressions
Imports Newtonsoft.Json
Imports dalroLor._Importar_NFe
Imports dalroLor.DbConsultasFiscaisSql
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Negocios.Fiscal.NotaFiscal
Imports Mivorio.Empresarial.Negocios.Integracoes.Zen
Imports Mivorio.Empresarial.Negocios.Servicos
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Compras
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.FormBase
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Importar_NFe
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents txtVendedor As TextBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents txtNumeroDocumento As TextBox
    Friend WithEvents Label21 As Label
    Friend WithEvents txt_Entidade As TextBox
    Friend WithEvents lbl_Entidade As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents btn_Entidade As Button
    Friend WithEvents DataGridViewImageColumn1 As DataGridViewImageColumn
    Friend WithEvents X_IMPORTAR As DataGridViewCheckBoxColumn
    Friend WithEvents DS_DESTINO As DataGridViewComboBoxColumn
    Friend WithEvents NR_DOCUMENTO As DataGridViewTextBoxColumn
    Friend WithEvents Lancamento As DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO As DataGridViewTextBoxColumn
    Friend WithEvents DS_FORNECEDOR As DataGridViewTextBoxColumn
    Friend WithEvents colCodigoPortador As DataGridViewTextBoxColumn
    Friend WithEvents colPortador As DataGridViewTextBoxColumn
    ''' <summary>
    ''' Button columns raise no click event of their own, so presses reach code through the grid's
    ''' CellContentClick or CellClick events. WithEvents here only exposes column-level events.
    ''' </summary>
    Friend WithEvents btnPortador As DataGridViewButtonColumn
    Friend WithEvents colOrdemCompra As DataGridViewTextBoxColumn
    Friend WithEvents btnOrdemCompra As DataGridViewButtonColumn
    Friend WithEvents xNomeDestinatario As DataGridViewTextBoxColumn
    Friend WithEvents xUFDestinatario As DataGridViewTextBoxColumn
    Friend WithEvents NR_CHAVE_NFE As DataGridViewTextBoxColumn
    Friend WithEvents tpNF As DataGridViewTextBoxColumn
    Friend WithEvents indPag As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents xmlNFe As DataGridViewTextBoxColumn
    Friend WithEvents xImportado As DataGridViewTextBoxColumn
    Friend WithEvents BTN_XML As DataGridViewImageColumn

#Region "Variaveis"

    ''' <summary>
    ''' At class level, Dim makes a Private field, and this image starts as Nothing.
    ''' </summary>
    Dim img_Xml As Image

    Dim Cod_Fornecedor As String
    Dim Ds_UF_Entidade As String

    Dim NFe As Importar_NFe

    Private _repositorioBase As IRepositorioBase
    Private _repositorioFaturamento As FaturamentoRepositorio
    Private _contexto As BancoContexto

    Private _integracaoZen As IntegracaoZenServico
    ''' <summary>
    ''' The Global prefix resolves the type from the root namespace, so the imported Compras
    ''' namespaces cannot make this name ambiguous.
    ''' </summary>
    Private _configurcaoCompras As Global.Mivorio.Empresarial.Entities.Compras.ConfiguracoesCompras
    Private _classificacaoTributariaServico As ClassificacaoTributariaServico
    ''' <summary>
    ''' This Integer field starts at zero until something assigns it.
    ''' </summary>
    Dim Nr_Regime_Apuracao_Custo As Integer

    'ZEN
    Dim _timerPesquisaZenIntervalo As TimeSpan
    ''' <summary>
    ''' It is declared without New, so it must be created before Start, Restart or Elapsed are used,
    ''' or those calls throw NullReferenceException.
    ''' </summary>
    Dim _stopWatchPesquisaZen As Stopwatch
    Dim _compraServico As CompraServico

#End Region

End Class
