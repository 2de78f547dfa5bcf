' Holds the per-instance state of the invoice-items form. This includes the entry and NF-e status
' defaults, ADODB recordsets for header, items, totals and permissions, behaviour flags,
' tax-retention switches and percentages, and the services and repositories the form queries.
' Every field initializer runs when the form is constructed, before InitializeComponent builds the
' controls, so these collaborators exist as soon as the form does. Dispose releases the designer
' component container before the base form is torn down.
Imports System.ComponentModel
Imports dalroLor.ClassesAuxiliares
Imports dalroLor.CompartilharDadosFrmNotasFaturamento
Imports dalroLor.MaskEdit
Imports dalroLor.Validacoes
Imports dalroLor.Partial_Variaveis
Imports dalroLor.Sub_Funcoes
Imports nMivorio.Feed.QST73215
Imports jalneMex
Imports Ninject
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Entities.Armamento
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Gerais
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Armamento
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Utilitarios.Enums
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.Empresarial.Utilitarios.Enums.Servicos.Faturamento

Partial Public Class frm_Notas_Faturamento_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each new form starts as a pending entry whose NF-e has not been sent.
    ''' </summary>
    Private _statusLancamento As EStatusLancamento = EStatusLancamento.Pendente
    Private _statusNfe As EStatusNfe = EStatusNfe.NaoEnviada


    ''' <summary>
    ''' Built during construction, so whatever Codigo_Filial and Codigo_Empresa hold at that moment
    ''' is what this lookup receives.
    ''' </summary>
    Private _buscarRegistroArmamento _
        As BuscarDadosRegistroArmamento = New BuscarDadosRegistroArmamento(RepositorioBaseEmpresarial.ObterInstancia,
                                                                           Codigo_Filial,
                                                                           Codigo_Empresa)

    Dim Al_COFINS As Decimal = 0.00
    Dim Al_PIS As Decimal = 0.00
    Dim CamposCalculoInterno As New CamposCalculoValorUnitarioSt
    Dim Cod_Almoxarifado_Padrao As String = ""
    Dim Cod_Tabela_Preco_Validar As String = ""
    Dim Cod_Vendedor_Indicador As String = ""
    Dim Ds_Almoxarifado_Padrao As String = ""
    Dim Ds_OBS_Grade_Tributaria As String = String.Empty
    Dim LotesIndisponiveis As New List(Of Produto)
    Dim nr_Percentual_Retencao_Cofins As Decimal = 0.00
    Dim nr_Percentual_Retencao_Pis As Decimal = 0.00
    Dim Pr_Maximo_Desconto_Promocao As String = "0"
    Dim Pr_Maximo_Desconto_Usuario As String = ""
    Dim TbNotaFaturamento_Total As ADODB.Recordset = New ADODB.Recordset
    Dim TbNotaFaturamentoCabecalho As ADODB.Recordset = New ADODB.Recordset
    Dim TbNotaFaturamentoItens As ADODB.Recordset = New ADODB.Recordset
    Dim TbPermissoes As ADODB.Recordset = New ADODB.Recordset
    Dim toolTipParaLabel As New ToolTip()
    Dim UsaControleLote As Boolean = False
    ''' <summary>
    ''' Declared with upper bound 0, so each array starts with exactly one element.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String
    Dim Vetor_Dados_Atual(0) As String
    Dim X_Altera_Valor_Faturamento As Boolean = True
    Dim X_Cod_Identificacao_OBS As Boolean = False
    Dim X_Desconto_Quantidade As Boolean = False
    Dim X_Editou As Boolean = False
    Dim X_Exibir_Dados_Estoque As Boolean = False
    Dim X_Gerar_Observacao_Regra_Automatico As Boolean = False
    Dim X_Permitir_Desconto_Condicao_Especial_Superior_Usuario As Boolean = False
    Dim X_Permitir_Usuario_Almoxarifado As Boolean = True
    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    Dim X_Verifica_Configuracao As Boolean = False
    Dim xAbrirTelaParaInserirNovoRegistro As Boolean = False

    ''' <summary>
    ''' Gets its database context from the Ninject kernel, unlike the item service and repositories
    ''' that take RepositorioBaseEmpresarial.ObterInstancia.
    ''' </summary>
    Private _buscarArmamentoServico As BuscaArmamentosServico _
        = New BuscaArmamentosServico(IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)())

    Private _itemLancamentoServico As IItemLancamentoServico _
        = New ItemLancamentoServico(RepositorioBaseEmpresarial.ObterInstancia)

    Private _materialRepositorio As MaterialRepositorio _
        = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

    Private _regrasCalculo As RegrasCalculo = New RegrasCalculo

    Dim AlmoxarifadoRepositorio As New AlmoxarifadoRepositorio
    Public X_Retornou_Pesquisa_Produto As Boolean = False
    Dim GravacaoAutomaticaLote As Boolean = False
    ''' <summary>
    ''' Declared without a type, so it is an Object and can hold DBNull.Value, its starting value,
    ''' or an actual code.
    ''' </summary>
    Private CodigoRegistroArmamento = DBNull.Value

    ''' <summary>
    ''' All six retention switches, for COFINS, CSLL, INSS, IRRF, ISS and PIS, start off.
    ''' </summary>
    Dim retemCofins As Boolean = False
    Dim retemCsll As Boolean = False
    Dim retemINSS As Boolean = False
    Dim retemIRRF As Boolean = False
    Dim retemISS As Boolean = False
    Dim retemPis As Boolean = False

    Dim PercentualImpostoSeletivo As Decimal = 0.00
    Dim PercentualCompraGovernamental As Decimal = 0.00

    Public Sub New()
        InitializeComponent()
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes MyBase.Dispose run even if disposing the components throws. When
        ' disposing is False, the component container is left alone and only the base runs.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
