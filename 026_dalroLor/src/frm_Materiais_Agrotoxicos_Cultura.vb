' Partial Windows Forms class that declares this form's controls and its shared data fields. The
' controls are text boxes, labels, buttons, a combo box, grid columns, a status strip with date
' and user slots, and a scroll panel. It also declares three ADODB recordsets and fields for a
' current row index and two string arrays. The constructor only runs InitializeComponent. Dispose
' releases the component container before handing off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Materiais_Agrotoxicos_Cultura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Setup that depends on the controls must come after this call, since InitializeComponent is
    ''' the constructor's only step.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base form's Dispose run even if releasing the container throws.
        Try
            ' The container is released only on explicit disposal, not during finalization. It is
            ' also skipped when no component was ever added, because components is then Nothing.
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
    ''' WithEvents lets Handles clauses bind to these controls. Assigning a new instance to one of
    ''' these fields moves its handlers to that instance.
    ''' </summary>
    Friend WithEvents txt_Diagnostico As Global.System.Windows.Forms.TextBox
    Friend WithEvents Label5 As Global.System.Windows.Forms.Label
    Friend WithEvents CD_ITEM As Global.System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CULTURA As Global.System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents stb_Usuarios As Global.System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As Global.System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As Global.System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As Global.System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As Global.System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As Global.System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As Global.System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As Global.System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As Global.System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btn_Historico_Alteracoes As Global.System.Windows.Forms.ToolStripButton
    Friend WithEvents txt_Calda_Agua As Global.System.Windows.Forms.TextBox
    Friend WithEvents Label26 As Global.System.Windows.Forms.Label
    Friend WithEvents cmb_Gera_Area_Tratar As Global.System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As Global.System.Windows.Forms.Label
    Friend WithEvents btn_Cd_Cultura As Global.System.Windows.Forms.Button
    Friend WithEvents txt_CodCultura As Global.System.Windows.Forms.TextBox
    Friend WithEvents txtCodigoAreaTratar As Global.System.Windows.Forms.TextBox
    Friend WithEvents Label28 As Global.System.Windows.Forms.Label
    Friend WithEvents txtCodigoDiagnostico As Global.System.Windows.Forms.TextBox
    Friend WithEvents Label27 As Global.System.Windows.Forms.Label
    Friend WithEvents txtCodigoCultura As Global.System.Windows.Forms.TextBox
    Friend WithEvents Label9 As Global.System.Windows.Forms.Label
    Friend WithEvents txtCodigoDosagem As Global.System.Windows.Forms.TextBox
    Friend WithEvents Label30 As Global.System.Windows.Forms.Label
    Friend WithEvents Label31 As Global.System.Windows.Forms.Label
    Friend WithEvents Label32 As Global.System.Windows.Forms.Label
    Friend WithEvents Label33 As Global.System.Windows.Forms.Label
    Friend WithEvents Label35 As Global.System.Windows.Forms.Label
    Friend WithEvents Label34 As Global.System.Windows.Forms.Label
    Friend WithEvents lbDescricaoModalidadeAplicacao As Label
    Friend WithEvents btnModalidadeAplicacao As Button
    Friend WithEvents txtModalidade As TextBox
    Friend WithEvents Label38 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents txt_mip_mep As TextBox
    Friend WithEvents PnlScroll As Panel

    ''' <summary>
    ''' Each recordset is created by New when the form is constructed. It exists unopened from then
    ''' on and is shared by every method of the form.
    ''' </summary>
    Dim TbSolicitacaoItens As New ADODB.Recordset  'Itens dos Pedido de materiais
    Dim TbSolicitacao_Total As New ADODB.Recordset 'Consultar total dos itens de pedidos
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' An Integer field, so it starts at 0 until code assigns it.
    ''' </summary>
    Private Linha_Atual As Integer
    ''' <summary>
    ''' Both arrays are declared with upper bound 0, so each holds one element, Nothing at first.
    ''' Storing more values needs a ReDim first.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

End Class
