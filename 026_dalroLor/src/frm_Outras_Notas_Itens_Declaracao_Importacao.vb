' Windows Forms dialog class, in its designer-maintained half, that declares the controls of an
' import-declaration item screen along with a few form-level fields. The constructor runs
' InitializeComponent first, so every WithEvents control exists before any other code touches it.
' Dispose releases the designer's component container and then hands off to the base Form. The two
' ADODB recordsets, the current-row index and the one-slot string arrays hold state shared by the
' form's other members.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Outras_Notas_Itens_Declaracao_Importacao
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally guarantees the base Form is disposed even if releasing the component
        ' container throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone; a Nothing container means no components were registered.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses, and Friend
    ''' exposes the controls to other code in the same assembly.
    ''' </summary>
    Friend WithEvents ed_Item As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Dados_Importacao As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Dados_Importacao_Adicao As System.Windows.Forms.ToolStripMenuItem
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
    Friend WithEvents cmb_Forma_Importacao As System.Windows.Forms.ComboBox
    Friend WithEvents txt_Vl_AFRMM As System.Windows.Forms.TextBox
    Friend WithEvents cmb_Via_Transporte_Internacional As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    ''' <summary>
    ''' Grid columns are declared as form fields so code can refer to each column by its field name
    ''' rather than by index.
    ''' </summary>
    Friend WithEvents CD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO_DI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_REGISTRO_DI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_LOCAL_DESEMBARACO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_UF_DESEMBARACO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_DESEMBARACO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_EXPORTADOR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_ADICIONAL_FRETE_RENOVACAO_MARINHA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txt_Adquirente_Encomendante As System.Windows.Forms.TextBox
    Friend WithEvents btn_Entidade As System.Windows.Forms.Button
    Friend WithEvents lbl_Adquirente_Encomendante As System.Windows.Forms.Label
    Friend WithEvents lab_Adquirente_Encomendante As System.Windows.Forms.Label
    Friend WithEvents btn_Adquirente_Encomendante As System.Windows.Forms.Button
    Friend WithEvents txt_NrDeclaracao As TextBox
    Friend WithEvents lab_NrOrdemCompra As Label

    '#Region "Variaveis Globais"
    Dim TbImportacao As New ADODB.Recordset
    ''' <summary>
    ''' Each form instance creates its own recordset objects at construction time; they start closed
    ''' and hold no rows until opened.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Declaring with (0) gives an array of exactly one element at index 0; holding more values
    ''' requires a ReDim.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    '#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
