' Partial designer class of a Windows Forms form that declares its controls, three ADODB
' recordsets and settings fields, builds the controls in the constructor and releases designer
' components on disposal.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Financeiro_Cheques_Recebidos
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on explicit disposal and only when a container was
            ' created; a finalizer call passes False and skips them.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Inside Finally, so base disposal still runs even if releasing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txt_NrCNPJ As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btn_Copiar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txt_Nota_Fiscal As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Cheque_Vinculado_Baixa As Label

    ''' <summary>
    ''' Each recordset is created with New when the form is constructed, so none of the three starts
    ''' as Nothing.
    ''' </summary>
    Dim TbChequeRecebidos As New ADODB.Recordset
    Dim TbPesquisaChequeRecebidos As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset

    Dim frm_Detalhamento As String
    Dim Usa_Controle_Conta_Corrente As Byte
    Dim X_Obrigatorio_CC_TRF As Boolean = False
    Dim Cod_Conta_Corrente_TRF_Padrao As String = ""
    Dim Ds_Conta_Corrente_TRF_Padrao As String = ""
    Dim Cod_Carteira_Padrao_Cheques_Recebidos As String = ""
    Dim X_Permite_Exclusao_Cheque_Vinculado_Baixa As Boolean = True
    ''' <summary>
    ''' Declared with upper bound 0, so each array starts with exactly one element.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    Dim X_Copiar_Observacoes_Titulo_Baixa_Cheque As Boolean = False
    Private validarFiliaisCarteiraPagamento As Boolean = False

    ''' <summary>
    ''' InitializeComponent must run first so the WithEvents controls exist before any other code
    ''' uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
