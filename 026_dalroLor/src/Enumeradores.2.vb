Imports Newtonsoft.Json
Imports System.ComponentModel
Imports System.Runtime.Serialization

''' <summary>
''' Enumerador para tipo de status do acontecimento
''' </summary>
''' <remarks></remarks>
Public Enum EStatusProjecoesFinanceiras
    ''' <summary>
    ''' No member has value 0, so a default instance holds an undefined value.
    ''' </summary>
    <Description("Pendente")> Pendente = 1
    <Description("Gerado")> Gerado = 2
    <Description("Baixa Parcial")> BaixaParcial = 3
    <Description("Baixado")> Baixado = 4
End Enum

''' <summary>
''' Enumerador para a Forma de Faturamento da Nfce
''' </summary>
''' <remarks></remarks>
Public Enum FormaFaturamentoNfce
    ''' <summary>
    ''' ProdutosServicos is 0, so a default instance means products and services, not Produtos,
    ''' despite the listing order.
    ''' </summary>
    Produtos = 1
    ProdutosServicos = 0
    Servicos = 2
End Enum

''' <summary>
''' Enumerador para a forma a qual será feita a verificação das datas de cálculo do vencimento 
''' </summary>
Public Enum DataCalculoVencimento
    ''' <summary>
    ''' Implicit values are DataEmissaoNF = 0 and DataVencimentoNF = 1. Reordering the members
    ''' changes any stored value.
    ''' </summary>
    DataEmissaoNF
    DataVencimentoNF
End Enum

''' <summary>
''' Propriedade de cálculo de data imposto retido
''' </summary>
Public Enum TipoDataImpostoRetido
    EmissaoLancamento
    DataPagamentoRetido
End Enum

''' <summary>
''' Enumerador para tipo de data de classes que fazem uso dessa bibioteca
''' </summary>
''' <remarks></remarks>
Public Enum DataType
    FtSmallInt
    FtDate
End Enum

''' <summary>
''' Enumerador para classe de elementos que fazem parte de um formulário
''' </summary>
Public Enum ControlClass
    ''' <summary>
    ''' Only TextRight carries an EnumMember value, and Datepicker has none.
    ''' </summary>
    <EnumMember(Value:="text-right")> TextRight = 0
    Datepicker = 1
End Enum

''' <summary>
''' Enumerador usado para identificar classe cadastro
''' </summary>
Public Enum DMClassName
    TnDMSelecao
End Enum

Public Enum AlignTH
    Rigth
    Left
End Enum

Public Enum Aligment
    TaRigthJustify = 0
    TaLeftJustify = 1
End Enum

''' <summary>
''' Enumerador usado para o Tipo de Documento
''' </summary>
Public Enum TipoDocumento
    Entrada
    Saida
End Enum

''' <summary>
''' Enumerador de tipo intermediário
''' </summary>
Public Enum TipoIntermedio
    ContaPropria = 1
    ContaOrdem = 2
    Encomenda = 3
End Enum

Public Enum OrigemTela
    NotaVenda = 1
    FaturamentoAgrupado = 2
End Enum

Public Enum TipoLancamentoBoletoAgrupado
    NOTA_FATURAMENTO = 0
    OUTRAS_NOTAS = 1
End Enum

''' <summary>
''' Enumerador para valor do campo Ds_Tipo
''' </summary>
Public Enum MsgBoxTimerTipo
    ''' <summary>
    ''' Implicit values run from 0 to 2, so a default instance is Alerta.
    ''' </summary>
    Alerta
    Informacao
    Interrogacao
End Enum

''' <summary>
''' Enumerador para valor do campo Nr_Botoes
''' </summary>
Public Enum MsgBoxTimerBotao
    ''' <summary>
    ''' Each value equals its button count, and there is no 0 member.
    ''' </summary>
    Um = 1
    Dois = 2
    Tres = 3
    Quatro = 4
End Enum

''' <summary>
''' Enumerador usado para identificar o tipo de tag do FireDac em tempo de execução
''' </summary>
Public Enum InputType
    Number
    [Date]
End Enum

''' <summary>
''' Enumerador Santander - Ocorrencias do arquivo retorno
''' </summary>
Public Enum OcorrenciasSantander As Byte
    ''' <summary>
    ''' Values are hexadecimal, so &amp;H12 is 18 and &amp;H62 is 98, not 12 and 62. The Byte base
    ''' caps values at 255.
    ''' </summary>
    Entrada_De_Titulo = &H1
    Baixa_De_Titulo = &H2
    Concessao_De_Abatimento = &H4
    Cancelamento_Abatimento = &H5
    Prorrogacao_De_Vencimento = &H6
    Alt_Numero_Cont_Cedente = &H7
    Alteracao_Do_Seu_Numero = &H8
    Protestar = &H9
    Sustar_Protesto = &H12
    Nao_Protestar = &H62
End Enum

