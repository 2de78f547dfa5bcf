' Declares the controls and per-instance state of a Windows Forms form whose class is declared
' Partial, so every field here is shared with the rest of the same class. The controls are mostly
' panels pairing a label with a text box, plus a flow layout panel and an operation-type label and
' button. All of them are Friend WithEvents, so handlers elsewhere in the class can attach through
' Handles clauses. The remaining fields hold Decimal running totals for product, service and tax
' amounts, numeric and Boolean flags, decimal-place counts, and references to repository and
' service objects. Nothing is initialized here, so numbers start at 0, Booleans at False and
' object references at Nothing until other code of the class assigns them.
Imports System.Data.SqlClient
Imports ADODB
Imports AutoMapper
Imports Microsoft.VisualBasic.ApplicationServices
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Dominio.Entidades
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.NotaFiscal
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Entities.Relatorio
Imports Mivorio.Empresarial.Entities.ReportParameter
Imports Mivorio.Empresarial.Entities.Usuarios
Imports Mivorio.Empresarial.IntegracaoNfseNotaFacil
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Faturamento.NotaVenda
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Negocios.Fcp
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa
Imports Mivorio.Empresarial.IntegracaoTalroLix.Entidades
Imports Mivorio.Empresarial.Negocios.Contabilidade

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend lets any code in the same assembly reach these controls. Because each field is
    ''' WithEvents, assigning a new instance to it moves Handles-bound handlers off the old object
    ''' and onto the new one.
    ''' </summary>
    Friend WithEvents PanelQtdeCigarro As Panel
    Friend WithEvents LabelQtdCigarro As Label
    Friend WithEvents txt_QtdCigarro As TextBox
    Friend WithEvents PanelQtdeBebida As Panel
    Friend WithEvents LabelQtdBebida As Label
    Friend WithEvents txt_QtdBebida As TextBox
    Friend WithEvents PanelQtdeFumo As Panel
    Friend WithEvents txt_QtdFumo As TextBox
    Friend WithEvents LabelQtdFumo As Label
    Friend WithEvents Panel8 As Panel
    Friend WithEvents Label32 As Label
    Friend WithEvents ed_ValorImpostoSeletivo As TextBox
    Friend WithEvents Panel14 As Panel
    Friend WithEvents Label37 As Label
    Friend WithEvents ed_ValorCbs As TextBox
    Friend WithEvents Panel9 As Panel
    Friend WithEvents Label33 As Label
    Friend WithEvents ed_ValorIbsMunicipal As TextBox
    Friend WithEvents Panel13 As Panel
    Friend WithEvents Label36 As Label
    Friend WithEvents ed_ValorIbsEstadual As TextBox
    ''' <summary>
    ''' A FlowLayoutPanel lays out its children one after another by their index in Controls, and an
    ''' invisible child takes no space. Hiding or reordering a child therefore shifts every child
    ''' after it.
    ''' </summary>
    Friend WithEvents PanelGeral As FlowLayoutPanel
    Friend WithEvents Panel6 As Panel
    Friend WithEvents Label14 As Label
    Friend WithEvents ed_Item As TextBox
    Friend WithEvents Panel5 As Panel
    Friend WithEvents Label29 As Label
    Friend WithEvents ed_TotalVl_Produtos As TextBox
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Label15 As Label
    Friend WithEvents ed_DescTotal As TextBox
    Friend WithEvents Panel7 As Panel
    Friend WithEvents Label25 As Label
    Friend WithEvents PanelVlIcms As Panel
    Friend WithEvents Label17 As Label
    Friend WithEvents ed_Icms As TextBox
    Friend WithEvents PanelVlIcmsSt As Panel
    Friend WithEvents Label18 As Label
    Friend WithEvents ed_icmsSt As TextBox
    Friend WithEvents PanelFcp As Panel
    Friend WithEvents Label19 As Label
    Friend WithEvents ed_fcpSt As TextBox
    Friend WithEvents PanelIpi As Panel
    Friend WithEvents Label22 As Label
    Friend WithEvents ed_ipi As TextBox
    Friend WithEvents Label64 As Label
    Friend WithEvents lblTipoOperacao As Label
    Friend WithEvents btnTipoOperacao As Button
    Friend WithEvents Label66 As Label



    Private Linha_Atual As Integer

    Private _usuario As Usuario

    ''' <summary>
    ''' A class-level Dim is private, the same access as the Private fields around it. The two
    ''' spellings mean the same thing throughout this class.
    ''' </summary>
    Dim _limiteLote As Boolean


    Private iTopRow As Integer


    Private _produtoAnterior As String


    Private _gradeTributariaServico As GradeTributariaServico

    Private _valorProdutos As Decimal

    Private Numero_Casas_Decimais_Quantidade As Integer
    Private Numero_Casas_Decimais_Vl_Unitario As Integer
    Private _configuracaoFaturamento As FaturamentoConfiguracao

    ''' <summary>
    ''' Typed Byte rather than Boolean, like Usa_Controle_por_Almoxarifado and
    ''' Usa_Controle_Natureza_Estoque, so it starts at 0 and can hold more than two values.
    ''' </summary>
    Dim Usa_Controle_por_Lote As Byte

    ''' <summary>
    ''' These totals use Decimal, which keeps base-10 amounts exact. For example, 0.10 + 0.20 gives
    ''' exactly 0.30, where Double would give 0.30000000000000004.
    ''' </summary>
    Private _valorBaseIcms As Decimal
    Private _valorPis As Decimal
    Private _valorCofins As Decimal
    Private _campoComFoco As String
    Private _valorIcms As Decimal
    Private _valorIcmsSubst As Decimal
    Private _valorIpi As Decimal
    Private _valorServicos As Decimal
    Private _valorAproximadoTributos As Decimal
    Private _numeroItens As Integer
    Private _valorBaseIcmsSubst As Decimal

    Private _valorRetencoes As Decimal
    Private _valorRetencoesProdutos As Decimal

    Private _valorTotalDescontos As Decimal

    Private _configuracaoEmpresa As Mivorio.Empresarial.Dominio.Entidades.Empresa


    Private _valorTotalMateriasContrato As Decimal

    Private _valorFcpSt As Decimal
    Private itemSelecionado As Integer
    Dim Usa_Controle_por_Almoxarifado As Byte
    Dim aliquotaIPI As Decimal
    Dim numeroFci As Integer

    ''' <summary>
    ''' One of two Public fields declared here, along with MetroQuadradoCalculado, so code outside
    ''' the form can read or overwrite it without going through any method of the form.
    ''' </summary>
    Public comissao As Decimal

    Dim Usa_Controle_Natureza_Estoque As Byte

    Private X_Comissao_NF As Boolean
    Private X_Altera_ICMS As Boolean
    Private X_Altera_CME As Boolean
    Private X_Preco_Venda_Custo_Medio As Boolean

    Private X_Unidade_Inteira As Boolean
    Private X_Nome_Venda_Produto As Boolean

    Dim Ds_Renasem As String
    Dim X_Produto_Promocao As Boolean
    Dim Promocao As Promocao
    Dim Ds_Mensagem_Promocao As String


    Dim valorUnitarioMoeda As Decimal

    ' Grade Tributaria
    Dim Ds_Grade_Tributaria As DataSet
    Dim Ds_UF_Entidade As String
    Dim Ds_UF_Filial As String

    ''' <summary>
    ''' Declared Long while most other numeric settings in the class are Integer, so assigning one
    ''' of these to an Integer field needs a narrowing conversion.
    ''' </summary>
    Dim Nr_Metodo_Calculo_ST As Long
    Dim Nr_Metodo_Calculo_ST_Base As Long

    Dim X_Permite_Alterar_Vendedor As Boolean

    Private X_Permite_Desconto_Item As Boolean

    Dim reducaoIcms As Decimal
    Dim reducaoIcmsSt As Decimal

    Dim X_Permite_Desconto_Item_Promocao As Boolean


    Private descricaoCme As String
    Private abreviatura As String


    Dim X_Simples_Remessa_Entrega_Futura As Boolean

    Dim AcaoLocalizar As Boolean
    Public MetroQuadradoCalculado As Decimal


    Private _dadosProduto As Produto
    Dim aliquotaIcms As Decimal

    Dim aliquotaIcmsSubs As Decimal
    Dim valorUnitarioSugerido As Decimal
    Dim valorDiferencaIcmsSt As Decimal
    Dim isEvento As Boolean


    Dim X_Detalhar_Custos_Automatico As Boolean

    Dim margemSt As Decimal


    ''' <summary>
    ''' Kept as text rather than a number, so comparing it with a numeric value needs an explicit
    ''' conversion.
    ''' </summary>
    Dim valorCampoCarteiraAnterior As String

    Dim Nr_Regime_Apuracao_Custo As Integer

    Dim Nr_Tributacao As Integer
    ''' <summary>
    ''' Stored as a String even though its name suggests a percentage, so arithmetic on it depends
    ''' on parsing the text with the current culture's decimal separator.
    ''' </summary>
    Dim Pr_Credito_Simples_Nacional As String


    Dim X_Alterou_Valores As Boolean

    ''' <summary>
    ''' A Byte flag, unlike the Boolean X_Gera_Creditos beside it, so code testing it compares
    ''' numeric values.
    ''' </summary>
    Dim X_Gera_Danfe_Paisagem_Retrato As Byte
    Dim X_Gera_Creditos As Boolean
    Dim Vl_Pre_Emprego As String

    Dim Cod_Tipo_Empresa As Long

    Dim Desc_Especie As String
    Dim Desc_Marca As String

    Dim Ds_Software_NFSE As String
    Dim X_Serie_NFSE As Boolean
    Dim X_Serie_NFS As Boolean

    Dim X_Data_Hora_Saida_NF As Boolean

    ''' <summary>
    ''' Unlike the Decimal tax totals such as _valorIcms, this amount is a String. Adding it to them
    ''' needs a parse, and the result depends on how the text was formatted.
    ''' </summary>
    Dim Vl_ICMS_Total_NF As String

    Dim valorUnitarioSt As Decimal

