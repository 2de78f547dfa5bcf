' Windows Forms screen for settling received cheques in a financial settlement, declared as a
' designer-generated partial class. Its fields hold the form's controls, among them a toolbar of
' record actions and lookup fields for bank agency, tax ID, write-off checking account, operation
' and wallet, each with a text box, button and label. Private fields keep codes and descriptions
' for the settlement, branch, write-off account and the default wallet and checking account for
' received cheques, plus flags for account and branch rules. The constructor builds the controls,
' and Dispose releases the component container before the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAcertoFinanceiroChequesRecebidos
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers in this class bind to these controls through Handles clauses, and
    ''' Friend exposes them to other code in the same assembly.
    ''' </summary>
    Friend WithEvents txt_NrAgencia_DV As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txt_NrAgencia As System.Windows.Forms.TextBox
    Friend WithEvents txt_NrCNPJ As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lbl_Cheque_Vinculado_Baixa As System.Windows.Forms.Label
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtContaCorrenteBaixa As TextBox
    Friend WithEvents labelContaCorrenteBaixa As Label
    Friend WithEvents btnContaCorrenteBaixa As Button
    Friend WithEvents lblContaCorrenteBaixa As Label
    Friend WithEvents txtOperacao As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents btnOperacao As Button
    Friend WithEvents lblOperacao As Label
    Friend WithEvents lbl_Carteira As Label
    Friend WithEvents btn_Carteira As Button
    Friend WithEvents Label17 As Label
    Friend WithEvents txt_Carteira As TextBox

    ''' <summary>
    ''' Codes are Int64, and several come paired with a description field, so a code and its text
    ''' should be updated together.
    ''' </summary>
    Private _codigoAcertoFinanceiro As Int64
    Private _codigoFilial As Int64
    Private _codigoContaBaixa As Int64
    Private _codigoCarteiraPadraoChequesRecebidos As Int64
    Private _codigoContaCorrentePadraoChequesRecebidos As Int64
    Private _contaCorrenteObrigatoria As Boolean
    Private _controlarContaCorrente As Boolean
    Private _descricaoCarteiraPadraoChequesRecebidos As String
    Private _descricaoContaCorrentePadraoChequesRecebidos As String
    Private _descricaoContaBaixa As String
    Private _validarFiliaisCarteira As Boolean
    ''' <summary>
    ''' Editing mode starts True, while every other Boolean field here starts False.
    ''' </summary>
    Private _modoEdicao As Boolean = True

    ''' <summary>
    ''' Record-operation codes are typed as Byte, and only these three values are declared.
    ''' </summary>
    Private Const ADICIONAR_REGISTRO As Byte = 1
    Private Const ALTERAR_REGISTRO As Byte = 3
    Private Const LOCALIZAR_REGISTRO As Byte = 4

    ''' <summary>
    ''' Controls are created by InitializeComponent, so nothing should touch them before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form is disposed even when disposing the components
        ' throws.
        Try
            ' Components are released only on an explicit Dispose call, and the container may be
            ' Nothing when no component was registered.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
