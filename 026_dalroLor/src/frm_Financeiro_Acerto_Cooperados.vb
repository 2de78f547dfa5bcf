' Partial, designer-generated form class that declares the controls and holds the data state for a
' screen with a payables summary grid and labels for payable, receivable and balance totals.
' Separate DataSet and BindingSource pairs hold payables and receivables, alongside a
' configuration DataSet and code strings for each side. The constructor only calls
' InitializeComponent, so every WithEvents control field stays Nothing until that call has run.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Financeiro_Acerto_Cooperados
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the component container
        ' throws.
        Try
            ' The container is released only on an explicit Dispose, where disposing is True, and
            ' only if InitializeComponent created it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txt_DtEmissao_Final As TextBox
    Friend WithEvents txt_DtEmissao_Inicial As TextBox
    ''' <summary>
    ''' The grid's type comes from the DataHelper library, and its columns are declared below.
    ''' </summary>
    Friend WithEvents dgv_Contas_APagar As DataHelper.DataGridViewSummary.DataGridViewSummary
    ''' <summary>
    ''' This is the only checkbox column, so it is the per-row flag in the payables grid.
    ''' </summary>
    Friend WithEvents X_BAIXAR_CP As DataGridViewCheckBoxColumn
    Friend WithEvents CD_LANCAMENTO_CP As DataGridViewTextBoxColumn
    Friend WithEvents CD_DOCUMENTO_CP As DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO_CP As DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO_CP As DataGridViewTextBoxColumn
    Friend WithEvents DT_VENCIMENTO_CP As DataGridViewTextBoxColumn
    Friend WithEvents VL_PARCELA_CP As DataGridViewTextBoxColumn
    Friend WithEvents VL_PAGAMENTO_CP As DataGridViewTextBoxColumn
    Friend WithEvents VL_SALDO_CP As DataGridViewTextBoxColumn
    Friend WithEvents NR_PARCELA_CP As DataGridViewTextBoxColumn
    Friend WithEvents CD_MOEDA_CP As DataGridViewTextBoxColumn
    Friend WithEvents CD_CONTA_CORRENTE_CP As DataGridViewTextBoxColumn
    Friend WithEvents VL_JURO_CP As DataGridViewTextBoxColumn
    Friend WithEvents VL_MULTA_CP As DataGridViewTextBoxColumn
    Friend WithEvents VL_DESCONTO_CP As DataGridViewTextBoxColumn
    Friend WithEvents VL_COTACAO_CP As DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS_CP As DataGridViewTextBoxColumn
    Friend WithEvents VL_OUTRAS_DEDUCOES_CP As DataGridViewTextBoxColumn
    Friend WithEvents VL_OUTROS_ACRESCIMOS_CP As DataGridViewTextBoxColumn
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents lbl_SaldoPagar As Label
    Friend WithEvents lbl_TotalReceber As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Panel6 As Panel
    Friend WithEvents lbl_TotalPagar As Label
    Friend WithEvents Label5 As Label

    ''' <summary>
    ''' These initializers run before the constructor body, so each container already exists, empty,
    ''' before InitializeComponent.
    ''' </summary>
    Private Ds_Configuracao_Financeira As New DataSet
    Private Ds_Contas_APagar As New DataSet
    Private Bs_Contas_APagar As New BindingSource
    Private Ds_Contas_AReceber As New DataSet
    Private Bs_Contas_AReceber As New BindingSource

    Private Cd_Carteira_APagar As String
    Private Cd_FormaPgto_APagar As String
    Private Cd_Modelo_APagar As String
    Private Cd_Modelo_AReceber As String

    Private documentosGeradosObservacao As String = String.Empty

    Private entidadePesquisada As String = String.Empty

    ''' <summary>
    ''' Both are Public and created anew for each form instance, so other code can read or replace
    ''' them.
    ''' </summary>
    Public ModeloBaixaAPagar As New Modelo_Baixa_Titulos
    Public ModeloBaixaAReceber As New Modelo_Baixa_Titulos

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