#Region " Lojas Franca "

    Dim cdRaisMunicipio As Integer

    Dim integracaoPE As Boolean

    Private ambiente As Integer

    Private CodigoMoeda As String

#End Region

    Private TipoEmpresa As Integer

    Private _vendaProcessada As VendaProcessada

    Dim _imagemCarregada As Image

    ''' <summary>
    ''' Service, repository and context references from here down start as Nothing. Any member
    ''' access on one before the class assigns it throws NullReferenceException.
    ''' </summary>
    Private _contexto As BancoContexto

    Private _loteServico As LoteServico

    Private _estoqueServico As EstoqueServico
    ''' <summary>
    ''' _entidadeRepositorio further down has the same EntidadeRepositorio type but is a separate
    ''' field. Assigning one leaves the other unchanged.
    ''' </summary>
    Private _repositorioEntidade As EntidadeRepositorio


    Private _notaVendaServico As NotaVendaServico

    Private _frmConferenciaProdutosNotaFiscal As frmConferenciaProdutosNotaFiscal

    Private codigoCliente As String

    Private _buscarFaturamentoServico As FaturamentoServicoBusca


    Private _nomeCliente As String
    Private _dataAtualizacao As Date

    Private _percentualDescontoReal As Decimal

    ''' <summary>
    ''' This field's type, BuscaFaturamentoServico, differs from the FaturamentoServicoBusca type
    ''' held in _buscarFaturamentoServico above, despite the similar field names.
    ''' </summary>
    Private _buscaFaturamentoServico As BuscaFaturamentoServico
    Private _buscaEntidadeServico As BuscaEntidadeServico
    Private _reformaTributariaServico As Mivorio.Empresarial.Negocios.ReformaTributaria.ReformaTributariaServico

    Private _classificacaoTributariaServico As ClassificacaoTributariaServico

    Private __integracaoTalroLix As Mivorio.Empresarial.IntegracaoTalroLix.IntegracaoTalroLix


    Private validaQuantidadeVendasAbertas As Boolean

    Private _entidadeRepositorio As EntidadeRepositorio

    Private _fcpServico As FcpServico

    ''' <summary>
    ''' Decimal fields start at 0, so before any assignment a check of either balance sees zero
    ''' rather than an unknown value.
    ''' </summary>
    Dim _saldoCota As Decimal

    Dim _volumeSaldoCota As Decimal


    Private _formaPagamento As Mivorio.Empresarial.BD.Tabelas.FormaPagamento

    Private _lancamentoValidacoes As LancamentoFormaPagamentoValidacoesServico
    Private _validacaoFormaPagamento As Mivorio.Empresarial.Entities.Faturamento.Parametros.RetornoValidacaoFormaPagamento
    Private _lancamentoServico As PagamentoLancamentoServico

End Class
