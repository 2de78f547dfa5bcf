' Declares the state of a partial Windows Forms class and builds and tears down its designer
' controls. The state covers configuration flags, tax rates kept as text, ADODB recordsets,
' repositories and change-tracking flags. Every field receives its starting value when an instance
' is created. Field initializers run before the constructor body, so values taken from
' Variaveis.ConfiguracoesDoOrcamento and the repository instance are captured once per form. The
' constructor then calls InitializeComponent, and Dispose releases the designer's component
' container before handing off to the base Form.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports nMivorio.Feed
Imports nMivorio.Feed.Rotinas
Imports nMivorio.ServicosBancarios.Rotinas
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Modelos.OrdemServicos
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Clientes
Imports Mivorio.Empresarial.Repositorio.Contabilidade
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Repositorio.Orcamentos
Imports Mivorio.Empresarial.Repositorio.Pedidos
Imports Mivorio.Empresarial.Repositorio.Vendedores
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Orcamentos
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

#Region " Atributos "

    Dim _funcoesGenericasEnderecoEntrega As New FuncoesGenericasEnderecoEntrega
    ''' <summary>
    ''' This is read from Variaveis.ConfiguracoesDoOrcamento once, when the form instance is
    ''' created, because field initializers run before the constructor body. A later change to that
    ''' setting does not reach a form that is already open.
    ''' </summary>
    Dim Retorno_Atualizacao_Forma_Pagamento As Boolean = Variaveis.ConfiguracoesDoOrcamento.X_Atualizar_Valores_Tabela_Preco_Alterar_Fr_Pagto

#Region " Recordsets "
    ''' <summary>
    ''' Each form instance gets its own three ADODB recordset objects, created empty and not yet
    ''' opened.
    ''' </summary>
    Private TbOrcamentos As New ADODB.Recordset
    Private TbOrcamentos_Total As New ADODB.Recordset
    Private TbPermissoes As New ADODB.Recordset
#End Region

    Private FormaPagamento As New FormaDePagamento
    Private toolTipParaLabel As New ToolTip()

    Private Vl_Desconto_Itens As String = ""
    Private X_Valida_Estoque_Gerar_Pedido As Boolean = False
    Private X_Atualizar_Valores_Tabela_Preco As Boolean = False
    Private X_Finalizar_Orcamento_Gerar_Pedido As Boolean = False
    Private Nr_Dias_Validar_Vencimento As Long = 0
    Private X_Validar_Vencimento As Boolean = False
    Private X_Atualizar_Orcamento_Vencido As Boolean = False
    Private Ds_Especie_NFE As String = ""
    Private Ds_Marca_NFE As String = ""
    Private X_Regra_OBS_Gerar_NF As Boolean = False
    Private Cd_FrPagamento As String = String.Empty
    Private Cd_Carteira As String = String.Empty
    Private Vl_Frete As String = "0"
    Private X_Obrigatorio_Informar_Tipo_Orcamento As Boolean = False
    Private X_Permite_Desconto_Item_Promocao As Boolean = False
    Private X_Obrigar_Indicador_Venda As Boolean = False
    Private Cod_Tipo_Orcamento_Padrao As String = ""
    Private Ds_Tipo_Orcamento_Padrao As String = ""
    Private Nr_Dias_Verificar_Ultima_Venda As Long = 0
    Private X_Utiliza_Gerenciamento_Lotes As Boolean = False
    Private X_Copiar As Boolean = True
    Private Cod_Frete_Padrao As String = String.Empty
    Private X_Bloquear_Lcto_Dias_Venda_Vencido As Boolean = False
    Private X_Exibir_Adiantamento_Cliente As Boolean = False
    Private Cd_Transportador_Redespacho As String = String.Empty

    Private Al_PIS As String = "0"
    Private Al_COFINS As String = "0"

    ''' <summary>
    ''' These fields are declared as String but initialised with the integer 0, which VB converts
    ''' implicitly, so each starts as the text "0".
    ''' </summary>
    Private Aliquota_INSS As String = 0
    Private Aliquota_IRRF As String = 0
    Private Aliquota_CSLL As String = 0
    Private Aliquota_ICMS As String = 0
    Private Aliquota_ISS As String = 0
    Private Aliquota_ICMS_ST As String = 0
    Private Aliquota_Margem_ST As String = 0
    Private Pr_Reducao_ICMS As String = 0

    Private CodigoFormaPagamento As Int32 = 0
    Private X_Permite_OC_Repetida As Boolean = True
    Private e As New CancelEventArgs()

    Private recalcularParcelas As Boolean = False
    Private X_Exibir_Pendecia_Financeira As Boolean = False
    Private X_Exibir_Pendecia_Financeira_Orcamentos As Boolean = False
    Private X_Bloquear_Janela_Orcamento As Boolean = False

    Private X_Gerar_Codigo_Nome_Obs_NF As Boolean = False
    Private X_Faturamento_Rapido As Boolean = False
    Private X_Deduzir_Desconto_Financeiro As Boolean = False

    Private X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False

    ''' <summary>
    ''' With an upper bound of 0, each array starts with one element holding Nothing rather than as
    ''' an empty array.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    Private X_Usa_Controle_Almoxarifado As Boolean = False
    Public Cd_Usuario_Autorizou As String = ""

    Public permiteEditarValorUnitario As Boolean = True

    Public CodLancamentoServico As String = ""
    Private validarFiliaisCarteiraPagamento As Boolean = False
    Private formaPagamentoAlterada As Boolean = False

    Private PrMaximoDescontoUsuario As String = ""

    Private X_Verifica_Configuracao As Boolean = False

    Public X_Usa_Desconto_Valor As Boolean = False

    Private Repositorio As New Mivorio.Empresarial.DBO.RepositorioBase
    Private _codigoItemEnderecoEntrega As Integer = 0

    Dim ClienteAtivo As Boolean = True

    ''' <summary>
    ''' These are ReadOnly, so both repositories are built once per form from the instance returned
    ''' by RepositorioBaseEmpresarial.ObterInstancia and cannot be replaced afterwards.
    ''' </summary>
    Private ReadOnly _materialRepositorio As New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
    Private ReadOnly _financeiroRepositorio As New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

    Private _alterouFormaPagamento As Boolean = False
    Private _alterouTabelaPreco As Boolean = False

    Private _percentualIndiceFormaPagamento As Decimal = 0
    Private _numeroMetodoCalculoIndiceFormaPagamento As Decimal = 0

    Private controlarLiberacaoDesconto As Boolean = False

#End Region

    ''' <summary>
    ''' InitializeComponent must run first so the designer controls exist before any other code in
    ''' the form touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure MyBase.Dispose still runs even if releasing the components
        ' container throws.
        Try
            ' The container is released only on an explicit Dispose call (disposing True), not
            ' during finalization, and only if the designer created one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
