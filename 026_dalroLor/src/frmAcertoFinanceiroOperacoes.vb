' Windows Forms partial class that declares the controls for a settings screen, grouped as label,
' text box, caption label and button sets inside group boxes. It also holds a recordset field, a
' current-code value that starts at zero, and three byte mode constants. The constructor calls
' InitializeComponent, and Dispose releases the component container before the base form is
' disposed.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAcertoFinanceiroOperacoes
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the component
        ' container throws.
        Try
            ' The container is released only on an explicit Dispose call, and it is skipped when
            ' it was never created.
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
    ''' WithEvents lets handlers attach to these controls through Handles clauses, and Friend
    ''' exposes them to the rest of the assembly.
    ''' </summary>
    Friend WithEvents btnContaCorrenteResgate As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblTabelaContabilTitulosTerceiros As System.Windows.Forms.Label
    Friend WithEvents txtTabelaContabilTitulosTerceiros As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents btnTabelaContabilTitulosTerceiros As System.Windows.Forms.Button
    Friend WithEvents lblHistoricoContabilTitulosTerceiros As System.Windows.Forms.Label
    Friend WithEvents txtHistoricoContabilTitulosTerceiros As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents btnHistoricoContabilTitulosTerceiros As System.Windows.Forms.Button
    Friend WithEvents lblContaContabilTituloTerceiros As System.Windows.Forms.Label
    Friend WithEvents txtContaContabilTituloTerceiros As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents btnContaContabilTituloTerceiros As System.Windows.Forms.Button
    Friend WithEvents lblCarteiraTituloTerceiros As System.Windows.Forms.Label
    Friend WithEvents txtCarteiraTituloTerceiros As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents btnCarteiraTituloTerceiros As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblContaContabilSaidaTroco As System.Windows.Forms.Label
    Friend WithEvents txtContaContabilSaidaTroco As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnContaContabilSaidaTroco As System.Windows.Forms.Button

    ''' <summary>
    ''' This field is not assigned here, so it is Nothing until other code sets it.
    ''' </summary>
    Private _tbPermissoes As ADODB.Recordset
    ''' <summary>
    ''' Because it is typed Object, it starts as a boxed Integer 0 and can later hold a code of any
    ''' type.
    ''' </summary>
    Private codigoAtual As Object = 0

    ''' <summary>
    ''' The three mode constants have distinct values 1, 2 and 3, so a stored mode matches only one
    ''' of them.
    ''' </summary>
    Private Const ADICIONAR_REGISTRO As Byte = 1
    Private Const ALTERAR_REGISTRO As Byte = 2
    Private Const LOCALIZAR_REGISTRO As Byte = 3

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
