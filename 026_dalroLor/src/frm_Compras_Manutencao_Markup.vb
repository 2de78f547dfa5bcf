' Declares a Windows Forms window whose constructor builds its controls and whose Dispose override
' releases the component container. Its fields hold a toolbar with navigation buttons, a filter
' panel, a data grid, labels, a context menu and a status bar, along with the search state. The
' grid has one checkbox column and text columns for codes, descriptions, costs, stock, sale values
' and markup values. The search state is made up of a DataSet and a BindingSource created with the
' form, an OLE DB adapter that starts unset, two flags that start False and two strings.
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.BD.Conexao
Imports Mivorio.Empresarial.Bibliotecas.Mivorio_Biblioteca
Imports Mivorio.Empresarial.Negocios

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Compras_Manutencao_Markup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The WithEvents controls below stay Nothing until InitializeComponent runs, so any setup code
    ''' that touches them must come after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Dispose still runs when disposing the container
        ' throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone; components is also Nothing if no component was ever added to a
            ' container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These are WithEvents fields, so handlers declared with Handles are attached or detached
    ''' whenever one of them is assigned.
    ''' </summary>
    Friend WithEvents pnl_Filtros_Pesquisa As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Nav_Bar As System.Windows.Forms.BindingNavigator
    Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Gerar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents sta_Info As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Pesquisa As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgv_Pesquisa As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lab_NF As System.Windows.Forms.Label
    Friend WithEvents txt_NotaFiscal As System.Windows.Forms.TextBox
    Friend WithEvents btn_NotaFiscal As System.Windows.Forms.Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lab_regra As System.Windows.Forms.Label
    Friend WithEvents lab_nota_confirma As System.Windows.Forms.Label
    Friend WithEvents lab_regra_valor As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents mnu_Popup As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Vincular_Produtos_Semelhantes As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' This is the only checkbox column; every other grid column holds text.
    ''' </summary>
    Friend WithEvents X_GERAR As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents CD_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_CUSTO_OPERACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_CUSTO_FINAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_CUSTO_MEDIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_DISPONIVEL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_VENDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_MINIMO_VENDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_ULTIMA_VENDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_MARKUP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_REGRA_MARKUP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_ATUALIZA_TBL_PREC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_EDITOU As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_ATUAL_VENDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ENTRADA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_REGRA_MARKUP_MINIMO As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' This field starts as Nothing until code assigns it.
    ''' </summary>
    Private Filtro_Importacao As String
    ''' <summary>
    ''' Both flags start as False for each new form instance.
    ''' </summary>
    Private X_Pesquisou As Boolean = False
    Private X_Atualiza_Tbl_Preco As Boolean = False

    ''' <summary>
    ''' Field initializers run before the constructor body, so this DataSet and the BindingSource
    ''' below already exist when InitializeComponent runs.
    ''' </summary>
    Private Ds_Pesquisa As New DataSet
    Private Bs_Pesquisa As New BindingSource()
    ''' <summary>
    ''' The adapter is Nothing until it is assigned, so code must create it before calling Fill or
    ''' Update on it.
    ''' </summary>
    Private Dt_Adapter As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' This field is public, so code outside the form can set it; it is Nothing until that happens.
    ''' </summary>
    Public listaCdEntrada As String

End Class
