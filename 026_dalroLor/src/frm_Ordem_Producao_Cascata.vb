' Declares the controls of a production-order form: a toolbar with search, print, check, finish,
' help and exit buttons, header text boxes, two grids with typed columns, a split container, a
' progress bar and a label. It also holds private working state such as validation flags,
' counters, repositories and the current production order. The constructor builds the controls
' through InitializeComponent, and Dispose releases the designer's component container before
' handing off to the base form.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.BD.Contexto
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Enums
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Servicos
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Interfaces.Materiais
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresaria.DBO
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.Repositorio.Interfaces.Pessoas

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Ordem_Producao_Cascata
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere bind to these controls, and assigning a new
    ''' control to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl_Cod As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txt_DtEntrada As System.Windows.Forms.TextBox
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents txt_Cliente As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lbl_Cliente As System.Windows.Forms.Label
    Friend WithEvents ImprimirRomaneioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbl_Status As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents ed_Status As System.Windows.Forms.TextBox
    Friend WithEvents ed_Filial As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents txt_Codigo As System.Windows.Forms.TextBox
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Imprimir_OP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Executar_Verificacao As ToolStripButton
    Friend WithEvents dgv_Detalhamento As DataGridView
    Friend WithEvents Label12 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents btnVoltar As Button
    Friend WithEvents btn_Finalizar As ToolStripButton
    Friend WithEvents splitOrdens As SplitContainer
    Friend WithEvents ImprimirItensFaltantesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents dgv_Produtos_Produzido As DataGridView
    ''' <summary>
    ''' These column objects are named after data fields. Which grid each belongs to is set where
    ''' the columns are added to a grid, not by their order here.
    ''' </summary>
    Friend WithEvents IMG_STATUS As DataGridViewImageColumn
    Friend WithEvents CD_PAI As DataGridViewTextBoxColumn
    Friend WithEvents CD_ITEM_PRODUZIR As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL_PRODUZIR As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL_PRODUZIR As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_PRODUZIDA As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_CUSTO_CONSUMO As DataGridViewTextBoxColumn
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblProgresso As Label
    Friend WithEvents IMG_STATUS_ITENS As DataGridViewImageColumn
    Friend WithEvents CD_FICHA_PAI As DataGridViewTextBoxColumn
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents FICHA_TECNICA As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_APONTADA As DataGridViewTextBoxColumn
    Friend WithEvents VL_CUSTO_TOTAL_QUANTIDADE_APONTADA As DataGridViewTextBoxColumn
    Friend WithEvents CD_ID As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_DISPONIVEL As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_FALTA As DataGridViewTextBoxColumn

    ''' <summary>
    ''' Dim at class level declares Private fields, so these have the same access as the fields
    ''' marked Private below.
    ''' </summary>
    Dim dtRedundancia As DataTable

    Dim SaldoPositivo As Boolean

    Dim quantidadeEstoque As String
    Dim Contador As Integer
    ''' <summary>
    ''' Both validation flags start as True, so they report success until some code sets them to
    ''' False.
    ''' </summary>
    Dim retornoValidacao As Boolean = True
    Dim retornoValidacaoRedundancia As Boolean = True

    Dim FichaTecnicaRedundante As String
    Dim ItemRedundante As String
    Dim cd_ItemRedundante As Integer

    Private _repositorioMaterial As MaterialRepositorio
    Private _repositorioAlmoxarifado As AlmoxarifadoRepositorio
    Dim contaOrdensGeradas As Integer

    ''' <summary>
    ''' A Decimal keeps quantities exact, avoiding the rounding of binary floating point types.
    ''' </summary>
    Private _quantidadeProduzidaOP As Decimal

    Private faturarOrdemCascata As Boolean
    Private contaPrevisaoOrdens As Integer
    Private _ordemProducao As OrdemProducao

    ''' <summary>
    ''' InitializeComponent must run before any control field is read, because those fields stay
    ''' Nothing until it runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form's Dispose still runs if disposing the
        ' components throws.
        Try
            ' The components container can be Nothing when no designer component needed it. It is
            ' only touched when disposing is True, meaning an explicit Dispose call rather than
            ' finalization, where other managed objects may already be gone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Dispose releases the form's window handle and its child controls, so it has
            ' to run on both paths.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
