' Declares the controls and private state for a Windows Forms screen, split across partial class
' files, with a BindingNavigator-style toolbar, a filter group of paired initial/final text boxes
' plus entity, branch and company lookups, and a set of grid columns for titles. The navigator
' buttons and grid columns rely on the WithEvents fields below, so handlers elsewhere in the class
' can bind to them with Handles clauses. The state fields pair a BindingSource with a DataSet and
' an OleDb adapter for the grid data, and keep a list of Boleto objects, a bank factory, an ADODB
' permissions recordset and repository instances. The constructor must run InitializeComponent
' before any of these controls are used, and Dispose releases the designer container before the
' base form.
Imports ADODB
Imports System.ComponentModel
Imports nMivorio.ServicosBancarios.Cobranca
Imports nMivorio.ServicosBancarios
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Repositorio.Auxiliares
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Entidades.Financeiro


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa

    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The BindingNavigator items follow the standard navigator layout of first, previous,
    ''' position, next and last, and they are separated by ToolStripSeparator items.
    ''' </summary>
    Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents nav_Bar As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Limpar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Each filter field with an initial and final box bounds a range, while entity, branch and
    ''' company each pair a code text box with a lookup button and a description label.
    ''' </summary>
    Friend WithEvents gb_Filtro As System.Windows.Forms.GroupBox
    Friend WithEvents txt_NrDocumento_Inicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_NrDocumento_Final As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbl_Entidade As System.Windows.Forms.Label
    Friend WithEvents btn_Entidade As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_Entidade As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_Filial As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Empresa As System.Windows.Forms.Label
    Friend WithEvents btn_Empresa As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_Empresa As System.Windows.Forms.TextBox
    Friend WithEvents txt_VlInicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_VlFinal As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_DtInicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtFinal As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    ''' <summary>
    ''' These are declared as DataGridViewTextBoxColumn fields so code can reach them by name, and
    ''' their names match upper-case database column names.
    ''' </summary>
    Friend WithEvents NR_NOSSO_NUMERO As DataGridViewTextBoxColumn
    Friend WithEvents CD_FILIAL As DataGridViewTextBoxColumn
    Friend WithEvents CD_CARTEIRA As DataGridViewTextBoxColumn
    Friend WithEvents DS_ORIGEM As DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO As DataGridViewTextBoxColumn
    Friend WithEvents DT_VENCIMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DT_GERACAO_REMESSA As DataGridViewTextBoxColumn
    Friend WithEvents VL_PARCELA As DataGridViewTextBoxColumn
    Friend WithEvents NR_PARCELA As DataGridViewTextBoxColumn
    Friend WithEvents NR_PARCELAS As DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_ENTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents DS_ENTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents NR_DIAS_AVENCER As DataGridViewTextBoxColumn
    Friend WithEvents VL_SALDO As DataGridViewTextBoxColumn
    Friend WithEvents VL_ADIANTAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_OCORRENCIA As DataGridViewTextBoxColumn
    ''' <summary>
    ''' The two X_ columns are kept as text columns, so code that reads them gets their cell values
    ''' rather than checkbox states.
    ''' </summary>
    Friend WithEvents X_GERAR_OCORRENCIA_ALTERACAO_VENCIMENTO As DataGridViewTextBoxColumn
    Friend WithEvents X_GERAR_OCORRENCIA_BAIXA As DataGridViewTextBoxColumn


    ''' <summary>
    ''' The BindingSource and DataSet are created once with the form, so refilling the grid can
    ''' reuse the same objects instead of rebinding new ones.
    ''' </summary>
    Private Bs_Titulos As New BindingSource
    Private Ds_Titulos As New DataSet

    ''' <summary>
    ''' The adapter starts as Nothing and must be assigned before any Fill or Update uses it.
    ''' </summary>
    Private Dt_Adapter As System.Data.OleDb.OleDbDataAdapter

    ''' <summary>
    ''' Linha_Atual starts at zero, the default for an Integer field, so it points to the first row
    ''' until code sets it.
    ''' </summary>
    Private Linha_Atual As Integer

    Private lstBancos As New FactoryBancos

    ''' <summary>
    ''' lstBoletos starts empty, and because it is never reassigned in this part, items added to it
    ''' stay for the life of the form unless code clears it.
    ''' </summary>
    Private lstBoletos As New List(Of nMivorio.ServicosBancarios.Cobranca.Boleto)

    ''' <summary>
    ''' The permissions recordset is created empty, so code that reads its fields must open or fill
    ''' it first.
    ''' </summary>
    Private TbPermissoes As Recordset = New ADODB.Recordset

    ''' <summary>
    ''' X_Gerou_Boleto starts as False and only changes when code in the class sets it.
    ''' </summary>
    Private X_Gerou_Boleto As Boolean = False

    ''' <summary>
    ''' Both flags start off, so their checks stay inactive until code turns them on.
    ''' </summary>
    Private validarFiliaisCarteiraPagamento As Boolean = False
    Private codigoLancamento As String = ""

    Private frm_Rel_Financeiro_Contas_Receber_Cliente As frm_Rel_Financeiro

    Private Cd_Convenio As String

    ''' <summary>
    ''' _repositorioFinanceiro has no initializer and is Nothing until assigned, unlike
    ''' _financeiroRepositorio, which is ReadOnly and built once from ObterInstancia when the form
    ''' is constructed.
    ''' </summary>
    Private _repositorioFinanceiro As FinanceiroRepositorio

    Private _entidadeRepositorio As EntidadeRepositorio
    Private ReadOnly _financeiroRepositorio As New FinanceiroRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
    Private autorizaPagamentoParcial As Boolean = False

    Private _contexto As BancoContexto

    ''' <summary>
    ''' InitializeComponent must run first, because the WithEvents control fields are Nothing until
    ''' it creates them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures that MyBase.Dispose runs even if disposing the components
        ' throws.
        Try
            ' Components are released only on an explicit Dispose and only if the container was
            ' created, which avoids a null reference.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
