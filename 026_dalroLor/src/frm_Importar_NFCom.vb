' Declares a Windows Forms window for importing NFCom documents, with disposal of its designer
' components and fields for the on-screen controls. Those controls include a grid in which each
' row shows one document with a selection checkbox, a destination choice, document data and an
' already-imported flag. The form also keeps references to repositories and services, two
' permission flags, an XML path, and lists for order codes, parsed headers and documents to
' import. The constructor only calls InitializeComponent, so every field without an initializer
' starts as Nothing.
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports System.Windows.Forms
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports Mivorio.Empresarial.Entities.Compras
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Negocios.Importacoes.NFCom
Imports Mivorio.Empresarial.Entities.Importacoes.NFCom
Imports Mivorio.Empresarial.Negocios.Importacoes.NFe
Imports Mivorio.Empresarial.Entities.Importacoes.NFe
Imports Mivorio.Empresarial.Repositorio.FilialRepositorio
Imports Mivorio.Empresarial.Negocios.Faturamento.Outras_Notas

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Importar_NFCom
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base form's disposal run even if disposing the component container
        ' throws.
        Try
            ' The container is disposed only on an explicit Dispose call, not during finalization,
            ' and is skipped when it is Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label44 As Label
    Friend WithEvents txtContaGerencial As TextBox
    Friend WithEvents txtCentroCusto As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents btnCentroCusto As Button
    Friend WithEvents lblCentroCusto As Label
    ''' <summary>
    ''' Grid columns in display order, from a row counter to the imported flag, one row per
    ''' document.
    ''' </summary>
    Friend WithEvents Contador As DataGridViewTextBoxColumn
    Friend WithEvents Selecionar As DataGridViewCheckBoxColumn
    Friend WithEvents Destino As DataGridViewComboBoxColumn
    Friend WithEvents NumeroDocumento As DataGridViewTextBoxColumn
    Friend WithEvents CodigoLancamento As DataGridViewTextBoxColumn
    Friend WithEvents DataEmissao As DataGridViewTextBoxColumn
    Friend WithEvents CodigoFornecedor As DataGridViewTextBoxColumn
    Friend WithEvents NomeFornecedor As DataGridViewTextBoxColumn
    Friend WithEvents ChaveAcesso As DataGridViewTextBoxColumn
    Friend WithEvents ValorTotalNota As DataGridViewTextBoxColumn
    Friend WithEvents NotaImportada As DataGridViewCheckBoxColumn
    Friend WithEvents txt_TipoDoc As TextBox
    Friend WithEvents lbl_TipoDoc As Label
    Friend WithEvents btn_TipoDoc As Button
    Friend WithEvents Label7 As Label
    Friend WithEvents txt_SerieNF As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents lbl_SerieNF As Label
    Friend WithEvents btn_SerieNF As Button

#Region "Propriedades"

    Private Const ORIGEM_DADOS_COMPRA As Integer = 2
    Private Const ORIGEM_DADOS_COMPRA_FINANCEIRO As Integer = 16
    Private _contexto As BancoContexto

    Private _repositorioBase As RepositorioBase
    Private _empresa As Empresa
    Private _configuracoesCompras As ConfiguracoesCompras
    Private _configuracoesPadraoSistema As ConfiguracoesPadraoSistema
    Private _importarNFComServico As ImportarNFComServico
    Private _importacaoNFeItemServico As ImportacaoNFeItemServico
    Private _compraServico As CompraServico
    Private _financeiroRepositorio As FinanceiroRepositorio
    Private _usuarioRepositorio As UsuarioRepositorio
    Private _filialRepositorio As FilialRepositorio
    Private _outrasNotasServico As OutrasNotasServico
    ''' <summary>
    ''' Both flags start False, so these behaviours stay off unless something sets them.
    ''' </summary>
    Private _usuarioPodeImportarMultiplasOrdens As Boolean = False
    Private _permiteNotaFiscalSemOrdemCompra As Boolean = False
    Private _caminhoArquivoXML As String = ""

    ''' <summary>
    ''' These lists are created together with the form, so they are never Nothing and start empty.
    ''' </summary>
    Private _listaCodigosOrdensCompra As New List(Of Integer)
    Private _listaNFComXml As New List(Of NFComCabecalho)
    Private _listaNFComImportar As New List(Of NFComImportarModel)

    ''' <summary>
    ''' This field has no initializer, unlike the XML path, so it is Nothing rather than an empty
    ''' string until it is assigned.
    ''' </summary>
    Private _codigoEntidadeFilial As String

#End Region

    ''' <summary>
    ''' None of the service, repository or context fields is set here.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
