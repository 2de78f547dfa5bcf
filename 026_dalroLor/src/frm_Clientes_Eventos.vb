' Holds the field and disposal half of a Windows Forms form for an event record tied to a contact.
' It declares the form's controls: text boxes paired with lookup buttons and labels, a priority
' combo box, toolbar buttons, a status strip and a six-column detail grid. It also declares
' form-level state: ADODB recordsets, one-element string arrays, integer counters and three
' permission flags. The constructor only calls InitializeComponent, and Dispose releases the
' components container before the base form.
Imports ADODB

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Clientes_Eventos
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the controls WithEvents lets Handles clauses in this class bind event handlers to
    ''' them, and Friend access exposes them to other code in the same assembly.
    ''' </summary>
    Friend WithEvents txt_Contato As System.Windows.Forms.TextBox
    Friend WithEvents txt_Contato_Digitado As System.Windows.Forms.TextBox
    Friend WithEvents btn_Contato As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txt_OBJ As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Status_Evento As System.Windows.Forms.Label
    Friend WithEvents txt_Origem_Evento As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Origem As System.Windows.Forms.Label
    Friend WithEvents btn_Origem_Evento As System.Windows.Forms.Button
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txt_Tipo_Evento As System.Windows.Forms.TextBox
    Friend WithEvents btn_Tipo_Evento As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txt_Status_Evento As System.Windows.Forms.TextBox
    Friend WithEvents btn_Status_Evento As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmb_Prioridade As System.Windows.Forms.ComboBox
    Friend WithEvents txt_Hora_Termino As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_Hora_Inicio As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_DtEvento As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txt_Codigo As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btn_Detalhamento As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents btn_Pedido As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Orcamento As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Ordem_Servico As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Gerar_Anotacao_Agenda As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents st_Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    ''' <summary>
    ''' The six column fields below are the columns of this grid.
    ''' </summary>
    Friend WithEvents dgv_Detalhamento As System.Windows.Forms.DataGridView
    Friend WithEvents DT_EVENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_EVENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_LOGIN_USUARIO_EVENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_OBJETIVO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_PRIORIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_TIPO_EVENTOS As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' As New creates each recordset when the form is constructed, so none is Nothing, but nothing
    ''' here opens them.
    ''' </summary>
    Private TbClientes_VendedoresItens As New ADODB.Recordset
    Private TbClientes_Vendedores_Total As New ADODB.Recordset
    Private TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Integer fields start at 0 until code assigns them.
    ''' </summary>
    Private Linha_Atual As Integer
    Private TbEntidadeEvento As New ADODB.Recordset

    ''' <summary>
    ''' An upper bound of 0 gives each array exactly one element, so code that stores more values
    ''' must ReDim it first.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    Private iTopRow As Integer

    ''' <summary>
    ''' These flags start True, so anything that checks them allows the action until code sets a
    ''' flag to False.
    ''' </summary>
    Private X_Permite_Gerar_Orcamento As Boolean = True
    Private X_Permite_Gerar_Pedido As Boolean = True
    Private X_Permite_Gerar_Ordem As Boolean = True

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally runs the base Dispose even if releasing the components throws.
        Try
            ' When disposing is False, managed objects are left alone, and components can be
            ' Nothing if no container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
