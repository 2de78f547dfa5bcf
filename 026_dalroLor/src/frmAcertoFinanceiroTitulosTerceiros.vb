' Partial Windows Forms class holding a form's toolbar buttons, labels, panels and text boxes,
' plus private settings fields and operation-mode constants. The constructor builds the controls
' through InitializeComponent. Dispose releases the designer's component container and then hands
' cleanup to the base Form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAcertoFinanceiroTitulosTerceiros
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the controls WithEvents lets any handler written with a Handles clause attach
    ''' automatically whenever a control is assigned to its field.
    ''' </summary>
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents labelVendedor As System.Windows.Forms.Label
    Friend WithEvents labelFormaPagamento As System.Windows.Forms.Label
    Friend WithEvents labelCarteira As System.Windows.Forms.Label
    Friend WithEvents labelFilial As System.Windows.Forms.Label
    Friend WithEvents labelCliente As System.Windows.Forms.Label
    Friend WithEvents pnlContaCorrenteBaixa As System.Windows.Forms.Panel
    Friend WithEvents txtContaCorrenteBaixa As System.Windows.Forms.TextBox
    Friend WithEvents labelContaCorrenteBaixa As System.Windows.Forms.Label
    Friend WithEvents lblContaCorrenteBaixa As System.Windows.Forms.Label
    Friend WithEvents btnDetalhamento As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btnDetalhamentoParcelas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pnlOperacao As System.Windows.Forms.Panel
    Friend WithEvents txtOperacao As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnOperacao As System.Windows.Forms.Button
    Friend WithEvents lblOperacao As System.Windows.Forms.Label
    Friend WithEvents btnConfiguracaoCampos As ToolStripButton

    ''' <summary>
    ''' These fields start at 0 and False by language default until code sets them, so readers must
    ''' not assume they hold real values.
    ''' </summary>
    Private _codigoFilial As Int64
    Private _numeroUltimoDocumento As Int64
    Private _contaDebitoObrigatoria As Boolean
    Private _contaCreditoObrigatoria As Boolean
    Private _historicoObrigatorio As Boolean
    Private _validarFiliaisCarteiraFormaPagamento As Boolean
    Private _codigoAcertoFinanceiro As Int64
    Private _controlarContaCorrente As Boolean

    ''' <summary>
    ''' The operation modes are kept as fixed Byte codes so that comparisons use one named value
    ''' instead of scattered literals.
    ''' </summary>
    Private Const ADICIONAR_REGISTRO As Byte = 1
    Private Const ALTERAR_REGISTRO As Byte = 3
    Private Const LOCALIZAR_REGISTRO As Byte = 4

    ''' <summary>
    ''' InitializeComponent must run first so that every WithEvents field refers to a live control
    ''' before the form is used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if disposing the container throws.
        Try
            ' The container is released only on explicit disposal (disposing True), not during
            ' finalization, and is skipped when it was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
