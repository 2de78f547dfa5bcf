' Holds the form-level state of this partial form class: option flags that start False, empty
' datasets and binding sources, default billing table names, a repository and a client list. All
' of them are created with the instance before the constructor calls InitializeComponent.
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Entidades

Imports Mivorio.FormBase.MDI
Imports Mivorio.Empresarial.Utilitarios.Math
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Dados
Imports Mivorio.Empresarial.Utilitarios.Data
Imports Mivorio.Empresarial.Utilitarios.String
Imports System.Data.OleDb
Imports ADODB
Imports Mivorio.Empresarial.Utilitarios
Imports System.Math
Imports Mivorio.FormBase.Util
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios.Convert
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Services
Imports VelmeZa
Imports Mivorio.Empresarial.Repositorio.Faturamentos

Partial Public Class frm_Pedidos_Faturamento_Agrupado

    Dim X_Recepcao_NFE_Eventos As Boolean = False
    Public X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE As Boolean = False

    ''' <summary>
    ''' The recordset is created empty here, and nothing in this class opens or fills it.
    ''' </summary>
    Private TbPermissoes As ADODB.Recordset = New ADODB.Recordset
    Dim Ds_Pedidos As DataSet = New DataSet
    ''' <summary>
    ''' Nothing here links this BindingSource to Ds_Pedidos, so its DataSource must be set before
    ''' bound controls show any rows.
    ''' </summary>
    Dim Bs_Pedidos As BindingSource = New BindingSource
    Dim Ds_Formula As String = ""

    Dim X_Exibir_Perdidos As Boolean = False
    Dim X_Exibir_Pendecia_Financeira As Boolean = False

    Dim Ds_Especie_NFE As String = ""
    Dim Ds_Marca_NFE As String = ""
    Dim X_Adicionar_Email_Entidade As Boolean = False
    Dim X_Exibir_Outras_NF As Boolean = False
    Dim X_Validar_Melhor_Forma_Pagamento As Boolean = False
    Dim X_Validar_Melhor_Forma_Pagamento_Outras_NF As Boolean = False
    Dim Nr_Base_Simples_Nacional As String = ""
    Dim X_Regra_OBS_Gerar_NF As Boolean = False
    Dim X_Exportar_Cod_Pedido_OBS_NF As Boolean = False
    Dim X_Gerar_Codigo_Nome_Obs_NF As Boolean = False
    Dim X_Gerar_MSG_Simples_Nacional_Automatico As Boolean = False

    Dim Cod_Tipo_Documento As String = "5"

    Dim X_Deduzir_Desconto_Financeiro As Boolean = False
    ''' <summary>
    ''' The HTML hex string is parsed once per form instance, and the result is an opaque Color.
    ''' </summary>
    Dim Cor As Color = ColorTranslator.FromHtml("#D2F7E0")
    Dim X_Gera_PDF_DANFE_Tabela_Auxiliar As Boolean = False
    Private _faturarNotaAgrupada As Boolean = True

    ''' <summary>
    ''' These table names and the key field are plain mutable strings with defaults, so any code
    ''' built from them uses whatever value they hold at that moment.
    ''' </summary>
    Dim Ds_Tabela_Parcela_Gerar_NF As String = "TBL_NOTAS_FATURAMENTO_PARCELAS"
    Dim Ds_Tabela_Item_Gerar_NF As String = "TBL_NOTAS_FATURAMENTO_ITENS"
    Dim Ds_Tabela_Gerar_NF As String = "TBL_NOTAS_FATURAMENTO"
    Dim Ds_Campo_Gerar_NF As String = "CD_LANCAMENTO"

    Dim X_Gerar_Outras As Boolean = False

    ''' <summary>
    ''' In VB, (0) sets an upper bound of zero, so the array starts with one element holding
    ''' Nothing.
    ''' </summary>
    Dim Vetor_Falha_NFe(0) As String
    ''' <summary>
    ''' The rates are kept as text "0", not numbers, so any arithmetic on them needs a conversion
    ''' first.
    ''' </summary>
    Dim Al_PIS As String = "0"
    Dim Al_COFINS As String = "0"

    Dim Ds_Nota As DataSet = New DataSet
    Dim Bs_Nota As BindingSource = New BindingSource

    Private _repositorioFaturamento As FaturamentoRepositorio = New FaturamentoRepositorio

    Private Cliente As New List(Of Clientes)

    Private validarFiliaisCarteiraPagamento As Boolean = False
    Private verificaLiberacaoCredito As Boolean = False
    Private controlarLiberacaoDesconto As Boolean = False

    ''' <summary>
    ''' By the time InitializeComponent runs, every field initializer above has already run, and it
    ''' must finish before any control is used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
