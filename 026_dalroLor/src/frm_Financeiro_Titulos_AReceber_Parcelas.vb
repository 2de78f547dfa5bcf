' Declares a Windows Forms window for receivable-title installments: its controls, the state its
' members share, a constructor and a Dispose override. The controls are Friend WithEvents, so
' their events can be wired with Handles clauses. Fields for recordsets, the current row index,
' the wallet code and description, due date, remittance flag and two data arrays persist for the
' life of the form instance.
Imports ADODB
Imports System.Drawing.Drawing2D
Imports MivorioEmpresarialImportacoesBancarias
Imports MivorioRelatoriosModelosPadrao.TitulosAReceber
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports Mivorio.Empresarial.Negocios.Integracoes.PagarMe
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.ContasReceber

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Financeiro_Titulos_AReceber_Parcelas
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Carteira As System.Windows.Forms.Label
    Friend WithEvents btn_Carteira As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_Carteira As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents lab_VlParcela_Moeda As Label
    Friend WithEvents txt_VlParcela_Moeda As TextBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents ed_VlTotal As TextBox
    Friend WithEvents dgv_Detalhamento As DataGridView
    Friend WithEvents NR_PARCELA As DataGridViewTextBoxColumn
    Friend WithEvents DT_VENCIMENTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_PARCELA As DataGridViewTextBoxColumn
    Friend WithEvents X_GEROU_REMESSA As DataGridViewTextBoxColumn
    Friend WithEvents DS_LOGIN_REMESSA As DataGridViewTextBoxColumn
    Friend WithEvents DT_GERACAO_REMESSA As DataGridViewTextBoxColumn
    Friend WithEvents DS_CONVENIO As DataGridViewTextBoxColumn
    Friend WithEvents X_BOLETO_AGRUPADO As DataGridViewTextBoxColumn
    Friend WithEvents dtp_Vencimento As DateTimePicker
    Friend WithEvents btn_Custos As ToolStripButton
    Friend WithEvents btn_Excluir_Multiplo As ToolStripButton
    Friend WithEvents txt_OBS As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents txt_NumeroBordero As TextBox
    Friend WithEvents txtCaixa As TextBox
    Friend WithEvents LabelCaixa As Label
    Friend WithEvents btnCaixa As Button
    Friend WithEvents lblCaixa As Label
    Friend WithEvents Panel9 As Panel
    Friend WithEvents PanelCaixa As Panel
    Friend WithEvents Panel7 As Panel
    Friend WithEvents Panel6 As Panel
    Friend WithEvents Panel5 As Panel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Panel2 As Panel

    ''' <summary>
    ''' Each Recordset field is created with New as the instance is built, so every open form gets
    ''' its own recordset objects instead of sharing them.
    ''' </summary>
    Dim TbTitulos_AReceberParcelas          As New ADODB.Recordset
    Dim TbTitulos_AReceber_Total            As New ADODB.Recordset
    Dim TbPermissoes                        As New Recordset
    Dim Linha_Atual                         As Integer
    Dim Cod_Carteira                        As Long
    Dim Desc_Carteira                       As String
    Dim Vl_Parcela_Localizada               As String
    Dim Nr_Regime_Apuracao_Custo            As Integer
    Dim Dt_Vencimento_Parcelas              As DateTime
    Dim X_Gerou_Remessa_Parcelas            As Boolean = False
    ''' <summary>
    ''' Both arrays are declared with upper bound 0, so each holds exactly one String until it is
    ''' resized with ReDim.
    ''' </summary>
    Dim Vetor_Dados_Atual(0)                As String
    Dim Vetor_Dados_Anterior(0)             As String
    Dim validarFiliaisCarteiraPagamento     As Boolean = False
    Private integracaoPagarMeServico As IntegracaoPagarMeServico
    Private Nr_Metodo_Recalcular_Parcelas   As Integer = 1 ' ID = 1 = FUTURO (VALOR APROXIMADO) | ID = 2 = BACKDATING (VALOR EXATO)

    ''' <summary>
    ''' These three fields have no initializer and stay Nothing until assigned, so any member that
    ''' uses them before then raises a NullReferenceException.
    ''' </summary>
    Private _contexto                       As BancoContexto
    Private _financeiroRepositorio          As FinanceiroRepositorio
    Private _buscaFinanceiroServico         As BuscaFinanceiroServico

    ''' <summary>
    ''' The constructor only calls InitializeComponent; field initializers such as the recordsets
    ''' above run first, as part of construction.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the component container throws,
        ' so the form's own handle and resources are still released.
        Try
            ' Managed components are released only when disposing is True, meaning Dispose was
            ' called explicitly, and only if the container was created; a finalizer call passes
            ' False and must not touch other managed objects.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
