' A Windows Forms window split across partial class files, so the designer's control declarations
' sit apart from hand-written logic. It declares the panels, text boxes, labels, status strips and
' a detail grid with eight typed columns. It also holds three ADODB recordsets and a few integer
' state fields shared by the class's methods. The constructor builds the controls, and Dispose
' releases the component container before the base form cleans up.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmProjecaoCustosReceitas
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form's Dispose still runs even if releasing the
        ' components throws.
        Try
            ' When disposing is False the call comes from the finalizer, so only the base cleanup
            ' runs. components stays Nothing when no container-hosted component was ever added,
            ' hence the check.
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
    ''' With WithEvents, methods in any part of this partial class can attach to these controls
    ''' through Handles clauses. Friend lets other code in the same assembly reach them.
    ''' </summary>
    Friend WithEvents Panel20 As System.Windows.Forms.Panel
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents txtContaGerencial As System.Windows.Forms.TextBox
    Friend WithEvents btnContaGerencial As System.Windows.Forms.Button
    Friend WithEvents lblContaGerencial As System.Windows.Forms.Label
    Friend WithEvents Panel21 As System.Windows.Forms.Panel
    Friend WithEvents txtItem As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblDtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblUsuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblDtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel7 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblUsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents dgv_Detalhamento As System.Windows.Forms.DataGridView
    Friend WithEvents stStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents StatusStrip2 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents edTotalVlDesdobrado As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents edTotalQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents lblColaborador As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_GerarDesdobramentoOrigem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents edTotalDesdobramento As System.Windows.Forms.TextBox
    ''' <summary>
    ''' These column fields belong to dgv_Detalhamento, so code can refer to a column by field
    ''' instead of by index or name string.
    ''' </summary>
    Friend WithEvents CD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CENTRO_CUSTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CENTRO_CUSTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CONTA_GERENCIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CONTA_GERENCIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_PERCENTUAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_CUSTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtVlCusto As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label

    ''' <summary>
    ''' Each recordset is created as soon as the form object is, before the constructor body runs,
    ''' so none of them is ever Nothing.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    Private TbDesdobramento As New ADODB.Recordset
    Private TbDesdobramentoTotal As New ADODB.Recordset

    ''' <summary>
    ''' At class level, Dim fields are Private. Linha_Atual starts at Integer's default of 0, and
    ''' NumeroCasasDecimaisPrCusto starts at 2 until code changes it.
    ''' </summary>
    Dim NumeroCasasDecimaisPrCusto As Integer = 2
    Dim Linha_Atual As Integer
    Dim CodigoItem As Integer = 0

    ''' <summary>
    ''' Field initializers run before InitializeComponent, so the recordsets already exist when the
    ''' controls are built.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
