' Declares the controls and form-level state of a window for filtering cheques and printing them
' in a batch. The filters are ranges of document number, value, issue date and "bom para" date,
' plus company, branch, entity and current account. Matching cheques appear in a grid with a tick
' column, beside labels for totals and a toolbar whose print dropdown offers cheques or a cheque
' copy. The constructor builds the controls through InitializeComponent, and Dispose releases the
' components container before the base form's cleanup.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Financeiro_Cheques_Impressao_Coletiva
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Field initializers marked New, such as the recordset and dataset below, run before this
    ''' body, so they already exist when InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base form's Dispose run even if releasing the components
        ' container throws.
        Try
            ' When disposing is False (the finalizer path), managed components are left alone. The
            ' Nothing check covers a form that never created a components container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs last in every case, so the base class always gets its own cleanup with the same
            ' disposing flag.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Standard BindingNavigator parts (count label, move buttons, position box, separators),
    ''' placed on nav_Bar below.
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
    ''' nav_Bar hosts the navigator items above and the form's own action buttons: help, search,
    ''' clear, select all, select none, print and exit.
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
    Friend WithEvents gb_Filtro As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The initial and final document numbers form a range filter, as do the value fields and the
    ''' two pairs of date fields further down.
    ''' </summary>
    Friend WithEvents txt_NrDocumento_Inicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_NrDocumento_Final As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbl_Entidade As System.Windows.Forms.Label
    Friend WithEvents btn_Entidade As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    ''' <summary>
    ''' Entity, branch, company and current account each follow the same pattern: a code text box, a
    ''' lookup button and a label.
    ''' </summary>
    Friend WithEvents txt_Entidade As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_Filial As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Empresa As System.Windows.Forms.Label
    Friend WithEvents btn_Empresa As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_Empresa As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Lower and upper bounds of the cheque value filter.
    ''' </summary>
    Friend WithEvents txt_VlInicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_VlFinal As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_DtInicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtFinal As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents pnl_Titulos As System.Windows.Forms.Panel
    Friend WithEvents tab_Contas_AReceber As System.Windows.Forms.TabPage
    Friend WithEvents tab_Titulos As System.Windows.Forms.TabControl
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Todos As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Nenhum As System.Windows.Forms.ToolStripButton
    Friend WithEvents gb_Titulos As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' lbl_NrDocumentos, lbl_VlGerar and lbl_VlPesquisado are the total labels in gb_Titulos, next
    ''' to their caption labels.
    ''' </summary>
    Friend WithEvents lbl_NrDocumentos As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lbl_VlGerar As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lbl_VlPesquisado As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    ''' <summary>
    ''' Grid of found cheques. Its columns run from CD_LANCAMENTO to X_GERAR below.
    ''' </summary>
    Friend WithEvents dgv_Titulos As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Date range on the "bom para" date, separate from the issue date range in txt_DtInicial and
    ''' txt_DtFinal.
    ''' </summary>
    Friend WithEvents txt_DtInicial_BomPara As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtFinal_BomPara As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lbl_Conta_Corrente As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Corrente As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Corrente As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A dropdown button, not a plain button, so printing is chosen through mnu_Cheques or
    ''' mnu_Copia_Cheque.
    ''' </summary>
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnu_Cheques As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Copia_Cheque As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CD_LANCAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_BOMPARA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ENTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_ENTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_CHEQUE As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' The only checkbox column, and the only one the user ticks to mark a cheque.
    ''' </summary>
    Friend WithEvents X_GERAR As System.Windows.Forms.DataGridViewCheckBoxColumn

    ''' <summary>
    ''' Created at construction but not opened, so it holds no rows until something opens it.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset

    '##################################################################################
    '# Geração do DataTable dos Títulos Selecionados
    Private Ds_Titulos As New DataSet
    ''' <summary>
    ''' Created empty. It has no data until a DataSource is assigned.
    ''' </summary>
    Private Bs_Titulos As New BindingSource
    '###############################################################################################################
    Private Dt_Adapter As System.Data.OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Also Nothing until assigned, unlike the eagerly created Ds_Titulos and Bs_Titulos.
    ''' </summary>
    Private Ds_Tabela As DataTable
    '###############################################################################################################
    '# PONTEIRO DO DATATABLE DO GRID
    Private Linha_Atual As Integer
    '###############################################################################################################
    '# Controle de Conta Corrente
    Private Usa_Controle_Conta_Corrente As Byte
End Class
