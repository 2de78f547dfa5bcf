' Declares the designer-side fields and constructor of a Windows Forms dialog, together with the
' form's working state: stock images, two DataSets, a repository and a financial service, mode
' flags, and the names of two temporary tables and a key column. The grid column fields fall into
' two groups. One group (material, identification, barcode, NCM, brand, subgroup, link button)
' describes catalog materials. The group with the NFE suffix describes note items and their linked
' material, CME and unit conversion. Field initializers run before the constructor body, so the
' repository and service exist before InitializeComponent is called.
Imports System.Data.SqlClient
Imports linq2db
Imports calviFen.DeclaracaoImportacao.Entities
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Financeiro
Imports Mivorio.Empresarial.Repositorio.Faturamentos.NotaCompra
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Utilitarios
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Importar_NFe_Produtos_Semelhantes
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally guarantees the base Dispose still runs if disposing the components container
        ' throws.
        Try
            ' When disposing is False, or no container was ever created, only the base Dispose
            ' runs.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtXml As System.Windows.Forms.TextBox
    Friend WithEvents cmbCampoXml As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents sCPrincipal As System.Windows.Forms.SplitContainer
    Friend WithEvents sCPrincipalDireita As System.Windows.Forms.SplitContainer
    Friend WithEvents btn_Limpa_Vinculos As System.Windows.Forms.Button
    Friend WithEvents btn_ExibirProdutos As System.Windows.Forms.ToolStripButton
    Friend WithEvents CD_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_IDENTIFICACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CODBARRA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_NCM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_TIPOITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MARCA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_SUBGRUPO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BTN_VINCULAR As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents CD_ORIGEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_ATIVO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnSalvar As System.Windows.Forms.Button
    Friend WithEvents CD_ID_NFE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL_NFE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL_NFE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL_VINCULADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_BARRAS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_NCM_NFE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS_PRODUTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BTN_CME As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents CD_UNIDADE_CONVERSAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_UNIDADE_CONVERSAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BTN_UNIDADE_CONVERSAO As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents CD_MATERIAL_VINCULADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BTN_LIMPAR_VINCULADO As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents CD_ORIGEM_NFE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents DataGridViewImageColumn1 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewImageColumn2 As System.Windows.Forms.DataGridViewImageColumn

    ''' <summary>
    ''' Stock status images; each is Nothing until something assigns it.
    ''' </summary>
    Private imgEstoqueGreen As Image
    Private imgEstoqueYellow As Image
    Private imgEstoqueRed As Image

    ''' <summary>
    ''' Both DataSets are created with the form, so code reading them never meets Nothing, only an
    ''' empty DataSet.
    ''' </summary>
    Private dsEstoqueFiliais As New DataSet
    Private dsEstoqueFiliaisTotal As New DataSet

    Private isPesquisaCodIdentificacaoVinculado As Boolean
    ''' <summary>
    ''' Starts as an empty list, so items can be added without a null check.
    ''' </summary>
    Private _listaItens As List(Of Object) = New List(Of Object)

    ''' <summary>
    ''' Built at field initialization from the shared instance that
    ''' RepositorioBaseEmpresarial.ObterInstancia returns; the financial service below is built from
    ''' the same call.
    ''' </summary>
    Private _notaCompraRepositorio As NotaCompraRepositorio = New NotaCompraRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
    Private ReadOnly _financeiroServico As FinanceiroServico = New FinanceiroServico(RepositorioBaseEmpresarial.ObterInstancia, Nothing)
    ''' <summary>
    ''' Has no initializer, so it stays Nothing until assigned; the context below behaves the same
    ''' way.
    ''' </summary>
    Private _materialRepositorio As MaterialRepositorio
    Private _bancoContexto As BancoContexto
    ''' <summary>
    ''' A private object whose only role can be as a SyncLock target.
    ''' </summary>
    Private LockObj As New Object

    ''' <summary>
    ''' Public fields that code outside the form can set; they default to False, Nothing and 0.
    ''' </summary>
    Public isDI As Boolean
    Public listaMercadoriasDI As List(Of Mercadoria)
    Public cdFornecedorDI As Integer

#Region "Ordenação"

    ''' <summary>
    ''' Dim at class level makes these sort flags Private; both start False.
    ''' </summary>
    Dim _ordenarMaterial As Boolean = False
    Dim _ordenarNcm As Boolean = False

    Private _alteracoesNaoSalvas As Boolean = False
    ''' <summary>
    ''' Public mode switches for the caller, all False by default.
    ''' </summary>
    Public ativaServico As Boolean = False
    Public isNfce As Boolean = False
    Public isCte As Boolean = False
    ''' <summary>
    ''' Names of the header and items temporary tables and of the key column; they are not ReadOnly,
    ''' so they can be reassigned.
    ''' </summary>
    Private TabelaTemporariaCabecalho As String = "TMP_NFE_IMPORTAR"
    Private TabelaTemporariaItens As String = "TMP_NFE_IMPORTAR_ITENS"
    Private NomeCampoChave As String = "NR_CHAVE_NFE"

#End Region

    ''' <summary>
    ''' Field initializers complete before InitializeComponent is called.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
