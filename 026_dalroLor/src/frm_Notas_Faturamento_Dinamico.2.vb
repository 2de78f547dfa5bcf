' Holds the disposal routine, constructor and instance fields of a partial Windows Forms form. The
' fields are flags, strings, data containers and repositories, all set by initializers when the
' form is constructed.
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Xml.Serialization
Imports System.Data.SqlClient
Imports ADODB
Imports System.Data.OleDb
Imports Mivorio.Empresarial._Tabelas
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.ComponentModel
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports Mivorio.Empresarial.DBO
Imports System.Drawing.Text
Imports Mivorio.Empresarial.Servico.DocumentosEdoc

Partial Public Class frm_Notas_Faturamento_Dinamico
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base form's Dispose run even if disposing the components
        ' throws.
        Try
            ' Components are released only on an explicit dispose, and only when the designer
            ' created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer

    Public X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE As Boolean = False
    Dim SelecionaTodosTotalizados As Boolean = False
    Dim TbPermissoes As ADODB.Recordset = New ADODB.RecordsetClass
    Public Ds_Nota As New DataSet

    Dim Bs_Nota As New BindingSource
    Dim Ds_Formula As String = ""

    ''' <summary>
    ''' Both repositories are built for each form instance from whatever ObterInstancia returns, as
    ''' field initializers that run before the constructor body.
    ''' </summary>
    Private _financeiroRepositorio As New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
    Private _repositorioUsuario As New UsuarioRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

    Dim X_Validar_Melhor_Forma_Pagamento As Boolean = False
    Dim X_Gerar_MSG_Simples_Nacional_Automatico As Boolean = False
    Dim X_Gera_PDF_DANFE_Tabela_Auxiliar As Boolean = False
    Dim ajustarDataHora As Boolean = False
    Dim X_Recepcao_NFE_Eventos As Boolean = False
    Dim X_Deduzir_Desconto_Financeiro As Boolean = False
    ''' <summary>
    ''' This is the only Boolean flag here that starts as True.
    ''' </summary>
    Dim X_Serie_NFE As Boolean = True
    Dim Ds_Software_NFSE As String = ""

    Dim Nr_CNPJ_Filial As String = ""
    Dim Ds_Codigo_RPS As String = ""
    Dim Nr_Documento_RPS As String = ""
    Dim X_Revalidar_Bloquear_Vendas_Prazo As Boolean = False
    Dim X_Parar_Emissao As Boolean = False

    ''' <summary>
    ''' An upper bound of 0 gives a one-element array.
    ''' </summary>
    Dim Vetor_Falha_NFe(0) As String

    Dim validarFiliaisCarteiraPagamento As Boolean = False

    Friend cdNotaFiscal As Integer = 0
    Friend documentoNf As String = ""
    Friend clienteNf As String = ""

    Dim configuracoesEmpresa As New ConfiguracoesEmpresa
    Dim dadosIntegracao As DadosIntegracaoEdoc = New DadosIntegracaoEdoc

    ''' <summary>
    ''' Because this list is Shared, every instance of the form uses the same list, and its contents
    ''' stay after a form closes.
    ''' </summary>
    Public Shared listaLancamentos As New List(Of Integer)

    ''' <summary>
    ''' Field initializers have already run when InitializeComponent is called.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
