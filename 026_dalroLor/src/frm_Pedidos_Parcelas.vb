' Declares the controls, recordsets and form-level state of a Windows Forms window that shows an
' installment number, amount, due date, payment intervals and a wallet field, with audit dates and
' users in a status strip. The constructor runs InitializeComponent before anything else, so every
' control field is in place before other code touches it. Dispose releases the component container
' first and then always hands off to the base form.
Imports ADODB
Imports System.Data.OleDb
Imports dalroLor.Biblioteca_Nuvem
Imports System.Windows.Forms
Imports dalroLor.Biblioteca_Criptografia
Imports dalroLor.Biblioteca_Estrutura
Imports dalroLor.MetodosDiversos


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Pedidos_Parcelas
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even when disposing the container throws.
        Try
            ' Managed components are released only on an explicit Dispose (disposing is True) and
            ' only when the container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ed_NrParcela As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ed_VlLancamento As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents dtp_Vencimento As System.Windows.Forms.DateTimePicker
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_Intervalos_Pagamento As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents lab_VlParcela_Moeda As System.Windows.Forms.Label
    Friend WithEvents txt_VlParcela_Moeda As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Carteira As System.Windows.Forms.Label
    Friend WithEvents btn_Carteira As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_Carteira As System.Windows.Forms.TextBox
    Friend WithEvents btn_Excluir_Multiplo As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' Each recordset is created together with the form instance, so these fields are never Nothing
    ''' when the form's own code first reads them.
    ''' </summary>
    Private TbPedidosParcelas As New Recordset
    Private TbPedidos_Total As New Recordset
    Private TbPermissoes As New Recordset
    Dim Linha_Atual As Integer
    Dim frm_Chamou_Parcelas As String
    ''' <summary>
    ''' Both flags start as False for every new instance.
    ''' </summary>
    Dim X_Finalizacao As Boolean = False
    Dim Vl_Parcela_Localizada As String
    Dim X_Parcelas_DtEntrega As Boolean = False

    ''' <summary>
    ''' Held as ready-made display text, not as a numeric limit.
    ''' </summary>
    Dim Vl_Minimo_Parcela As String = "Mínimo por Parcela R$2,00"

    ''' <summary>
    ''' An upper bound of 0 gives each array exactly one element, at index 0, until it is resized.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String '01-Cliente, 02-Vlr Total dos Lançamentos
    Dim Vetor_Dados_Anterior(0) As String '01-Cliente, 02-Vlr Total dos Lançamentos

    ''' <summary>
    ''' InitializeComponent must run first so the WithEvents fields hold controls before any handler
    ''' fires.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
