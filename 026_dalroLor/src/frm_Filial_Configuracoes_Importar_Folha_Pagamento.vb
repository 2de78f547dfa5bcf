' Declares the controls and state of a Windows Forms form: text boxes paired with labels and
' buttons, a toolbar button and a combo box, plus two ADODB recordsets, two one-slot string arrays
' and a Boolean flag. The constructor calls InitializeComponent, and Dispose releases the
' component container before handing off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Filial_Configuracoes_Importar_Folha_Pagamento
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txt_Conta_Credito As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_Debito As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Debito As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Debito As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_Texto As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_Gerencial As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Gerencial As System.Windows.Forms.Button
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Gerencial As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Centro_Custo As System.Windows.Forms.Label
    Friend WithEvents btn_Centro_Custo As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_Centro_Custo As System.Windows.Forms.TextBox
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmb_Custos_CP As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label

    ''' <summary>
    ''' Both recordsets are created at field initialization, so they exist as objects from
    ''' construction, before anything opens them.
    ''' </summary>
    Dim TbConfiguracao_Pedidos As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' With upper bound 0, each array holds exactly one element until it is resized with ReDim.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Every new instance starts with this flag False.
    ''' </summary>
    Dim validarFiliaisCarteiraPagamento As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally ensures MyBase.Dispose still runs if disposing the container throws.
        Try
            ' The container is disposed only on an explicit Dispose call with a non-null
            ' container; otherwise only the base call runs.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
