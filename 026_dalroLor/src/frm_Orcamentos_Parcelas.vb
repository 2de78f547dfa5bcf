' Partial Windows Forms class that declares the form's text boxes, labels, status-strip labels and
' toolbar buttons, along with three ADO recordsets and a few state fields. Disposal releases the
' designer's component container before the base form is disposed, and the constructor runs
' InitializeComponent to build the controls.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Orcamentos_Parcelas
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form is disposed even if releasing the components
        ' throws.
        Try
            ' Components are released only on an explicit Dispose call, not during finalization,
            ' and only when the container exists.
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
    ''' WithEvents lets event handlers bind to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents txt_VlParcela As System.Windows.Forms.TextBox
    Friend WithEvents ed_NrParcela As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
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
    Friend WithEvents btn_Excluir_Multiplo As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' Each recordset is instantiated along with the form, but none is opened here.
    ''' </summary>
    Private TbOrcamentoParcelas As New ADODB.Recordset
    Private TbOrcamento_Total As New ADODB.Recordset
    Private TbPermissoes As New ADODB.Recordset

    Private Linha_Atual As Integer
    Private Vl_Parcela_Localizada As String
    Private frm_Chamou_Parcelas As String

    Private Vl_Minimo_Parcela As String = ""

    ''' <summary>
    ''' Both arrays start with an upper bound of 0, so each holds a single element until it is
    ''' resized.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
