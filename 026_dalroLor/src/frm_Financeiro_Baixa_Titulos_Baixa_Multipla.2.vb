' Declares the state shared by this partial form: repositories built over the database connection,
' a public settlement model with its item index and flag, and default flags and percentage texts
' that the rest of the class reads. Every field is set by its initializer before the constructor
' body runs, so CnBanco and the shared repository instance must already be usable when the form is
' created. The constructor then builds the designer controls, and Dispose releases them before the
' base form.
Imports System.ComponentModel
Imports dalroLor.ConexaoBd
Imports dalroLor.FuncoesBd
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Extensions
Imports Mivorio.Empresarial.Entities.TiposFixos
Imports Mivorio.Empresarial.Negocios.Padroes
Imports Mivorio.Empresarial.Negocios.Servicos
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.UI.Formularios
Imports Mivorio.Empresarial.UI.Opercoes
Imports Mivorio.Empresaria.DBO.Repositorios
Imports Mivorio.Empresarial.Utilitarios.Criptografia

Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa_Multipla
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    Private _repositorioFinanceiro As New FinanceiroRepositorio(New RepositorioBaseAdodb(CnBanco))
    Private _repositorioUsuario As New UsuarioRepositorio(New RepositorioBaseAdodb(CnBanco))
    ''' <summary>
    ''' Two finance repositories exist side by side: the first wraps CnBanco through an ADODB base,
    ''' while this one uses the instance returned by RepositorioBaseEmpresarial.ObterInstancia.
    ''' </summary>
    Private _financeiroRepositorio As New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
    Public ModeloBaixa As New Modelo_Baixa_Titulos
    Public ItemModeloBaixa As Integer = -1
    Public X_Modelo_Baixa_Titulo As Boolean = False
    Dim Ds_Titulos As New DataSet
    Dim Bs_Titulos As New BindingSource
    ''' <summary>
    ''' Assigning the Integer 0 to a String stores the text "0" by implicit conversion, which is the
    ''' same value Pr_Desconto_Calculado gets from its literal.
    ''' </summary>
    Dim Pr_Juro_Padrao As String = 0
    Dim Pr_Multa_Padrao As String = 0
    Dim Pr_Maximo_Desconto As String = 0
    Dim X_Controle_Pagamento As Boolean = False
    Dim X_Custos_Parcelas As Boolean = False
    Dim Cod_Historico_Adto As String = ""
    Dim X_Baixa_Remessa As Boolean = True
    Dim X_Alerta_CP_Pendente As Boolean = False
    Dim X_Alerta_CR_Pendente As Boolean = False
    Dim X_Exibe_Situacao_Baixa_Titulo As Boolean = False
    Dim X_Exibir_Centro_Custo_Conta_Gerencial_Baixa As Boolean = False
    Dim X_Gerar_Multa_Separado As Boolean = False
    Dim X_Padrao_Baixar_Adiantamento_Baixa_Multipla As Boolean = False
    Dim X_Solicita_Impressao_Recibo As Boolean = False
    Dim X_Autoriza_Desconto_Titulo_Vencido As Boolean = False
    Dim X_Autoriza_Desconto_Financeiro As Boolean = False
    Dim Pr_Desconto_Calculado As String = "0"
    Dim Vl_Maximo_Desconto_Financeiro As Double = 0
    Public RealizaBaixaAdiantamento As Boolean = False
    Dim UtilizaAdiantamentoEntidade As Boolean = False
    Public Cd_Lancamento_Cheque As String = ""
    Dim validarFiliaisCarteiraPagamento As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes MyBase.Dispose run even if disposing the components throws, and the
        ' components are skipped when they are Nothing or when disposing is False.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
