' Windows Forms window whose declared controls include text boxes, labels, a combo box,
' status-strip labels and toolbar and menu buttons for a cheque record, its amount written in
' words, a write-off date and a transfer bank account. It holds two ADODB recordsets, default
' account and history codes with their descriptions, a few behaviour flags, and two string arrays
' for current and previous data. The constructor builds the controls through InitializeComponent,
' and Dispose releases the component container before the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Financeiro_Cheques_Emitidos
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the component container throws.
        Try
            ' Components are released only when disposing is True, meaning an explicit Dispose
            ' call rather than finalization, and only if a container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form then releases its window handle and child controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses attach to these controls' events, and assigning
    ''' a new instance to a field moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents lbl_ValorExtenso As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txt_Utilizacao As System.Windows.Forms.TextBox
    Friend WithEvents btn_Copia_Cheque As System.Windows.Forms.ToolStripButton
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txt_Codigo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Cod As System.Windows.Forms.Label
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Detalhamento As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Movimentacao As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txt_DtBaixa As System.Windows.Forms.TextBox
    Friend WithEvents lab_DtBaixa As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmb_Baixado As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Conta_Corrente_Transferencia As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Corrente_Transferencia As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Corrente_Transferencia As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Cheque_Vinculado_Baixa As System.Windows.Forms.Label
    Friend WithEvents mnu_Cheques As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Copia_Cheques As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Both recordsets are created by field initializers, so they already exist before the
    ''' constructor calls InitializeComponent.
    ''' </summary>
    Private TbChequeEmitidos As New ADODB.Recordset
    Private TbPermissoes As New ADODB.Recordset
    '----------------------------------------------------

    Private frm_Detalhamento As String

    Private Usa_Controle_Conta_Corrente As Byte

    ''' <summary>
    ''' These settings start as "" rather than Nothing, so comparing or concatenating them needs no
    ''' null check before they are loaded.
    ''' </summary>
    Private X_Obrigatorio_CC_TRF As Boolean = False
    Private Cod_Conta_Corrente_Padrao As String = ""
    Private Ds_Conta_Corrente_Padrao As String = ""
    Private Cod_Conta_Corrente_TRF_Padrao As String = ""
    Private Ds_Conta_Corrente_TRF_Padrao As String = ""

    Private Cod_Historio_Padrao As String = ""
    Private Ds_Historio_Padrao As String = ""
    '----------------------------------------------------

    Private X_Copiar_Observacoes_Titulo_Baixa_Cheque As Boolean = False
    '----------------------------------------------------

    Private X_Permite_Exclusao_Cheque_Vinculado_Baixa As Boolean = True

    ''' <summary>
    ''' New String(0) {} has upper bound 0, so each array starts with one element holding Nothing,
    ''' not with zero elements.
    ''' </summary>
    Private Vetor_Dados_Atual() As String = New String(0) {}
    Private Vetor_Dados_Anterior() As String = New String(0) {}

    ''' <summary>
    ''' Field initializers run before InitializeComponent, so the recordsets and defaults are ready
    ''' while the controls are built.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
