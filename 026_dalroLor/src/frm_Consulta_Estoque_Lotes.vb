' Declares the controls and private state of a Windows Forms window for querying stock by lot. It
' has a BindingNavigator toolbar, filter fields for company, branch, product and lot with their
' lookup buttons and labels, two combo boxes, and a grid with fifteen text columns for lot data.
' Every control is declared WithEvents, so methods can attach to its events through Handles
' clauses. The form holds an ADODB Recordset, two DataSet and BindingSource pairs, and three
' scalar fields, all created with the form instance. The constructor only calls
' InitializeComponent, and Dispose releases the component container before the base form.
Imports ADODB
Imports Mivorio.Empresarial.Entities
Imports dalroLor.Global_Utilitarios
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports Mivorio.Empresarial.IntegracaoBigData.Model
Imports nMivorio.ServicosBancarios

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Consulta_Estoque_Lotes
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The count, move and position items act on records only when they are assigned to nav_Bar's
    ''' navigation properties and nav_Bar has a BindingSource.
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
    Friend WithEvents nav_Bar As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Limpar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_MultiSelecao As System.Windows.Forms.ToolStripButton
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
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents gb_Filtro As System.Windows.Forms.GroupBox
    Friend WithEvents pnl_Titulos As System.Windows.Forms.Panel
    Friend WithEvents tab_Filiais As System.Windows.Forms.TabPage
    Friend WithEvents tab_Titulos As System.Windows.Forms.TabControl
    ''' <summary>
    ''' The fifteen column fields declared below belong to this grid, and their names show the lot
    ''' fields each one displays.
    ''' </summary>
    Friend WithEvents dgv_Estoque As System.Windows.Forms.DataGridView
    Friend WithEvents lbl_Produto As System.Windows.Forms.Label
    Friend WithEvents btn_Produto As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_Produto As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents cmb_Sem_Estoque As System.Windows.Forms.ComboBox
    Friend WithEvents btn_Estoque_Fracionado As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmb_Filtro_Produto_Lote As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Empresa As System.Windows.Forms.Label
    Friend WithEvents btn_Empresa As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_Empresa As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_Filial As System.Windows.Forms.TextBox
    Friend WithEvents CD_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_LOTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_LOTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_FABRICACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_VENCIMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_MINIMO_VENDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_LOTE_ORIGINAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_FORNECEDOR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_VENDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_SAFRA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_SAFRA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_ESPECIE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_PENEIRA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CERTIFICADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lbl_Lote As System.Windows.Forms.Label
    Friend WithEvents btn_Lote As System.Windows.Forms.Button
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txt_Lote As System.Windows.Forms.TextBox

    ''' <summary>
    ''' A new ADODB Recordset is closed when the form is constructed, so it must be opened before
    ''' any of its fields are read.
    ''' </summary>
    Private TbPermissoes As New Recordset
    ''' <summary>
    ''' The branch and company results each have their own DataSet, so filling one leaves the
    ''' other's tables unchanged.
    ''' </summary>
    Private Ds_Estoque_Filiais As New DataSet
    Private Ds_Estoque_Empresas As New DataSet
    ''' <summary>
    ''' Until assigned, this Long is 0 and the two String fields below are Nothing; VB's = treats
    ''' Nothing as equal to "", but calling a member such as Length on them throws.
    ''' </summary>
    Private Cod_Tipo_Empresa As Long
    Private Cod_Fracionado As String
    Private frm_Chamou_Local As String
    ''' <summary>
    ''' At class level Dim declares Private fields, so these BindingSources have the same scope as
    ''' the fields above, and they start with no DataSource.
    ''' </summary>
    Dim Bs_Estoque_Filiais As New BindingSource
    Dim Bs_Estoque_Empresas As New BindingSource

    ''' <summary>
    ''' Field initializers run before this body, so the DataSets and BindingSources already exist
    ''' when InitializeComponent is called.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally ensures MyBase.Dispose runs even if disposing the container throws, so the
        ' base form's resources are still released.
        Try
            ' The container is disposed only on an explicit Dispose call, where disposing is True
            ' and not during finalization, and only if it was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
