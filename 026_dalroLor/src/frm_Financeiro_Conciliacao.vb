' Holds the designer half of a Windows Forms form. It declares each toolbar button, filter input,
' checkbox, summary label and grid column as a WithEvents field, so event handlers elsewhere in
' the partial class can attach to them through Handles clauses. It also holds a few data fields
' that the whole class shares. The constructor has to run InitializeComponent before any control
' is used, because these fields stay Nothing until then. Dispose releases the designer's component
' container and then chains to the base Form so the window and its child controls are freed.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports ADODB
Imports Mivorio.Empresarial.Entities
Imports nMivorio.Conexao
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas.Tipos

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Financeiro_Conciliacao
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These items follow the standard BindingNavigator layout: a count label, first and previous
    ''' buttons, a position box, then next and last buttons. They sit inside nav_Bar and only move a
    ''' record position when the navigator has a BindingSource assigned.
    ''' </summary>
    Friend WithEvents BindingNavigatorCountItem As ToolStripLabel
    Friend WithEvents BindingNavigatorMoveFirstItem As ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As ToolStripSeparator
    Friend WithEvents nav_Bar As BindingNavigator
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents btn_Ajuda As ToolStripButton
    Friend WithEvents btn_Pesquisar As ToolStripButton
    Friend WithEvents btn_Limpar As ToolStripButton
    Friend WithEvents btn_Conciliar As ToolStripButton
    Friend WithEvents separador1 As ToolStripSeparator
    Friend WithEvents ToolStripButton1 As ToolStripButton
    Friend WithEvents ToolStripButton2 As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripTextBox1 As ToolStripTextBox
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripButton3 As ToolStripButton
    Friend WithEvents ToolStripButton4 As ToolStripButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents btn_Sair As ToolStripButton
    ''' <summary>
    ''' Most filter inputs come as a set of a Label, a lookup Button, a caption Label and a TextBox,
    ''' for company, branch, entity, current account and group. The start and end dates are plain
    ''' TextBoxes with no lookup button.
    ''' </summary>
    Friend WithEvents gb_Filtro As GroupBox
    Friend WithEvents lbl_Entidade As Label
    Friend WithEvents btn_Entidade As Button
    Friend WithEvents Label8 As Label
    Friend WithEvents txt_Entidade As TextBox
    Friend WithEvents lbl_Filial As Label
    Friend WithEvents btn_Filial As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents txt_Filial As TextBox
    Friend WithEvents lbl_Empresa As Label
    Friend WithEvents btn_Empresa As Button
    Friend WithEvents Label6 As Label
    Friend WithEvents txt_Empresa As TextBox
    Friend WithEvents txt_DtInicial As TextBox
    Friend WithEvents txt_DtFinal As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents lbl_Conta_Corrente As Label
    Friend WithEvents btn_Conta_Corrente As Button
    Friend WithEvents Label9 As Label
    Friend WithEvents txt_Conta_Corrente As TextBox
    Friend WithEvents grb_Filtro_Lancamentos As GroupBox
    Friend WithEvents txt_DtConciliacao As TextBox
    Friend WithEvents lab_DtColetiva As Label
    Friend WithEvents btn_Todos As ToolStripButton
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents lbl_Grupo As Label
    Friend WithEvents btn_Grupo As Button
    Friend WithEvents lab_Grupo As Label
    Friend WithEvents txt_Grupo As TextBox
    ''' <summary>
    ''' The X_ checkboxes choose which kinds of records take part. X_Tudo sits with them, but how it
    ''' relates to the other boxes is decided by handlers, not by these declarations.
    ''' </summary>
    Friend WithEvents X_Transferencia_DB As CheckBox
    Friend WithEvents X_Titulos_CP As CheckBox
    Friend WithEvents X_LancDiario_Entrada As CheckBox
    Friend WithEvents X_LancDiario_Saida As CheckBox
    Friend WithEvents X_Titulos_CR As CheckBox
    Friend WithEvents X_Tudo As CheckBox
    Friend WithEvents btn_Imprimir As ToolStripButton
    Friend WithEvents btn_Desconciliar As ToolStripButton
    Friend WithEvents btn_Nenhum As ToolStripButton
    Friend WithEvents Label24 As Label
    Friend WithEvents cmb_Filtro As ComboBox
    Friend WithEvents X_Transferencia_CR As CheckBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents pnl_Titulos As Panel
    Friend WithEvents tab_Titulos As TabControl
    Friend WithEvents tab_Titulos_Baixados As TabPage
    Friend WithEvents dgv_Lancamentos As DataGridView
    Friend WithEvents Label19 As Label
    Friend WithEvents lbl_VlExtrato As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents lbl_VlConciliar_Restante As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents lbl_VlConciliado As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents lbl_VlConciliar As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lbl_NrDocumentos As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents lbl_VlSaldo As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents lbl_VlPesquisado As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txt_NrCheque As TextBox
    ''' <summary>
    ''' Grid columns are declared in the order they display. X_CONCILIAR is the only checkbox
    ''' column, and all the others are text columns named like upper-case database fields.
    ''' </summary>
    Friend WithEvents X_CONCILIAR As DataGridViewCheckBoxColumn
    Friend WithEvents DS_ORIGEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_LANCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents NR_PARCELA As DataGridViewTextBoxColumn
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_ENTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents DT_LANCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_LANCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents NR_CHEQUE As DataGridViewTextBoxColumn
    Friend WithEvents DT_CONCILIACAO As DataGridViewTextBoxColumn
    Friend WithEvents DS_USUARIO_CONCILIACAO As DataGridViewTextBoxColumn
    Friend WithEvents CD_CONTA_CONTABIL As DataGridViewTextBoxColumn
    Friend WithEvents DS_CONTA_CONTABIL As DataGridViewTextBoxColumn
    Friend WithEvents X_Cheques As CheckBox

    ''' <summary>
    ''' The fields below have no WithEvents, so none of their events are handled by name. The
    ''' Recordset, DataSet and BindingSource are created along with the form, while the adapter
    ''' stays Nothing until something assigns it.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    Dim Ds_Lancamentos As New DataSet
    Dim Bs_Lancamentos As New BindingSource
    Dim Dt_Adapter As OleDbDataAdapter

    ''' <summary>
    ''' As a Byte, Usa_Controle_Conta_Corrente holds only 0 to 255 and starts at 0 until it is set.
    ''' </summary>
    Dim Usa_Controle_Conta_Corrente As Byte

    ''' <summary>
    ''' The designer code builds every control in InitializeComponent. Any setup added to this
    ''' constructor must come after that call, or it would find the control fields still Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes MyBase.Dispose run even if disposing the container throws, so the
        ' form's own handle is still released.
        Try
            ' When disposing is False, the call comes from finalization, and managed objects such
            ' as the container must be left alone. components is also Nothing when the designer
            ' created no component that needs it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
