' Defines the designer half of a Windows Forms window for entering data, made up of text boxes,
' labels, group boxes, buttons and status-strip labels. The constructor calls InitializeComponent
' when the form is created. Dispose releases the shared component container before handing off to
' the base form. The class also holds three ADODB recordsets and two one-element string arrays as
' private per-instance state, which the other partial declarations of the class share.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Materiais_Agrotoxicos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each field declared below starts as Nothing, so code that reads a control must run only
    ''' after InitializeComponent has been called here.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the component container
        ' throws, so the form's own resources are still released.
        Try
            ' When disposing is False the call comes from the finalizer, and managed objects must
            ' not be touched then. The Nothing test covers a form whose container was never
            ' created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form.Dispose releases the window handle and the child controls, and it
            ' always receives the same disposing flag.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets procedures attach to these controls with Handles clauses. Assigning a new
    ''' object to one of these fields detaches the handlers from the old control and attaches them
    ''' to the new one.
    ''' </summary>
    Friend WithEvents txt_Diagnostico As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txt_Cultura As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_Certificado As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txt_RegMinisterio As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txt_PrincipioAtivo As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_ClasseToxicologica As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_SubClassificacao As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_NrONU As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_NrRisco As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ed_Material As System.Windows.Forms.TextBox
    Friend WithEvents txt_Grupo_Embalagens As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents gr_Receituario As System.Windows.Forms.GroupBox
    Friend WithEvents gb_Livros As System.Windows.Forms.GroupBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents txt_Orientacoes_Manejo As System.Windows.Forms.TextBox
    Friend WithEvents btn_Detalhamento As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Detalhamento_Culturas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents txt_CodCultura As System.Windows.Forms.TextBox
    Friend WithEvents txt_Calda_Agua As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents btn_Cd_Cultura As System.Windows.Forms.Button
    Friend WithEvents txtCodigoAreaTratar As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoDiagnostico As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoCultura As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtCodigoDosagem As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    ''' <summary>
    ''' The short type names Label, Button and TextBox resolve through an import of
    ''' System.Windows.Forms, so these are the same types as the fully qualified declarations above.
    ''' </summary>
    Friend WithEvents Label36 As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents Label33 As Label
    Friend WithEvents Label32 As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents Label34 As Label
    Friend WithEvents btnModalidadeAplicacao As Button
    Friend WithEvents txtModalidade As TextBox
    Friend WithEvents Label38 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents txt_mip_mep As TextBox
    Friend WithEvents lbDescricaoModalidadeAplicacao As Label
    Friend WithEvents txtAgrotoxicoCidasc As TextBox
    Friend WithEvents lbAgrotoxicoCidasc As Label
    Friend WithEvents btn_codigoAgrotoxico As Button
    Friend WithEvents lblAgrotoxico As Label
    Friend WithEvents Label39 As Label
    Friend WithEvents txtObservacoes As TextBox

    ''' <summary>
    ''' Each form instance creates its own Recordset objects here. A new ADODB Recordset is closed
    ''' until it is opened, so reading fields before that fails.
    ''' </summary>
    Private TbSolicitacaoItens As New ADODB.Recordset
    Private TbSolicitacao_Total As New ADODB.Recordset
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' The (0) bound gives an array with exactly one element at index 0. Storing more values
    ''' requires a ReDim, and ReDim without Preserve clears what is stored.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String
End Class
