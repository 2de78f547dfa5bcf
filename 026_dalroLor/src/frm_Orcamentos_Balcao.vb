' Declares the instance state shared by the members of the partial form class
' frm_Orcamentos_Balcao: ADODB recordsets, many Boolean flags, String and numeric settings,
' data-binding objects, and repository and service fields from the Mivorio.Empresarial libraries.
' Because these are fields rather than locals, every member of the class, in any of its partial
' files, reads and writes the same copy. Public fields can also be assigned by code outside the
' form. The FormaPagamento alias on the last import makes _formaPagamento the
' Mivorio.Empresarial.BD.Tabelas.FormaPagamento type.
Imports System.ComponentModel
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Faturamento.Orcamento
Imports Mivorio.Empresarial.Negocios.Faturamento.Validacoes
Imports Mivorio.Empresarial.Negocios.Fcp
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Faturamentos.Orcamentos
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports FormaPagamento = Mivorio.Empresarial.BD.Tabelas.FormaPagamento
Partial Public Class frm_Orcamentos_Balcao

    Private _funcoesGenericasEnderecoEntrega As FuncoesGenericasEnderecoEntrega
    ''' <summary>
    ''' Public, so code outside the form can assign it; as a String field it starts as Nothing.
    ''' </summary>
    Public Called As String
    ''' <summary>
    ''' A single Private statement declares all three fields as ADODB.Recordset. Each stays Nothing
    ''' until assigned, so reading any of them before that throws a NullReferenceException.
    ''' </summary>
    Private TbCabecalho, TbItens, TbTotais As ADODB.Recordset
    Private toolTipParaLabel As ToolTip
    Private TbPermissoes As ADODB.Recordset

    ''' <summary>
    ''' Dim at class level declares a Private field, so these are visible only inside this class.
    ''' </summary>
    Dim X_Alterou_Valores As Boolean
    Dim Linha_Atual As Integer
    Dim iTopRow As Integer
    Dim Numero_Casas_Decimais_Quantidade As Integer
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer
    Dim _configuracoesUsuario As Mivorio.Empresarial.Entities.Usuarios.Usuario

    Private _usuarioRepositorio As UsuarioRepositorio
    ''' <summary>
    ''' Usa_Tipo_Embalagem is a Byte (0 to 255), not a Boolean, so it can hold more than two states.
    ''' </summary>
    Dim Nr_Tipo_Alteracao As Integer, Usa_Tipo_Embalagem As Byte
    Dim Ds_Contas_AReceber As DataSet
    Dim Bs_Contas_AReceber As BindingSource
    Dim X_Unidade_Inteira As Boolean
    Dim X_Altera_Valor_Orcamento As Boolean
    Dim X_Permitir_Desconto_Item As Boolean

    Dim X_Produto_Promocao, X_Permite_Desconto_Item_Promocao As Boolean
    Dim Promocao As Promocao
    Dim X_Produto_Condicao_Especial As Boolean
    ''' <summary>
    ''' With one As clause after a comma list, VB gives both variables the type String.
    ''' </summary>
    Dim Vl_Unitario_Condicao_Especial, Ds_Mensagem_Promocao As String
    Dim X_Valida_Estoque_Orcamento, X_Valida_Estoque_Gerar_Pedido As Boolean
    Dim X_Exibir_Dados_Estoque As Boolean
    Dim X_Ordem_Alfabetica As Boolean
    Dim X_Exportar_OBS_Ordem_Producao As Boolean
    ''' <summary>
    ''' The percentage is held as text, so it must be converted before any arithmetic or comparison
    ''' with a number.
    ''' </summary>
    Dim Pr_Maximo_Desconto_Promocao As String
    Dim Vl_Desconto_Itens As String
    Dim _exibirPendenciaFinanceira As Boolean
    Dim Pr_Maximo_Desconto_Usuario As String
    Dim X_Fluxograma_Situacoes As Boolean
    ''' <summary>
    ''' Usa_Controle_por_Almoxarifado is a Byte like Usa_Tipo_Embalagem, not a Boolean.
    ''' </summary>
    Dim Usa_Controle_por_Almoxarifado As Byte
    Dim Cod_Almoxarifado_Padrao As String
    Dim X_Finalizar_Orcamento_Gerar_Pedido As Boolean
    Dim X_Atualizar_Orcamento_Vencido As Boolean
    Dim X_Validar_Comissao_Tabela_Preco As Boolean
    Dim Ds_Especie_NFE, Ds_Marca_NFE As String
    Dim X_Validar_Desconto_Vl_Minimo_Venda As Boolean
    Dim Cod_Tabela_Preco_Validar As String
    Dim X_Exibir_Margem As Boolean
    Dim X_Copiar As Boolean
    Dim X_Sugerir_OBS_NF As Boolean
    Dim Pr_Indice_Forma_Pagamento, Nr_Metodo_Calculo_Indice_Forma_Pagamento As String
    Dim X_Regra_OBS_Gerar_NF As Boolean
    Dim X_Utiliza_Custo_Digitado As Boolean
    Dim X_Habilitar_Comissao, X_Comissao_Orcamento As Boolean
    Dim Nr_Indicador_Desconto As Integer
    ''' <summary>
    ''' All eight freight and tax-rate fields share the trailing As String, so each value is stored
    ''' as text.
    ''' </summary>
    Dim Vl_Frete, Aliquota_INSS, Aliquota_IRRF, Aliquota_CSLL, Aliquota_ICMS, Aliquota_ISS, Aliquota_ICMS_ST, Aliquota_Margem_ST As String
    'OS-19666-2021-0000285917-QSS-156
    Dim Pr_Reducao_ICMS As String
    Dim X_Obrigatorio_Informar_Tipo_Orcamento As Boolean
    Dim IsObrigatorioInformarPontoRetirada As Boolean
    Dim X_Cancelar_Nota_Fiscal_Vinculada As Boolean
    Dim Cod_Tipo_Orcamento_Padrao As String
    Dim Ds_Tipo_Orcamento_Padrao As String
    Dim Cod_Status_Padrao As String
    Dim Ds_Status_Padrao As String
    Dim Cd_Situacao As String
    Dim Ds_Situacao As String
    Dim Ds_Validade_Padrao As String
    Dim Ds_Impostos_Padrao As String
    ''' <summary>
    ''' Long, so the day count can exceed the Integer range.
    ''' </summary>
    Dim Nr_Dias_Validar_Vencimento As Long
    Dim X_Validar_Vencimento As Boolean
    Dim Nr_Registro_Ultimas_Vendas As String
    Dim Cd_Transportador_Redespacho As String
    Dim X_Obrigar_Indicador_Venda As Boolean
    Dim X_Metodo_Calculo_Margem As Boolean
    Dim Cod_Frete_Padrao As String
    'OS-14969-2019-0000267564-QSS-118
    Dim X_Bloquear_Lcto_Dias_Venda_Vencido As Boolean
    'OS-14980-2019-0000266978-QSS-118
    Dim X_Usa_Desconto_Valor As Boolean
    Dim X_OBS_Carteira_NF As Boolean
    Dim X_OBS_FrPagto_NF As Boolean
    Dim X_OBS_Vendedor_NF As Boolean
    'OS-13777-2019-0000266341-QSS-118
    Dim X_Finaliza_Ordem_Producao As Boolean
    Dim X_PDV As Boolean
    Dim X_Obrigar_Situacao As Boolean
    'OS-15638-2019-0001019859-QSS-118
    Dim X_Validar_Carteira_Forma_Pagamento As Boolean
    Dim X_Atualizar_Valores_Tabela_Preco As Boolean
    Dim Nr_Relatorio_Padrao As Long
    Dim X_Calcula_Qtde_Peso_Item As Boolean
    Dim X_Permite_OC_Repetida As Boolean
    Dim Cd_FrPagamento As String
    Dim Cd_Carteira As String
    Dim Nr_Dias_Verificar_Ultima_Venda As Long
    Dim PossuiCondicaoEspecial As Boolean
    ''' <summary>
    ''' This class-level field is named e. Inside any method that has a parameter also named e, the
    ''' parameter hides this field unless Me.e is written.
    ''' </summary>
    Dim e As CancelEventArgs
    Dim X_Exibir_Pendecia_Financeira_Orcamentos As Boolean
    Dim X_Permitir_Desconto_Condicao_Especial_Superior_Usuario As Boolean
    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean
    Dim Dt_Servidor As String
    Dim X_Gerar_Codigo_Nome_Obs_NF As Boolean
    Dim X_Atualiza_Valor_Unitario_Vencimento As Boolean

    'SubModulo Ordemservico
    Dim X_Faturamento_Rapido As Boolean
    Dim X_Deduzir_Desconto_Financeiro As Boolean

    'VER QRM-73
    Dim X_Conferencia As Boolean
    ''' <summary>
    ''' Color is a structure, so until it is assigned this field holds Color.Empty rather than
    ''' Nothing.
    ''' </summary>
    Dim Cor_Promocao As Color

    'QRM-329 
    Dim Ds_Pesquisa_Item As DataSet
    Dim Bs_Pesquisa_Item As BindingSource
    Dim Dt_Adapter_Item As OleDb.OleDbDataAdapter

    ''' <summary>
    ''' Declared without a size, these arrays are Nothing until assigned or ReDim'd, so reading
    ''' Length before that throws.
    ''' </summary>
    Dim Vetor_Dados_Atual() As String
    Dim Vetor_Dados_Anterior() As String

    Dim Vetor_Dados_Atual_Itens() As String
    Dim Vetor_Dados_Anterior_Itens() As String
    ''' <summary>
    ''' Public Strings, so callers outside the form can set the product's minimum width, height and
    ''' square-metre values before using the form.
    ''' </summary>
    Public Nr_Largura_Minima_Produto As String
    Public Nr_Altura_Minima_Produto As String
    Public Nr_Metro_Quadrado_Minimo_Produto As String
    Public Cod_LancamentoNFVenda As String


    ' var para verificar se algum produto foi selecionado
    Public X_Retornou_Pesquisa_Produto As Boolean
    Dim X_Exibir_Adiantamento_Cliente As Boolean


    Dim gerarObservacao As Boolean
    Private X_Preco_Venda_Custo_Medio As Boolean
    Dim X_Alterou_FrPgto As Boolean

    Dim Al_PIS As String
    Dim Al_COFINS As String
    Public Cd_Usuario_Autorizou As String
    Dim X_Editou As Boolean

    ' regra de colocar ao final da NF o cod + nome do produto 
    Dim X_Nome_Venda_Produto As Boolean
    'X_Verifica_Configuracao_Item
    Dim X_Verifica_Configuracao_Item As Boolean

    Dim X_F7_Pressionado As Boolean
    Dim X_Tipo_Alteracao As Boolean

    Dim X_Atualizar_Valor_Unitario As Boolean
    ''' <summary>
    ''' As a Decimal field it starts at 0 and is Public, so outside code can read or set it.
    ''' </summary>
    Public MetroQuadradoCalculado As Decimal
    Dim autorizaValorInferiorMinimoCarteira As Boolean
    Private UtilizarMetodoGlobalCalculoMargem As Boolean

    'OS-38709 - 2023
    Private AcaoLocalizar As Boolean

    Dim usaControleLote As Boolean
    Public MensagemMetrosCubicos As String
    Private RecalcularParcelas As Boolean

    'OS-2289-2024
    Private prReducaoIcmsSt As Decimal

    'OS-0798-2024
    Private validarFiliaisCarteiraPagamento As Boolean
    Public CodLancamentoServico As String
    Public Cod_CME As String
    Private ClienteAtivo As Boolean
    Private codigoLote As String
    Private codigoAlmoxarifado As String

    Private _codigoItemEnderecoEntrega As Integer

    Private _condicaoEspecialServicoAnterior As Boolean

    ''' <summary>
    ''' Nothing until a list is created, so Add or Count on it before that throws.
    ''' </summary>
    Private LotesIndisponiveis As List(Of Produto)

    Private controlarLiberacaoDesconto As Boolean
    ''' <summary>
    ''' Held as a Double, while the two percentages below are Decimal. Combining them needs an
    ''' explicit conversion when Option Strict is On.
    ''' </summary>
    Private percentualDesconto As Double

    Private PercentualImpostoSeletivo As Decimal
    Private PercentualCompraGovernamental As Decimal

    ''' <summary>
    ''' A single context field, kept alongside the repositories and services declared below.
    ''' </summary>
    Private _contexto As BancoContexto

    ''' <summary>
    ''' MaterialRepositorio and _materialRepositorio are two distinct fields of the same type;
    ''' assigning one leaves the other Nothing.
    ''' </summary>
    Private AlmoxarifadoRepositorio As AlmoxarifadoRepositorio
    Private Repositorio As RepositorioBase
    Private MaterialRepositorio As MaterialRepositorio
    Private _empresaRepositorio As EmpresaRepositorio
    ''' <summary>
    ''' _faturamentoRepositorio and _repositorioFaturamento are separate FaturamentoRepositorio
    ''' fields and can refer to different instances.
    ''' </summary>
    Private _faturamentoRepositorio As FaturamentoRepositorio
    Private _materialRepositorio As MaterialRepositorio
    Private _orcamentoRepositorio As OrcamentoRepositorio

    Private _buscaOrcamentoServico As BuscaOrcamentoServico
    Private _classificacaoTributariaServico As ClassificacaoTributariaServico
    Private _entidadeServico As BuscaEntidadeServico
    Private _estoqueServico As EstoqueServico
    Private _loteServico As LoteServico
    Private _orcamentoServico As OrcamentoServico
    Private _reformaTributariaServico As ReformaTributariaServico
    Private _fcpServico As FcpServico
    Private _formaPagamento As FormaPagamento
    Private _lancamentoValidacoes As LancamentoFormaPagamentoValidacoesServico
    Private _lancamentoCarteiraValidacoes As LancamentoCarteiraValidacoesServico
    ''' <summary>
    ''' Holds a returned validation result object, not a service, so its contents belong to the last
    ''' time it was assigned.
    ''' </summary>
    Private _validacaoFormaPagamento As RetornoValidacaoFormaPagamento
    Private _validacaoCarteira As RetornoValidacaoCarteira
    Private _repositorioFinanceiro As FinanceiroRepositorio

    Private _repositorioFaturamento As FaturamentoRepositorio

    ''' <summary>
    ''' Despite its name, this field's type is the ConfiguracoesFinanceiro entity, not a repository.
    ''' </summary>
    Private _repositorioFinanceiroa As Mivorio.Empresarial.Entities.Financeiro.ConfiguracoesFinanceiro

    Private _lancamentoServico As PagamentoLancamentoServico

End Class
