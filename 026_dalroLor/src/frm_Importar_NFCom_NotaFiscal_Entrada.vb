' Declares the designer-built parts of a Windows Forms form: labels, text boxes, a centre-of-cost
' button and grid columns for document number, issue date, supplier, access key, total, and the
' selection and imported check boxes. It also holds the services, repositories and lists behind
' the import. The constructor builds the controls, and Dispose releases the component container
' before the base form.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Compras
Imports Mivorio.Empresarial.Entities.Importacoes.NFCom
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.Negocios.Importacoes.NFCom
Imports Mivorio.Empresarial.Negocios.Importacoes.NFe
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.Usuarios

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Importar_NFCom_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label44 As Label
    Friend WithEvents txtContaGerencial As TextBox
    Friend WithEvents txtCentroCusto As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents btnCentroCusto As Button
    Friend WithEvents lblCentroCusto As Label
    ''' <summary>
    ''' Declared WithEvents so handlers can attach to these columns through Handles clauses.
    ''' </summary>
    Friend WithEvents Contador As DataGridViewTextBoxColumn
    Friend WithEvents Selecionar As DataGridViewCheckBoxColumn
    Friend WithEvents NumeroDocumento As DataGridViewTextBoxColumn
    Friend WithEvents CodigoLancamento As DataGridViewTextBoxColumn
    Friend WithEvents DataEmissao As DataGridViewTextBoxColumn
    Friend WithEvents CodigoFornecedor As DataGridViewTextBoxColumn
    Friend WithEvents NomeFornecedor As DataGridViewTextBoxColumn
    Friend WithEvents ChaveAcesso As DataGridViewTextBoxColumn
    Friend WithEvents ValorTotalNota As DataGridViewTextBoxColumn
    Friend WithEvents NotaImportada As DataGridViewCheckBoxColumn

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
    Private _filialRepositorio As Mivorio.Empresarial.Repositorio.FilialRepositorio.FilialRepositorio

    Private _usuarioPodeImportarMultiplasOrdens As Boolean = False
    Private _permiteNotaFiscalSemOrdemCompra As Boolean = False

    ''' <summary>
    ''' Starts as an empty string, not Nothing, so string operations on it work before any path is
    ''' assigned.
    ''' </summary>
    Private _caminhoArquivoXML As String = ""
    ''' <summary>
    ''' These lists are created with the form, so code can add to or loop over them without a
    ''' Nothing check.
    ''' </summary>
    Private _listaCodigosOrdensCompra As New List(Of Integer)
    Private _listaNFComXml As New List(Of NFComCabecalho)
    Private _listaNFComImportar As New List(Of NFComImportarModel)
    ''' <summary>
    ''' Unlike the fields above, this one has no initializer and starts as Nothing.
    ''' </summary>
    Private _codigoEntidadeFilial As String

    ''' <summary>
    ''' InitializeComponent must run before anything else in the constructor so every control field
    ''' exists when other code uses it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form dispose even if disposing the components throws.
        Try
            ' When disposing is False, the call comes from the finalizer, so managed components
            ' are left alone; components is also Nothing when the designer created no container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
