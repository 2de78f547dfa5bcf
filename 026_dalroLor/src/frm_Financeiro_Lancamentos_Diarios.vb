' Declares the fields of a Windows Forms finance form and handles its construction and disposal.
' The constructor builds the designer controls. Dispose releases the designer component container
' before the base form cleans up. Two repositories are created for each form instance, and both
' wrap the same ConexaoBd.CnBanco connection. Recordsets, flags, arrays and "original" strings
' hold per-form state for the lifetime of the instance.
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports Mivorio.Empresarial.Repositorio.Financeiro

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Financeiro_Lancamentos_Diarios
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' VB runs the field initializers, including both repositories and recordsets, before this
    ''' body, so they already exist when InitializeComponent creates and assigns the WithEvents
    ''' control fields.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form is disposed even if disposing the component
        ' container throws.
        Try
            ' Components are released only on an explicit Dispose (disposing True), not from a
            ' finalizer; the null check covers a form whose designer never created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets procedures attach to these controls' events with Handles clauses.
    ''' </summary>
    Friend WithEvents txt_Ordem_Servico As System.Windows.Forms.TextBox
    Friend WithEvents btn_Ordem_Servico As System.Windows.Forms.Button
    Friend WithEvents lbl_Ordem_Servico As System.Windows.Forms.Label
    Friend WithEvents lbl_TabelaContabil As System.Windows.Forms.Label
    Friend WithEvents btn_TabelaContabil As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_TabelaContabil As System.Windows.Forms.TextBox
    Friend WithEvents LabelCaixa As System.Windows.Forms.Label
    Friend WithEvents txtCaixa As System.Windows.Forms.TextBox
    Friend WithEvents btnCaixa As System.Windows.Forms.Button
    Friend WithEvents lblCaixa As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PanelLancamento As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents Panel20 As System.Windows.Forms.Panel
    Friend WithEvents PanelCaixa As System.Windows.Forms.Panel
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents Panel21 As System.Windows.Forms.Panel
    Friend WithEvents txtVlTituloMoedaEntrada As System.Windows.Forms.TextBox
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents txt_VlCotacao As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Panel22 As System.Windows.Forms.Panel
    Friend WithEvents txtVlTituloMoedaSaida As System.Windows.Forms.TextBox
    Friend WithEvents lablVlTituloMoedaSaida As System.Windows.Forms.Label
    Friend WithEvents lablVlTituloMoedaEntrada As System.Windows.Forms.Label

    ''' <summary>
    ''' Each repository gets its own RepositorioBaseAdodb wrapper, but both wrappers are built on
    ''' the same ConexaoBd.CnBanco connection object.
    ''' </summary>
    Private _repositorioUsuario As New UsuarioRepositorio(New Mivorio.Empresaria.DBO.Repositorios.RepositorioBaseAdodb(ConexaoBd.CnBanco))
    Private _repositorioFinanceiro As New FinanceiroRepositorio(New Mivorio.Empresaria.DBO.Repositorios.RepositorioBaseAdodb(ConexaoBd.CnBanco))
    ''' <summary>
    ''' No instance is assigned here, so this service and the next start as Nothing.
    ''' </summary>
    Private _buscarUsuarioServico As Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa.BuscarUsuarioServico
    Private _buscaEntidadeServico As Mivorio.Empresarial.Negocios.Cadastros.BuscaEntidadeServico
    ''' <summary>
    ''' Both recordsets are created empty and are not opened by these declarations.
    ''' </summary>
    Private TbTransferencias As New ADODB.Recordset
    Private TbPermissoes As New ADODB.Recordset
    Private Nr_Regime_Apuracao_Custo As Integer
    Private Usa_Controle_Conta_Corrente As Byte
    Private X_Detalhar_Custos_Automatico As Boolean
    Private X_Conciliado As Boolean = False
    ''' <summary>
    ''' This public TextBox is created in code rather than by the designer, and this declaration
    ''' does not place it on the form.
    ''' </summary>
    Public txt_Origem As New System.Windows.Forms.TextBox
    ''' <summary>
    ''' An upper bound of 0 gives each array one element, at index 0, which starts as Nothing.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String
    Private xCopiarDesdobroCopiarRegistro As Boolean
    ''' <summary>
    ''' These start as empty strings rather than Nothing, so string comparisons against them work
    ''' before any value is stored.
    ''' </summary>
    Private contaEntradaOriginal As String = ""
    Private contaSaidaOriginal As String = ""
    Private tabelaContabilOriginal As String = ""
    Private contaCtbCorrente As String = ""
End Class
