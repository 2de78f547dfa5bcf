' Declares the controls and per-instance state of a Windows Forms window, split across partial
' class files. The window has a filter group of text boxes with lookup buttons, a toolbar with
' record navigation and action buttons, a value text box, and total labels. It also has two grids,
' each with its own DataSet, BindingSource and OleDbDataAdapter. The constructor builds the
' controls, and Dispose releases the designer container before the base form.
Imports ADODB
Imports System.Data.OleDb
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Rateio_Custos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Field initializers run first, then InitializeComponent. Fields declared without New, such as
    ''' every WithEvents control, hold Nothing until something assigns them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form dispose even if releasing the container throws.
        Try
            ' AndAlso short-circuits, so a form whose container was never created skips the call
            ' instead of raising NullReferenceException.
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
    ''' These toolbar items make up the record navigator; nav_Bar owns them once they are added to
    ''' it.
    ''' </summary>
    Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' A BindingNavigator only moves through whichever BindingSource is set as its BindingSource;
    ''' none is assigned in this file.
    ''' </summary>
    Friend WithEvents nav_Bar As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Limpar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' The filter inputs are plain TextBoxes, so the start and end document numbers and dates
    ''' arrive as text. Any range check or conversion has to happen where they are read.
    ''' </summary>
    Friend WithEvents gb_Filtro As System.Windows.Forms.GroupBox
    Friend WithEvents txt_NrDocumento_Inicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_NrDocumento_Final As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbl_Entidade As System.Windows.Forms.Label
    Friend WithEvents btn_Entidade As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_Entidade As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_Filial As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Empresa As System.Windows.Forms.Label
    Friend WithEvents btn_Empresa As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_Empresa As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtInicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtFinal As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents tab_Notas_Fiscais As System.Windows.Forms.TabPage
    Friend WithEvents tab_Notas As System.Windows.Forms.TabControl
    ''' <summary>
    ''' These three toolbar buttons are WithEvents fields, so Handles clauses in the partial class
    ''' can bind their Click events.
    ''' </summary>
    Friend WithEvents btn_Ratear As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Todos As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Nenhum As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' This first grid and the second grid below are separate controls, each with its own data
    ''' objects declared further down.
    ''' </summary>
    Friend WithEvents dgv_Notas As System.Windows.Forms.DataGridView
    Friend WithEvents Label36 As Label
    Friend WithEvents txt_VlRatear As TextBox
    Friend WithEvents gb_Titulos As GroupBox
    Friend WithEvents dgv_Notas_Selecionadas As DataGridView
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lbl_VlTotal_Selecionado As Label
    Friend WithEvents lbl_NrDocumentos As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents lbl_NrQuantidade As Label
    ''' <summary>
    ''' These named columns, down to VL_RATEADO, are declared WithEvents so code can refer to a grid
    ''' column directly rather than looking it up by name.
    ''' </summary>
    Friend WithEvents CD_ENTRADA As DataGridViewTextBoxColumn
    Friend WithEvents CD_FILIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_ORIGEM As DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO As DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_ENTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents DS_ENTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents NR_ITENS As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As DataGridViewTextBoxColumn
    Friend WithEvents VL_RATEADO As DataGridViewTextBoxColumn

    ''' <summary>
    ''' This ADODB Recordset is created per form instance, independently of the OleDb objects below,
    ''' and starts closed.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' The DataSet, BindingSource and adapter work as a set: the adapter fills the DataSet, and the
    ''' BindingSource exposes a table of it to a grid.
    ''' </summary>
    Private Ds_Notas As New DataSet
    Private Bs_Notas As New BindingSource
    ''' <summary>
    ''' This adapter has no New, so it stays Nothing until code creates it; calling Fill or Update
    ''' first raises NullReferenceException.
    ''' </summary>
    Private Dt_Adapter_Notas As OleDbDataAdapter
    ''' <summary>
    ''' This is a second, independent set for the other grid, so changes to one DataSet do not reach
    ''' the other.
    ''' </summary>
    Private Ds_Notas_Selecionadas As New DataSet
    Private Bs_Notas_Selecionadas As New BindingSource
    Private Dt_Adapter_Notas_Selecionadas As OleDbDataAdapter

    ''' <summary>
    ''' Both repository fields start as Nothing and must be assigned before use.
    ''' </summary>
    Private _outrasNotasRepositorio As Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas.OutrasNotasRepositorio
    Private _contabilidadeRepositorio As Mivorio.Empresarial.Repositorio.Contabilidade.ContabilidadeRepositorio

    ''' <summary>
    ''' Visual Basic runs this initializer once per form instance, before InitializeComponent. The
    ''' value is stored as Object, so any arithmetic or formatting that uses it needs a conversion.
    ''' </summary>
    Private numeroCasasDecimais As Object = Funcoes.ObterNumeroCasasDecimaisValorUnitario()
    ''' <summary>
    ''' The Integer starts at 0 and is never set in this file.
    ''' </summary>
    Private Linha_Atual As Integer
End Class
