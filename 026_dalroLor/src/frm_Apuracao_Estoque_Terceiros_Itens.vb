' Declares the designer-side half of a Windows Forms form that edits inventory entries with a
' header, an item editor and a detail grid. Every control is held in a Friend WithEvents field, so
' event handlers can bind to it through Handles clauses. The declarations region keeps the form's
' working state: two entity objects, two ADODB recordsets, comparison arrays and formatting
' settings. The constructor builds the controls through InitializeComponent. The field
' initializers run before that call, so the entity objects and recordsets exist before any control
' does.
Imports System.Data.SqlClient
Imports ADODB
Imports System.Data.OleDb

Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Apuracao_Estoque_Terceiros_Itens
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base class's cleanup run even when disposing the component
        ' container throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone; a Nothing container is also skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form releases its window handle and child controls here, so this call must
            ' stay last.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Toolbar buttons and separators; WithEvents lets click handlers attach through Handles
    ''' without manual AddHandler calls.
    ''' </summary>
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Header group with the entry number, date and entity text boxes shown above the item editor.
    ''' </summary>
    Friend WithEvents grb_Cabecalho As System.Windows.Forms.GroupBox
    Friend WithEvents ed_Entidade As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    Friend WithEvents ed_Lancamento As System.Windows.Forms.TextBox
    Friend WithEvents ed_DtLancamento As System.Windows.Forms.TextBox
    Friend WithEvents label_Entidade As System.Windows.Forms.Label
    Friend WithEvents label_DtLancamento As System.Windows.Forms.Label
    Friend WithEvents label_Lancamento As System.Windows.Forms.Label
    ''' <summary>
    ''' Item editor group: each panel pairs one label with one input, such as product, quantities,
    ''' unit value, total, date and notes.
    ''' </summary>
    Friend WithEvents grb_Itens As System.Windows.Forms.GroupBox
    Friend WithEvents pnl_Observacoes As System.Windows.Forms.Panel
    Friend WithEvents txt_OBS As System.Windows.Forms.TextBox
    Friend WithEvents label_Obs As System.Windows.Forms.Label
    Friend WithEvents pnl_Indicador_Propriedade As System.Windows.Forms.Panel
    Friend WithEvents cmb_Indicador_Propriedade As System.Windows.Forms.ComboBox
    Friend WithEvents label_Indicador_Propriedade As System.Windows.Forms.Label
    Friend WithEvents pnl_Data As System.Windows.Forms.Panel
    Friend WithEvents txt_Data As System.Windows.Forms.TextBox
    Friend WithEvents label_Data As System.Windows.Forms.Label
    Friend WithEvents pnl_Vl_Total As System.Windows.Forms.Panel
    Friend WithEvents ed_Vl_Total As System.Windows.Forms.TextBox
    Friend WithEvents label_Valor_Total As System.Windows.Forms.Label
    Friend WithEvents pnl_Valor_Unitario As System.Windows.Forms.Panel
    Friend WithEvents txt_Vl_Unitario As System.Windows.Forms.TextBox
    Friend WithEvents label_Vl_Unitario As System.Windows.Forms.Label
    Friend WithEvents pnl_Qtd_Entrada As System.Windows.Forms.Panel
    Friend WithEvents txt_Qtd_Entrada As System.Windows.Forms.TextBox
    Friend WithEvents label_Qtd_Entrada As System.Windows.Forms.Label
    Friend WithEvents pnl_Qtd_Saida As System.Windows.Forms.Panel
    Friend WithEvents txt_Qtd_Saida As System.Windows.Forms.TextBox
    Friend WithEvents label_Qtd_Saida As System.Windows.Forms.Label
    Friend WithEvents pnl_Produto As System.Windows.Forms.Panel
    Friend WithEvents txt_Produto As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Produto As System.Windows.Forms.Label
    Friend WithEvents btn_Produto As System.Windows.Forms.Button
    Friend WithEvents lkb_Produto As System.Windows.Forms.LinkLabel
    Friend WithEvents pnl_Item As System.Windows.Forms.Panel
    Friend WithEvents ed_Item As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Vl_Venda As System.Windows.Forms.Label
    Friend WithEvents label_Item As System.Windows.Forms.Label
    ''' <summary>
    ''' Status strip whose label pairs show creation and last-update dates and users.
    ''' </summary>
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents st_Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stp_Status As System.Windows.Forms.StatusStrip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Detail grid; the column fields that follow are its columns, each created as a text box
    ''' column.
    ''' </summary>
    Friend WithEvents dgv_Detalhamento As System.Windows.Forms.DataGridView
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents CD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_SAIDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ENTRADA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_LANCAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ID As System.Windows.Forms.DataGridViewTextBoxColumn

#Region "DECLARAÇÔES"
    ''' <summary>
    ''' Created with the form, so they are never Nothing unless later code reassigns them.
    ''' </summary>
    Dim ApuracaoEstoque As New InventarioEstoqueTerceiro
    Dim ApuracaoEstoqueItem As New InventarioEstoqueTerceiroItem

    ''' <summary>
    ''' Integer field starting at 0 until code assigns a grid row to it.
    ''' </summary>
    Private Linha_Atual As Integer

    ''' <summary>
    ''' Starts as False; nothing in this declaration sets it.
    ''' </summary>
    Private X_Alterou_Valores As Boolean

    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so string operations on it do not fail before
    ''' assignment.
    ''' </summary>
    Dim Vl_Desconto_Itens As String = ""

    Dim SqlPesq As String = ""

    ''' <summary>
    ''' Each array has upper bound 0, so it holds one element; storing more values needs ReDim,
    ''' ideally with Preserve to keep existing content.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String
    Dim Vetor_Dados_Atual(0) As String

    ''' <summary>
    ''' Protected, unlike its neighbours, so forms that inherit this one can read and change the
    ''' format string.
    ''' </summary>
    Protected Formato_Padrao As String = ""

    ''' <summary>
    ''' Boolean flag that is False until code sets it.
    ''' </summary>
    Private X_Unidade_Inteira As Boolean

    ''' <summary>
    ''' Stored as text, not as a Date, and empty until assigned.
    ''' </summary>
    Private Dt_Servidor As String = ""

    ''' <summary>
    ''' Both recordsets are instantiated but not opened; reading their fields or calling navigation
    ''' methods before Open raises an ADODB error.
    ''' </summary>
    Private TbApuracaoEstoqueItens As New ADODB.Recordset
    Private TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' One declaration creates two Integer fields, both starting at 0.
    ''' </summary>
    Private Numero_Casas_Decimais_Quantidade, Numero_Casas_Decimais_Vl_Unitario As Integer

#End Region

    ''' <summary>
    ''' InitializeComponent creates and lays out every control field, so no control may be touched
    ''' before this call returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