''' <summary>
''' Enumerador que serve para verifica o que realmente esta acontecendo com o formulário
''' </summary>
Public Enum ETipoComportamentoFormulario
    Novo = 1
    Gravar = 2
    Editar = 3
    Localizar = 4
    Cancelar = 5
    Excluir = 6
End Enum

''' <summary>
''' Metodo para definicao dos tipos de mask que podem ser usados em campos do sistema nMivorio
''' </summary>
Public Enum TipoControle
    ''' <summary>
    ''' Values are implicit and run from 0 (Edit) to 27 (ListBoxOrdem). Inserting a member shifts
    ''' every later value.
    ''' </summary>
    <JsonProperty("ntcEdit")> Edit
    <JsonProperty("ntcComboBox")> ComboBox
    <JsonProperty("ntcMemo")> Memo
    <JsonProperty("ntcHtml")> Html
    <JsonProperty("ntcLink")> Link
    <JsonProperty("ntcLinkEdit")> LinkEdit
    <JsonProperty("ntcLinkLookupComboBox")> LinkLookupComboBox
    <JsonProperty("ntcActEmail")> ActEmail
    <JsonProperty("ntcActHomePage")> ActHomePage
    <JsonProperty("ntcActDataHora")> ActDataHora
    <JsonProperty("ntcActData")> ActData
    <JsonProperty("ntcMultData")> MultData
    <JsonProperty("ntcHistorio")> Historio
    <JsonProperty("ntcPowerParam")> PowerParam
    <JsonProperty("ntcCheckListBox")> CheckListBox
    <JsonProperty("ntcMultDataJvInspector")> MultDataJvInspector
    <JsonProperty("ntcImage")> Image
    <JsonProperty("ntcRichEdit")> RichEdit
    <JsonProperty("ntcGrid")> Grid
    <JsonProperty("ntcFieldDet")> FieldDet
    <JsonProperty("ntcCheckTreeView")> CheckTreeView
    <JsonProperty("ntcDBRichEditEditor")> DBRichEditEditor
    <JsonProperty("ntcDBRichEditJedi")> DBRichEditJedi
    <JsonProperty("ntcScrollBox")> ScrollBox
    <JsonProperty("ntcActBlob")> ActBlob
    <JsonProperty("ntcEhLibCheckBox")> EhLibCheckBox
    <JsonProperty("ntcRichEditControl")> RichEditControl
    <JsonProperty("ntcListBoxOrdem")> ListBoxOrdem
End Enum


Public Enum TipoCustoSugestaoCompra
    VL_CUSTO_MEDIO = 0
    VL_ULTIMA_COMPRA = 1
    VL_CUSTO_FINAL = 2
    VL_CUSTO_GERENCIAL = 3
End Enum

''' <summary>
''' Enumerador para o Tipo de Operacao
''' </summary>
Public Enum TipoOperacao
    Recebimento
    Pagamento
End Enum

''' <summary>
''' Enumerador para tipos de devolucoes
''' </summary>
Public Enum TipoDevolucao

    ''' <summary>
    ''' Uses the same 0 to 7 numbering as ETipoDevolucao, so a cast between the two keeps its
    ''' meaning only while both stay aligned.
    ''' </summary>
    NAO_INFORMADO = 0
    DEVOLUCAO_TOTAL_VENDA = 1
    DEVOLUCAO_PARCIAL_VENDA = 2
    DEVOLUCAO_TOTAL_COMPRA = 3
    DEVOLUCAO_PARCIAL_COMPRA = 4
    DEVOLUCAO_TOTAL_VENDA_OUTRAS_NOTAS = 5
    DEVOLUCAO_PARCIAL_VENDA_OUTRAS_NOTAS = 6
    DEVOLUCAO_CUPOM_FISCAL = 7

End Enum

Public Enum ETipoDevolucao

    NaoInformado = 0
    TotalVenda = 1
    ParcialVenda = 2
    TotalCompra = 3
    ParcialCompra = 4
    TotalVendaOutrasNotas = 5
    ParcialVendaOutrasNotas = 6
    CupomFiscal = 7

End Enum

''' <summary>
''' Enum para verificar o tipo de devolução parcial de number Serie
''' </summary>
Public Enum TipoDevolucaoNumeroSerie

    NENHUM
    PARCIAL
    TOTAL

End Enum

''' <summary>
''' Enumerador para nota de compra de uma devolucao parcial
''' </summary>
Public Enum TipoNotaDevolucaoParcial

    ''' <summary>
    ''' The values 4, 2 and 6 equal the partial return members of TipoDevolucao, which keeps casts
    ''' between them consistent.
    ''' </summary>
    NOTA_COMPRA = 4
    NOTA_VENDA = 2
    NOTA_VENDA_OUTRAS_NOTAS = 6

End Enum


