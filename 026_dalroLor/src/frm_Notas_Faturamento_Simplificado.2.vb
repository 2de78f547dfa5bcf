' Holds the state of a simplified invoicing form, together with its constructor and disposal. The
' fields cover launch and NF-e status enums, many Boolean and String settings with defaults, ADODB
' recordsets, repositories and services, and working lists. As VB instance field initializers,
' they all run when the form is constructed, before the constructor body calls
' InitializeComponent. Dispose releases the designer component container and then always defers to
' the base Form.
Imports Ninject
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Entities.Faturamento.NotaFiscal
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums
Imports Mivorio.Empresarial.Utilitarios.Enums.Empresa
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.Empresarial.Utilitarios.Enums.Materiais
Imports Mivorio.Empresarial.Utilitarios.Extensoes
Imports Mivorio.Empresarial.Servico.DocumentosEdoc
Imports Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa
Imports System.Windows.Controls.Primitives

Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Public, so code outside this class can read or overwrite the status; it starts as Indefinido
    ''' until something assigns a real launch state.
    ''' </summary>
    Public _statusLancamento As EStatusLancamento = EStatusLancamento.Indefinido
    Public _statusLancamentoFicticio As EStatusLancamento = EStatusLancamento.Indefinido
    ''' <summary>
    ''' A new form starts with its NF-e marked as NaoEnviada.
    ''' </summary>
    Public _statusNfe As EStatusNfe = EStatusNfe.NaoEnviada
    ''' <summary>
    ''' These three are Shared but not ReadOnly, so every open instance of the form sees the same
    ''' values, here 1, 0 and 1.
    ''' </summary>
    Private Shared TOTALIZADO_NF As Integer = 1
    Private Shared NUMERO_ZERO As Integer = 0
    Private Shared APRAZO As Integer = 1
    ''' <summary>
    ''' Created in code with Text "1" and exposed publicly, so other code can read or set this
    ''' origin value.
    ''' </summary>
    Public txt_Origem As New TextBox With {.Text = "1"}
    ''' <summary>
    ''' Starts as an empty list for each form instance.
    ''' </summary>
    Public listaSaldoPedido As New List(Of SaldoPedido)()
    Private X_Conferencia_Produto As Boolean = False
    Private X_Exibir_Pendecia_Financeira As Boolean = False
    Private toolTipParaLabel As New ToolTip
    ''' <summary>
    ''' The ADODB recordsets are only instantiated here; each still has to be opened before its
    ''' fields can be read.
    ''' </summary>
    Private TbNotaFaturamentoItens As New ADODB.Recordset
    Private TbNotaFaturamento_Total As New ADODB.Recordset
    ''' <summary>
    ''' Each repository is given whatever RepositorioBaseEmpresarial.ObterInstancia returns at the
    ''' moment the form is constructed.
    ''' </summary>
    Private _financeiroRepositorio As FinanceiroRepositorio = New FinanceiroRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
    Private _repositorioUsuario As UsuarioRepositorio = New UsuarioRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
    Private TbPermissoes As New ADODB.Recordset
    Private _codigoItem As Int32 = 0
    ''' <summary>
    ''' Two separate UsuarioRepositorio objects are built, this one and _repositorioUsuario, each
    ''' from its own ObterInstancia call.
    ''' </summary>
    Private _usuarioRepositorio As UsuarioRepositorio = New UsuarioRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
    Private _empresaRepositorio As EmpresaRepositorio = New EmpresaRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
    Private _codigoLancamentoAnterior As Integer = 0
    Private _codigoFreteAnterior As Int32 = 0
    Dim Cod_Almoxarifado_Padrao As String = ""
    Dim Ds_Almoxarifado_Padrao As String = ""
    Dim X_Permitir_Usuario_Almoxarifado As Boolean = True
    Dim X_Cod_Identificacao_OBS As Boolean = False
    ''' <summary>
    ''' The discount limits are kept as strings, "0" and empty, so code that uses them as numbers
    ''' must convert them first.
    ''' </summary>
    Dim Pr_Maximo_Desconto_Promocao As String = "0"
    Dim Pr_Maximo_Desconto_Usuario As String = ""
    Dim X_Altera_Valor_Faturamento As Boolean = True
    Dim Cod_Tabela_Preco_Validar As String = ""
    Dim Ds_OBS_Grade_Tributaria As String = String.Empty
    ''' <summary>
    ''' Assigning the integer 0 to a String relies on implicit conversion, so Al_PIS and Al_COFINS
    ''' both start as the text "0".
    ''' </summary>
    Dim Al_PIS As String = 0
    Dim Al_COFINS As String = 0
    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    Dim cme As Int32 = 0
    Dim Cod_Vendedor_Indicador As String = ""
    Dim X_Exibir_Dados_Estoque As Boolean = False
    Dim X_Gerar_Observacao_Regra_Automatico As Boolean = False
    Dim X_Permitir_Desconto_Condicao_Especial_Superior_Usuario As Boolean = False
    ''' <summary>
    ''' Declared with upper bound 0, so each array has exactly one element, which is Nothing until
    ''' assigned.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    Dim X_Editou As Boolean = False
    Dim X_Verifica_Configuracao As Boolean = False
    Public X_Retornou_Pesquisa_Produto As Boolean = False
    Private TbNotaFaturamentoCabecalho As New ADODB.Recordset
    Dim UsaControleLote As Boolean = False
    ''' <summary>
    ''' An empty list of Produto entries, created once per form instance.
    ''' </summary>
    Dim LotesIndisponiveis As New List(Of Produto)
    Dim X_Desconto_Quantidade As Boolean = False
    ''' <summary>
    ''' A fresh calculation-fields object is created per form instance rather than shared between
    ''' forms.
    ''' </summary>
    Private CamposCalculoInterno As CamposCalculoValorUnitarioSt = New CamposCalculoValorUnitarioSt
    Private ReadOnly _materialRepositorio As MaterialRepositorio = New MaterialRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
    Private AlmoxarifadoRepositorio As New AlmoxarifadoRepositorio
    Dim X_Cancela_NFSE_Somente_Site As Boolean = False
    Public X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE As Boolean = False
    Dim X_Ajustar_Data_Hora_Saida As Boolean = False
    Dim X_Validar_Melhor_Forma_Pagamento As Boolean = False
    Dim Cod_Cidade_NFSe As String = ""
    Dim X_Zerar_Itens_Entrega As Boolean = False
    Dim X_Gerar_MSG_Simples_Nacional_Automatico As Boolean = False
    Dim X_Gerar_Codigo_Nome_Obs_NF As Boolean = False
    Dim X_Transportador_Obrigatorio As Boolean = False
    Dim X_Veiculo_Obrigatorio As Boolean = False
    Dim X_Permitir_Alterar_Desconto_Orcamento As Boolean = True
    Dim X_Permitir_Copiar_NF_Venda As Boolean = True
    Dim X_Faturar_Automaticamente As Boolean = False
    Dim X_Imprimir_Boleto_Faturamento_Rapido As Boolean = False
    Dim X_Validar_Credito_Pedido_Importado As Boolean = True
    Dim X_Validar_Pendencia_Financeira_Pedido_Importado As Boolean = True
    Dim X_Validar_Limite_Credito As Boolean = True
    Dim X_Alertar_Volume_Nota_Esta_Zerado As Boolean = False
    Dim X_Deduzir_Desconto_Financeiro As Boolean = False
    Dim X_Enviar_Email_Notas_Faturamento As Boolean = False
    Dim X_Gravar_Serie_ao_Digitar As Boolean = False
    Dim X_Envio_Email_Automatico As Boolean = False
    Dim X_Utiliza_Destino_Operacao As Boolean = False
    Dim X_Solicitar_Baixa_Adiantamento_NFV As Boolean = True
    Dim X_Validar_Credito_Orcamento_Importado As Boolean = True
    Dim X_Validar_Credito_Ordem_Servico_Importado As Boolean = True
    Dim X_Validar_Pendencia_Financeira_Orcamento_Importado As Boolean = True
    Dim X_Gera_PDF_DANFE_Tabela_Auxiliar As Boolean = False
    Dim X_Gera_Regra_OBS_Emissao_Entrada As Boolean = False
    Dim X_Permite_Detalhar_Servicos As Boolean = True
    Dim Cod_OS_Vinculado As String = String.Empty
    Dim X_Gerar_Parcelas_DT_Entrega As Boolean = False
    Dim Dt_Entrega As String = String.Empty
    Dim Dt_Servidor_Documento_Fatura As String = String.Empty
    Dim X_Venda_Ordem_Documento_Fatura As Boolean = False
    Dim X_Exportacao_Documento_Fatura As Boolean = False
    Dim X_Movimenta_Limite_Credito_Documento_Fatura As Boolean = True
    Private TbNotaFaturamento As New ADODB.Recordset
    Dim ImportarQDrive As Boolean = False
    Dim X_Solicita_MSG_Cancelamento As Boolean = False
    Dim X_Reprocessar_IRRF_NF As Boolean = False
    Dim X_Revalidar_Frete_Outros_Origem As Boolean = False
    Dim Pr_Desconto As String = ""
    Private _camposSeremValidados As Boolean = False
    Dim Vl_Base_GNRE_ST As String = ""
    Dim VL_GNRE_ST As String = ""
    Dim X_Digitacao_Retroativa As Boolean = False
    Dim Ds_URL_Armazena_XML As String = "http://licencas.example/nArmazenaXML"
    Dim Nr_CNPJ_Filial As String = ""
    Dim Ds_Codigo_RPS As String = ""
    Dim Nr_Documento_RPS As String = ""
    Dim Cod_Lancamento_RPS As String = ""
    Dim Vl_Desconto_Itens As String = ""
    Dim Vl_Desconto_Servicos As String = ""
    ''' <summary>
    ''' Series code and day count are Long values starting at zero.
    ''' </summary>
    Dim Cod_Serie_Enviar_Dados_NFSE As Long = 0
    Dim Nr_Serie_Padrao_NF As String = ""
    Dim Nr_Dias_Verificar_Ultima_Venda As Long = 0
    Dim X_Revalidar_Bloquear_Vendas_Prazo As Boolean = False
    Dim X_Bloquear_Lcto_Dias_Venda_Vencido As Boolean = False
    Dim Nr_Ind_Pres As Integer = 0
    Dim gerarMensagemNfse As Boolean = True
    Dim UsaControleLotes As Boolean = False
    Dim _utilizaTalroLix As Boolean = False
    Private TbNotaFaturamentoConversao As New ADODB.Recordset
    ''' <summary>
    ''' A new ConfiguracoesEmpresa instance is created at construction; its defaults are whatever
    ''' its own constructor sets.
    ''' </summary>
    Dim configuracoesEmpresa As New ConfiguracoesEmpresa
    Dim validarFiliaisCarteiraPagamento As Boolean = False
    Private dadosIntegracao As New DadosIntegracaoEdoc
    Private _faturamentoRepositorio As New FaturamentoRepositorio
    ''' <summary>
    ''' Each form instance gets its own new NotaFiscal object.
    ''' </summary>
    Dim Lancamento As New Mivorio.Empresarial.Entities.Faturamento.NotaFiscal.NotaFiscal
    Dim _processandoGravacaoItem As Boolean = False
    Dim codigoClienteAnterior As String = ""
    Private _regrasCalculo As New RegrasCalculo
    ''' <summary>
    ''' The service receives the repository instance plus a BancoContexto resolved through Ninject's
    ''' Get from the IoC Kernel, so constructing the form fails if that kernel cannot supply the
    ''' context.
    ''' </summary>
    Private ReadOnly _notaFiscalVendaServico As NotaFiscalVendaServico = New NotaFiscalVendaServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, Mivorio.Empresarial.Negocios.IoC.Kernel.[Get](Of Mivorio.Empresarial.BD.BancoContexto)())
    Dim GravacaoAutomaticaLote As Boolean = False
    ''' <summary>
    ''' Both percentages are Decimal and start at zero.
    ''' </summary>
    Dim PercentualImpostoSeletivo As Decimal = 0
    Dim PercentualCompraGovernamental As Decimal = 0
    Private Repositorio As RepositorioBase = New RepositorioBase()

    ''' <summary>
    ''' By the time InitializeComponent builds the designer controls, every field initializer above
    ''' has already run, so field values are available during control setup.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally ensures MyBase.Dispose still runs even if disposing the component
        ' container throws.
        Try
            ' Components are released only on an explicit Dispose call (disposing True) and only
            ' when the container was actually created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form disposal runs for both the disposing and non-disposing paths.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer

End Class
