' Designer-managed half of the partial form frm_Entidades_Cota_Capital. It declares the labels,
' panel, link label, button, text box and grid columns the form shows, and owns the components
' container it disposes. It also holds per-instance state as private fields shared across the
' class: two ADODB recordsets, an entity code, a quota identifier, and CP- and CR-side launch
' codes with write-off totals and counts. Construction runs InitializeComponent first, so the
' controls exist before any of that state is used.
Option Explicit On 

Imports System.Windows.Forms.ToolStripItemDisplayStyle
Imports System.Array
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports Mivorio.Bibliotecas
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports System.Windows.Forms.DataVisualization.Charting
Imports BLL = Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Entidades_Cota_Capital
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base form's Dispose run even if disposing the component container
        ' throws.
        Try
            ' Managed components are released only on explicit disposal, not when disposing is
            ' False during finalization; the null check covers a form that never created a
            ' container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lbl_Entidade As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents lbl_Cod_Entidade As Label
    Friend WithEvents pnl_Valores As Panel
    Friend WithEvents Label26 As Label
    Friend WithEvents lbl_VlSaldo_Total As Label
    Friend WithEvents X_BAIXADO As DataGridViewTextBoxColumn
    Friend WithEvents CD_LANCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_LANCAMENTO_CR As DataGridViewTextBoxColumn
    Friend WithEvents CD_LANCAMENTO_CP As DataGridViewTextBoxColumn
    Friend WithEvents CD_ID As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_COTA As DataGridViewTextBoxColumn
    Friend WithEvents VL_COTA As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_COTA As DataGridViewTextBoxColumn
    Friend WithEvents DS_OPERACAO As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents CD_FORMA_PAGAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_FORMA_PAGAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS As DataGridViewTextBoxColumn
    Friend WithEvents VL_BAIXA_CONTAS_ARECEBER As DataGridViewTextBoxColumn
    Friend WithEvents VL_BAIXA_CONTAS_APAGAR As DataGridViewTextBoxColumn
    Friend WithEvents CD_ENTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents lblTabelaContabil As Label
    Friend WithEvents btnTabelaContabil As Button
    Friend WithEvents lkbTabelaContabil As LinkLabel
    Friend WithEvents txtTabelaContabil As TextBox

    ''' <summary>
    ''' Both recordsets are created with the form, so each form instance has its own, and neither is
    ''' opened or closed here.
    ''' </summary>
    Private TbCota_Capital As New ADODB.Recordset
    Private TbPermissoes As New ADODB.Recordset
    Private Linha_Atual As Integer
    Private frm_Detalhamento As String
    Private X_Gera_Parcelas_Automaticamente_Lancamento_Contas_Pagar_Receber As Boolean = False

    Private Cod_Entidade As String = String.Empty

    Private CD_ID_Cota As Long = 0
    Private Codigo_Lancamento_CR As Integer = 0
    Private Codigo_Lancamento_CP As Integer = 0
    Private Vl_Baixa_CP As Double = 0
    Private Vl_Baixa_CR As Double = 0
    Private Vl_Baixa_CP_Aux As Double = 0
    Private Vl_Baixa_CR_Aux As Double = 0
    ''' <summary>
    ''' The Qtde_Baixas_CP and Qtde_Baixas_CR counts are strings starting at "0", while their _Aux
    ''' counterparts are Integer, so comparing or adding them needs a conversion.
    ''' </summary>
    Private Qtde_Baixas_CP As String = "0"
    Private Qtde_Baixas_CR As String = "0"
    Private Qtde_Baixas_CP_Aux As Integer = 0
    Private Qtde_Baixas_CR_Aux As Integer = 0
    Private qtdParcelasForma As String = ""
    ''' <summary>
    ''' Declared with upper bound 0, each array holds exactly one element at index 0 until it is
    ''' resized.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' InitializeComponent runs before anything else, so the WithEvents controls are assigned
    ''' before any handler or field logic touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
