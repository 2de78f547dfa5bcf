' Holds the per-instance state of the quick-order form: configuration flags, percentages and
' limits kept as strings and booleans, ADODB recordsets, a BindingSource over a DataSet, and
' repository and service objects built from the shared base repository instance and the IoC
' kernel. All of these are created by field initializers, which VB runs before the constructor
' body, so they already exist when InitializeComponent builds the controls. Dispose releases the
' component container and then always hands off to the base Form.
Imports System.Windows.Forms
Imports ADODB
Imports Microsoft.VisualBasic.CompilerServices
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.Repositorio.FilialRepositorio
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Repositorio.RegraContabil
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Fcp
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Pedidos_Rapido
    Inherits Form

    'Exigido pelo Windows Form Designer

    Dim _funcoesGenericasEnderecoEntrega As New FuncoesGenericasEnderecoEntrega

    ''' <summary>
    ''' Both start empty, and the BindingSource has no DataSource until one is assigned to it.
    ''' </summary>
    Dim Bs_Contas_AReceber As BindingSource = New BindingSource()
    Dim Cod_Almoxarifado_Padrao As String = ""
    Dim Cod_Frete_Padrao As String = ""
    Dim Cod_Tabela_Preco_Validar As String = ""
    Dim Cod_Tipo_Documento_Tipo_Pedido As Long = 0
    Dim Cod_Tipo_Pedido_Padrao As String = ""
    Dim Ds_Almoxarifado_Padrao As String = ""
    Dim Ds_Contas_AReceber As DataSet = New DataSet
    Dim Ds_Especie_NFE As String = ""
    Dim toolTipParaLabel As ToolTip = New ToolTip()
    Dim Ds_Marca_NFE As String = ""
    Dim Nr_Dias_Verificar_Ultima_Venda As Long = 0
    Dim Nr_Metodo_Calculo_Indice_Forma_Pagamento As String = ""
    Dim Pr_Indice_Forma_Pagamento As String = ""
    ''' <summary>
    ''' Percentages and limits are held as strings, so any arithmetic on them needs a conversion
    ''' first. The promotion limit starts at "0", but the user limit starts as an empty string,
    ''' which does not convert to a number.
    ''' </summary>
    Dim Pr_Maximo_Desconto_Promocao As String = "0"
    Dim Pr_Maximo_Desconto_Usuario As String = ""
    ''' <summary>
    ''' Each form instance gets its own Recordset objects, and they stay closed until they are
    ''' opened.
    ''' </summary>
    Dim TbPedidos As ADODB.Recordset = New ADODB.Recordset
    Dim TbPedidos_Total As ADODB.Recordset = New ADODB.Recordset
    Dim TbPedidosItens As ADODB.Recordset = New ADODB.Recordset
    Dim TbPermissoes As ADODB.Recordset = New ADODB.Recordset

    Dim Valor_Unitario As String = ""

    Dim Vl_Desconto_Itens As String = ""
    Dim X_Bloquear_Lcto_Dias_Venda_Vencido As Boolean = False
    Dim X_Exibir_Adiantamento_Cliente As Boolean = False

    Dim X_Exportar_Cod_Pedido_OBS_NF As Boolean = True
    Dim X_Obrigatorio_Informar_Numero_Ordem_Entrega As Boolean = False
    Dim X_Obrigatorio_Informar_Tipo_Pedido As Boolean = False
    Dim X_Permite_Cancelar_Pedido As Boolean = True
    Dim X_Permitir_Usuario_Almoxarifado As Boolean = True
    Dim X_Preco_Venda_Custo_Medio As Boolean = False
    Dim X_Regra_OBS_Gerar_NF As Boolean = False
    Dim X_Solicita_Bloqueio_Pendencia_Financeira As Boolean = False
    Dim X_Permite_Copiar As Boolean = False

    Dim Al_PIS As String = "0"
    Dim Al_COFINS As String = "0"
    ''' <summary>
    ''' With implicit conversion, the numeric 0 is stored as the string "0", which matches the
    ''' initial values of Al_PIS and Al_COFINS.
    ''' </summary>
    Dim Aliquota_INSS As String = 0
    Dim Aliquota_IRRF As String = 0
    Dim Aliquota_CSLL As String = 0

    Dim X_Editou As Boolean = False
    Dim produtoGravado As Boolean = False
    Dim focoProduto As Boolean = False
    Public X_Validar_Estoque_Consumo As Boolean = False
    Dim X_Utiliza_Gerenciamento_Lotes As Boolean = False
    Dim X_Permitir_Desconto_Condicao_Especial_Superior_Usuario As Boolean = False
    Dim Ds_Obs_Cabecalho As String = String.Empty
    ''' <summary>
    ''' Each array is declared with upper bound 0, so it holds one empty element until it is
    ''' reassigned or resized.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String
    Dim Vetor_Dados_Anterior_Itens(0) As String
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Atual_Itens(0) As String
    Dim X_Deduzir_Desconto_Financeiro As Boolean = False
    Dim X_Exibe_Estoque_Almoxarifado_Pedido_Rapido As Boolean = False
    Dim X_Exibir_Pendecia_Financeira As Boolean = False
    Dim X_Gerar_Parcelas_Impressao As Boolean = False
    Public X_Gravar_OBS_Item_Ordem_Producao As Boolean = False
    Dim X_Obrigatorio_Informar_Data_Entrega_Itens As Boolean = False
    Dim X_Obrigatorio_Informar_Transportador As Boolean = False
    Dim X_Permitir_Faturar_OP_Pendente As Boolean = False
    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    Dim X_Zerar_Desconto_FrPagto As Boolean = False

    ''' <summary>
    ''' Public and initially empty, so code outside the class can read or set it directly.
    ''' </summary>
    Public Cd_Usuario_Autorizou_Pendencia_Financeira As String = String.Empty

    Dim ImpostoDoPedido As New Impostos
    Dim X_Verifica_Configuracao_Item As Boolean = False
    Dim X_Usa_Controle_Almoxarifado As Boolean = False
    Public X_Retornou_Pesquisa_Produto As Boolean = False

    Dim tipoNf As Integer = 0
    Dim EmpresaUtilizaControleLote As Boolean = False
    Dim LotesIndisponiveis As New List(Of Produto)

    Dim _codigoItemEnderecoEntrega As Integer = 0

    Dim ClienteAtivo As Boolean = True
    Dim validarFiliaisCarteiraPagamento As Boolean = False

    Dim CamposCalculoInterno As New CamposCalculoValorUnitarioSt()
    Dim AlmoxarifadoRepositorio As New AlmoxarifadoRepositorio
    Dim _itemLancamentoServico As New ItemLancamentoServico(RepositorioBaseEmpresarial.ObterInstancia)
    ''' <summary>
    ''' Built once, at construction, from the kernel's BancoContexto and the current company and
    ''' branch codes. CInt throws if either code cannot be converted to Integer, and then the form
    ''' cannot be created. A later change to those codes does not reach this service.
    ''' </summary>
    Private _loteServico As New LoteServico(IoC.Kernel.Get(Of BancoContexto)(), RepositorioBaseEmpresarial.ObterInstancia, CInt(Variaveis.Codigo_Empresa), CInt(Variaveis.Codigo_Filial), Mivorio.Empresarial.Negocios.Fcp.[Enum].OrigemLancamento.Pedido)
    ''' <summary>
    ''' Because these are ReadOnly, the repositories can be assigned only here or in the
    ''' constructor.
    ''' </summary>
    ReadOnly _repositorioFilial As New FilialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
    ReadOnly _repositorioMaterial As MaterialRepositorio = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
    Dim controlarLiberacaoDesconto As Boolean = False
    Dim exibirTextoEstoque As Boolean = False

    ''' <summary>
    ''' New Decimal() yields zero, so both percentages start at 0D.
    ''' </summary>
    Dim PercentualImpostoSeletivo As Decimal = New Decimal()
    Dim PercentualCompraGovernamental As Decimal = New Decimal()

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' disposing is False on the finalizer path, where managed components must not be
            ' touched. The Nothing check covers the case where no container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so that the base Form still releases its handle and controls even
            ' if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
