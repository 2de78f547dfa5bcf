' Partial form class that declares the form's controls and its data-holding fields and handles
' disposal. A binding navigator carries add, save and delete buttons, and a separate toolbar
' button links tables. Text boxes, lookup buttons and labels cover a credit account, a debit
' account and a history entry, and a grid defines code and description columns for each. An ADODB
' recordset pair and a DataSet, BindingSource and OleDb adapter trio hold the data the form works
' with.
#Region "Imports"

Imports ADODB

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Tabela_Contabil
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so handlers can attach with Handles clauses, and Friend so code
    ''' elsewhere in the assembly can reach the controls.
    ''' </summary>
    Friend WithEvents cmb_Origem_Credito As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Navigator toolbar that holds the standard move and count items plus the custom add, save and
    ''' delete buttons declared below.
    ''' </summary>
    Friend WithEvents Nav_Bar As System.Windows.Forms.BindingNavigator
    Friend WithEvents BindingNavigatorAddNewItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Novo_Item As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Salvar_Item As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Excluir_Item As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_Historico As System.Windows.Forms.Label
    Friend WithEvents btn_Historico As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txt_Historico As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_Credito As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Credito As System.Windows.Forms.Button
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Credito As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_Debito As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Debito As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Debito As System.Windows.Forms.TextBox
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Grid columns carry both a code and a description for the credit account, the debit account
    ''' and the history.
    ''' </summary>
    Friend WithEvents CD_TABELA_CONTABIL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_SEQUENCIA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CONTA_CREDITO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CONTA_CREDITO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ORIGEM_CREDITO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CONTA_DEBITO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CONTA_DEBITO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ORIGEM_DEBITO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_HISTORICO_PADRAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_HISTORICO_PADRAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnVincularTabelaContabil As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' Both recordsets are created when the form instance is built, before the constructor body
    ''' runs.
    ''' </summary>
    Dim TbTabela As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset
    Dim Linha_Atual As Integer

#Region "Variaveis - Item"

    ''' <summary>
    ''' Item data flows from the adapter into this DataSet, and the BindingSource links it to the
    ''' bound controls.
    ''' </summary>
    Private Ds_Item As New DataSet
    Private Bs_Item As New BindingSource
    Private Dt_Adapter As OleDb.OleDbDataAdapter
    Private Calcular_Indice As String = String.Empty
    ''' <summary>
    ''' The bound of zero gives each array exactly one element.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

#End Region

    ''' <summary>
    ''' InitializeComponent must run first, because the controls above stay Nothing until it creates
    ''' them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Dispose still runs even if disposing the components
        ' throws.
        Try
            ' When disposing is False, the call comes from finalization and managed components are
            ' not touched, and components may be Nothing if nothing registered in the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
