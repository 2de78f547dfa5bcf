' Holds the designer-side part of a Windows Forms form for current-account transfers: disposal of
' designer components, the WithEvents controls, and the form's state fields. Field initializers
' run before the constructor body, so the repositories and recordsets exist before
' InitializeComponent builds the controls.
Imports Mivorio.Empresaria.DBO.Repositorios
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Entities.Usuarios
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.Usuarios

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Financeiro_Conta_Corrente_Transferencias
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Form release its resources even if disposing the
        ' component container throws.
        Try
            ' components is Nothing when the designer created no components, and it is disposed
            ' only on an explicit Dispose, not during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtMoeda As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnMoeda As System.Windows.Forms.Button
    Friend WithEvents lblMoeda As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtValorMoeda As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtChaveAcesso As TextBox
    Friend WithEvents Label9 As Label

    Private ReadOnly _repositorioUsuario As UsuarioRepositorio = New UsuarioRepositorio(New RepositorioBaseAdodb(ConexaoBd.CnBanco))
    Private ReadOnly _repositorioFinanceiro As FinanceiroRepositorio = New FinanceiroRepositorio(New RepositorioBaseAdodb(ConexaoBd.CnBanco))

    Dim gerarContaAdiantamentoAutomatico          As Boolean
    ''' <summary>
    ''' Unlike _repositorioFinanceiro, this repository is built over
    ''' RepositorioBaseEmpresarial.ObterInstancia rather than a new ADODB-backed base on
    ''' ConexaoBd.CnBanco.
    ''' </summary>
    Private ReadOnly _financeiroRepositorio As FinanceiroRepositorio = New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

	''' <summary>
	''' Each form instance gets its own recordset objects, which start closed.
	''' </summary>
	Dim TbTransferencias          As ADODB.Recordset = New ADODB.RecordsetClass
	Dim TbPermissoes              As ADODB.Recordset = New ADODB.RecordsetClass

    Dim Nr_Regime_Apuracao_Custo      As Integer
    Dim Usa_Controle_Conta_Corrente   As Byte
    Dim X_Conciliado                  As Boolean = False
	Dim X_Detalhar_Custos_Transferencia_Automatico      As Boolean

	''' <summary>
	''' This public TextBox is not added to the form's Controls here, and its Text starts as "4".
	''' </summary>
	Public txt_Origem                 As New TextBox With { .Text = "4" }
	''' <summary>
	''' An upper bound of 0 gives each array exactly one element.
	''' </summary>
	Dim Vetor_Dados_Atual(0)          As String
	Dim Vetor_Dados_Anterior(0)       As String
	Private xCopiarDesdobroCopiarRegistro As Boolean

	Private tabelaContabilOriginal As String = ""
	Private contaCTBCCEntradaOriginal As String = ""
	Private contaCTBCCSaidaOriginal As String = ""

	Private contaCorrenteEntrada As String = ""
	Private contaCorrenteSaida As String = ""
	Private _codigoNota As String
	Private _contaEntrada As ContaCorrente
	Private _dadosUsuario As Usuario

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
