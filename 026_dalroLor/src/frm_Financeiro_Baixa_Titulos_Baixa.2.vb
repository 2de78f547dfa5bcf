' Holds the state of a payable and receivable title settlement form, declared in one part of a
' partial class. Repositories and a finance service are built when the form is created. Boolean
' flags, ADODB recordsets, datasets and working strings are kept for the form's other members to
' share. The constructor builds the designer controls, and Dispose releases designer components
' before the base form cleans up.
Imports System.Data.SqlClient
Imports ADODB
Imports Mivorio.Empresaria.DBO
Imports Mivorio.Empresaria.DBO.Repositorios
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Financeiro
Imports Mivorio.Empresarial.Negocios.Produtos
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.Utilitarios
Imports Microsoft.Web.WebView2
Imports Newtonsoft.Json
Imports System.ComponentModel
Imports System.Net.Http
Imports System.Windows.Forms
Imports Mivorio.Empresarial.Design


Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    Dim _repositorioUsuario As UsuarioRepositorio = New UsuarioRepositorio(New RepositorioBaseAdodb(ConexaoBd.CnBanco))
    ''' <summary>
    ''' Each repository gets its own new RepositorioBaseAdodb built from ConexaoBd.CnBanco, so that
    ''' connection must be usable whenever the form is instantiated.
    ''' </summary>
    Dim _repositorioFinanceiro As FinanceiroRepositorio = New FinanceiroRepositorio(New RepositorioBaseAdodb(ConexaoBd.CnBanco))
    Dim _empresaRepositorio As EmpresaRepositorio = New EmpresaRepositorio(New RepositorioBaseAdodb(ConexaoBd.CnBanco))
    Public X_Modelo_Baixa_Titulo As Boolean = False
    Dim X_Baixa_CP As Boolean = False
    Dim X_Baixa_CR As Boolean = False
    Public ModeloBaixa As New Modelo_Baixa_Titulos()
    Protected txt_DtRecebimento_InputBox As New TextBox
    Dim TbFinanceiroBaixaTitulos As New ADODB.Recordset
    Dim TbFinanceiroBaixaTitulos_Total As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset()
    Dim Ds_Pesquisa As New DataSet
    Dim Bs_Pesquisa As New BindingSource
    Dim Ds_Configuracao_Financeira As New DataSet
    Dim Ds_Configuracao_Imposto_Retido As New DataSet
    Dim X_Conciliado As Boolean = False
    Dim X_Regra_Pagamento_Maior As Boolean = False
    Dim X_Baixa_Remessa As Boolean = True
    Dim X_Autoriza_Desconto_Titulo_Vencido As Boolean = True
    Dim X_Permite_Venda_APrazo As Boolean = False
    Dim X_Alerta_CP_Pendente As Boolean = False
    Dim X_Alerta_CR_Pendente As Boolean = False
    Dim X_Gerar_Multa_Separado As Boolean = False
    Dim X_Exibe_Situacao_Baixa_Titulo As Boolean = False
    Dim X_Permite_Baixa_Titulo_Cheque_Valor_Diferente As Boolean = True
    Dim Vl_Cheque As String = String.Empty
    Dim X_Solicita_Impressao_Recibo As Boolean = False
    Dim X_Abrir_Custos_CP As Boolean = True
    Dim X_Gerou_Remessa As Boolean = False
    Dim X_Abrir_Custos_CR As Boolean = True
    ''' <summary>
    ''' Although declared as String, it is initialized from the number 0, so it starts as the text
    ''' "0".
    ''' </summary>
    Public Valor_Saldo_Adto_Usado As String = 0
    Dim Cd_Conta_Fornecedor_Despesa As String = String.Empty
    Dim Ds_Conta_Fornecedor_Despesa As String = String.Empty
    Dim X_Nao_Valida_Cotacao As Boolean = False
    Public Cd_Lancamento_Cheque As String = ""
    ''' <summary>
    ''' Declared with upper bound 0, each of these arrays starts with exactly one element.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    Dim tituloRenegociado As Boolean = False
    Dim validarFiliaisCarteiraPagamento As Boolean = False
    Dim cdProjecao As Integer = 0
    ''' <summary>
    ''' ReadOnly, so the service is created once per form instance and cannot be replaced later.
    ''' </summary>
    Private ReadOnly _financeiroServico As New FinanceiroServico(RepositorioBaseEmpresarial.ObterInstancia, Nothing)

    ''' <summary>
    ''' VB runs the field initializers above before this body, so the repositories and service
    ''' already exist when InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' components stays Nothing when the designer created no components, so the check
            ' avoids calling Dispose on a null reference.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is disposed even if components.Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
