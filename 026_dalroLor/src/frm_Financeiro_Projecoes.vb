' Designer half of a Windows Forms form: it declares the form's controls and state fields, builds
' the controls through InitializeComponent in the constructor, and releases the component
' container when disposed.
Imports ADODB
Imports Mivorio.Empresarial.Repositorio.Financeiro

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Financeiro_Projecoes
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lbl_Carteira As System.Windows.Forms.Label
    Friend WithEvents pnl_especie As System.Windows.Forms.Panel
    Friend WithEvents labelEspecie As System.Windows.Forms.Label
    Friend WithEvents txt_Especie As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Each recordset object is already created when the form is constructed, before any code opens
    ''' or fills it.
    ''' </summary>
    Private TbProjecao As New ADODB.Recordset, TbProjecao_Total As New ADODB.Recordset, TbPermissoes As New ADODB.Recordset
    Dim X_Alterou_Valores As Boolean, X_Permitir_Gerar_Contas_APagar_APartir_da_Projecao_Financeira As Boolean = True
    Dim Nr_Regime_Apuracao_Custo As Integer
    ''' <summary>
    ''' Both arrays start with a single element at index 0.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String, Vetor_Dados_Anterior(0) As String
    Dim validarFiliaisCarteiraPagamento As Boolean = False
    Dim autorizacaoControlePagamentos As Boolean = False
    Private _usuarioAutorizacao As Integer
    Private _repositorioBase As Mivorio.Empresarial.DBO.RepositorioBase
    Private _financeiroRepositorio As FinanceiroRepositorio

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if disposing the components throws.
        Try
            ' The Nothing check covers a form that has no component container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