''' <summary>
''' Enumerador para abertura de caixa com troco ou adiantamento
''' </summary>
''' <remarks></remarks>
Public Enum TipoOperacaoSaldo
    ''' <summary>
    ''' Nenhuma is 0 and is the default.
    ''' </summary>
    Nenhuma
    Adiantamento
    Troco
End Enum

''' <summary>
''' TipoMovimentacao
''' </summary>
Public Enum TipoMovimentacao
    ''' <summary>
    ''' Nenhum is -1, so a default instance is ResgateCheques, not Nenhum. Initialise it explicitly.
    ''' </summary>
    Nenhum = -1
    ResgateCheques = 0
    CaixaContaCorrente = 1
    ChequeRecebidos = 2
    TitulosTerceiros = 3
    TitulosReceber = 4
    TitulosPagar = 5
End Enum

''' <summary>
''' Enumerador TipoOrigemDocumentosFichaTecnica
''' </summary>
Public Enum TipoOrigemDocumentoFichaTecnica

    ''' <summary>
    ''' Later members follow on from 1, so RequisicaoEntrada is 6. No member has value 0.
    ''' </summary>
    NotaEntradaCompra = 1
    EntradaContagem
    Fracionamento
    ImportacaoCte
    OutrasNotasEntrada
    RequisicaoEntrada
End Enum

''' <summary>
''' Enumerador para ramo de atividade da empresa
''' </summary>
''' <remarks></remarks>
Public Enum RamoAtividadeEmpresa
    ''' <summary>
    ''' Shares values 1 to 12 with RamoAtividade. Casting RamoAtividade 13 or 14 into this enum
    ''' gives an undefined value.
    ''' </summary>
    Comercio = 1
    IndustriaCerealista = 2
    IndustriaQuimica = 3
    IndustriaOutros = 4
    TRR = 5
    IndustriaTextil = 6
    RevendaCombustivel = 7
    AutoCenter = 8
    AutoCenterRecapadora = 9
    TRRImportacao = 10
    Cooperativa = 11
    Praticagem = 12
End Enum


''' <summary>
''' Enumerador para ramo de atividade
''' </summary>
''' <remarks></remarks>
Public Enum RamoAtividade
    ''' <summary>
    ''' Extends RamoAtividadeEmpresa with 13 and 14. Neither enum defines 0.
    ''' </summary>
    Comercio = 1
    IndustriaCerealista = 2
    IndustriaQuimica = 3
    IndustriaOutros = 4
    Trr = 5
    IndustriaTextil = 6
    RevendaCombustivel = 7
    AutoCenter = 8
    AutoCenterComRecapadora = 9
    TrrImportacao = 10
    Cooperativa = 11
    Praticagem = 12
    TalroLix = 13
    OrgaoPublico = 14
End Enum

''' <summary>
''' Tipos de transportes utilizados em operações de exportação/importação
''' </summary>
''' <remarks></remarks>
Public Enum TipoTransporteInternacional
    Maritima = 1
    Fluvial = 2
    Lacustre = 3
    Aérea = 4
    Postal = 5
    Ferroviária = 6
    Rodoviária = 7
    Conduto = 8
    MeiosProprios = 9
    EntradaSaidaFicta = 10
    Courier = 11
    Handcarry = 12
End Enum

''' <summary>
''' Enumerador EGerarProdutoFichaTecnicaCME
''' </summary>
Public Enum EGerarProdutoFichaTecnicaCME
    ''' <summary>
    ''' Não_Gerar is 0, so an unset value means nothing is generated.
    ''' </summary>
    Não_Gerar = 0
    Gerar_Produto_Principal_e_Ficha_Tecnica = 1
    Gerar_Somente_Ficha_Tecnica = 2
    Gerar_Somente_Produto_Principal = 3
End Enum

''' <summary>
''' Origem dos Lançamentos Contábeis
''' </summary>
''' <remarks></remarks>
Public Enum EOrigemContabilLancamentoCTB
    ''' <summary>
    ''' Values jump from 8 to 30, and 9 to 29 are unused here.
    ''' </summary>
    NotaFiscal_Saida = 1
    Saida_Lancamentos_Diarios = 2
    Entrada_Lancamentos_Diarios = 3
    Financeiro_Conta_Corrente_Transferencias = 4
    ContasPagarBaixa = 5
    ContasReceberBaixa = 6
    Titulos_AReceber = 7
    Titulos_APagar = 8
    NotaFiscal_Entrada = 30
    Outras_Notas_Entrada = 31
    Outras_Notas_Saida = 32
End Enum

Public Enum BancoDDA
    Bradesco = 0
    Santander = 1
    Safra = 2
    Ailos = 3
End Enum

Public Enum BoldStyle
    Normal = 0
End Enum

''' <summary> 
''' Tipos de Formas de Pagamento
''' </summary>
Public Enum FormasDePagamento
    ''' <summary>
    ''' Members are listed out of numeric order, and there is no 0 member. Keep every value unique
    ''' when adding one.
    ''' </summary>
    DocOuTed = 3
    TedOutraTitularidade = 41
    TedMesmaTitularidade = 43
    TedTransferencia = 44
    Pix = 45
    CaixaOuReciboOp = 10
    CreditoContaCorrente = 1
    Poupanca = 5
    PagamentoConcessionaria = 13
    DarfNormal = 16
    DarfSimples = 18
    Gps = 17
    ContasETributos = 11
End Enum
