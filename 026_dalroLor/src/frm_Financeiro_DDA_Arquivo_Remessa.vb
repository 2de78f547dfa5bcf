' Declares the designer-side half of a Windows Forms form. It holds the toolbar and navigator
' controls, a filter group of paired initial/final text boxes, and buttons that sit beside the
' company, branch, entity and current-account text boxes. It also holds the form-level state the
' rest of the class works with. The controls are WithEvents fields so that methods of the class
' can attach to their events through Handles clauses. The constructor runs InitializeComponent
' first, and Dispose releases the components container before handing off to the base Form.
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.enumerador
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Negocios.Financeiro
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Entities.enumerador.Financeiro.DDA.TipoServico

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Financeiro_DDA_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container for non-control components; it can be Nothing, which is why Dispose checks it
    ''' before releasing it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend lets any code in the assembly reach these controls, and WithEvents lets methods of
    ''' this class handle their events through Handles clauses; assigning a new object to a field
    ''' moves those handlers with it.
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
    ''' The filters are initial/final pairs of plain TextBoxes, so document numbers, values and
    ''' dates reach the code as strings and have to be parsed wherever they are read.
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
    Friend WithEvents btnContaCorrente As Button
    Friend WithEvents Label18 As Label
    Friend WithEvents txtContaCorrente As TextBox
    Friend WithEvents Label16 As Label

#Region "Variaveis Bradesco"
    ''' <summary>
    ''' With no As clause, these constants take the String type of their literals, so leading zeros
    ''' such as those in "001" are kept when the codes are compared or written as text.
    ''' </summary>
    Private Const CODIGO_BANCO_ITAU = "341"
    Private Const CODIGO_BANCO_BRASIL = "001"
    Private Const PAGAMENTO_CONCESSIONARIA = "13"

    ''' <summary>
    ''' Both start as empty strings rather than Nothing, so string operations on them do not fail
    ''' before they are assigned.
    ''' </summary>
    Private NrBanco As String = String.Empty
    Private NomeBanco As String = String.Empty
#End Region

    ''' <summary>
    ''' These are created with New as soon as the form is constructed, while Dt_Adapter, _contexto
    ''' and the three service fields have no New and stay Nothing until assigned, so using them
    ''' earlier throws NullReferenceException.
    ''' </summary>
    Private TbPermissoes As New Recordset
    Private Ds_Titulos As New DataSet
    Private Bs_Titulos As New BindingSource
    Private Dt_Adapter As OleDb.OleDbDataAdapter
    Private Mensagem As String = ""
    Private _configuracoesFinanceiro As New Mivorio.Empresarial.Entities.Financeiro.ConfiguracoesFinanceiro
    Private _contexto As BancoContextoBase
    Private _buscaEntidadeServico As BuscaEntidadeServico
    Private _financeiroServico As BuscaFinanceiroServico
    Private _contaCorrenteServico As ContaCorrenteServico
    Private frm_Rel_Financeiro_Contas_Receber_Cliente As frm_Rel_Financeiro
    ''' <summary>
    ''' Linha_Atual starts at 0 and both flags start False until code in the class changes them.
    ''' </summary>
    Private Linha_Atual As Integer
    Private X_Gerou_Boleto As Boolean = False
    Private validarFiliaisCarteiraPagamento As Boolean = False

    ''' <summary>
    ''' Until InitializeComponent runs, every control field declared above is Nothing, so it has to
    ''' come before anything that touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Form is disposed even if releasing components
        ' throws.
        Try
            ' disposing is False when Dispose runs from the finalizer, where other managed objects
            ' must not be touched, so components is released only on an explicit Dispose.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
