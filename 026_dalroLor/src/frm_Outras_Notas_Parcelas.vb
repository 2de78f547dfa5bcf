' Declares a Windows Forms dialog with controls for an installment's number, value and due date, a
' three-column grid (NR_PARCELA, DT_VENCIMENTO, VL_PARCELA), and a status strip pairing creation
' and update dates and users with their captions. It also holds form-level state: three ADODB
' recordsets, a current-row index, a string value and two one-element string arrays. Construction
' builds the controls through InitializeComponent, and Dispose releases the component container
' before the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Outras_Notas_Parcelas
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txt_VlParcela As System.Windows.Forms.TextBox
    Friend WithEvents ed_NrParcela As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dgv_Detalhamento As System.Windows.Forms.DataGridView
    Friend WithEvents NR_PARCELA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_VENCIMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_PARCELA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ed_VlLancamento As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents dtp_Vencimento As System.Windows.Forms.DateTimePicker
    Friend WithEvents btn_Excluir_Multiplo As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' Each recordset is created with New when the form is constructed, so these fields start as
    ''' objects rather than Nothing.
    ''' </summary>
    Dim TbNotaEmitidaParcelas As New ADODB.Recordset
    Dim TbNotaEmitida_Total As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset
    Dim Linha_Atual As Integer
    Dim Vl_Parcela_Localizada As String
    ''' <summary>
    ''' An upper bound of 0 gives each array exactly one element, index 0, until it is resized.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' InitializeComponent creates the WithEvents controls, so any control access must come after
    ''' this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if components.Dispose throws.
        Try
            ' Nothing is disposed here when disposing is False or when no component container
            ' exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
