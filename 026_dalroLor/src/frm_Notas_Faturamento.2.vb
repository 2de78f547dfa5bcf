' Holds the state of frm_Notas_Faturamento, a Windows Forms partial class: status enums, option
' flags, working values kept as strings, ADODB recordsets, and the repository and service objects
' the form works with. Every field is set by its initializer when the form is built, before the
' constructor's InitializeComponent call creates the designer controls. The Dispose override frees
' the designer's component container and then always hands off to the base form.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports dalroLor.nMivorio.Global.Operacoes
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.VelmeZa
Imports Mivorio.Empresarial.IntegradorTerceiroDocFiscal
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento
Imports Mivorio.MercosMobile
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.IntegracaoDUIMP
Imports Mivorio.Empresarial.IntegracaoNfseNotaFacil
Imports Mivorio.Empresarial.Design.ViewModels.Apps.Faturamento
Imports Mivorio.Empresarial.Design.ViewModels.Servicos.ManutencaoCompleta.OrdemServicos
Imports Mivorio.Empresarial.Repositorio.Clientes
Imports Mivorio.SuporteOnline

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    Public _statusLancamento As EStatusLancamento = 0
    Public _statusLancamentoFicticio As EStatusLancamento = 0
    Public _statusNfe As EStatusNfe = 0

    ''' <summary>
    ''' This TextBox is made when the field is initialized, so its Text is already "1" before
    ''' InitializeComponent runs in the constructor.
    ''' </summary>
    Public txt_Origem As New System.Windows.Forms.TextBox With {.Text = "1"}
    Dim _funcoesGenericasEnderecoEntrega As New FuncoesGenericasEnderecoEntrega
    Dim _funcoesGenericasLocalRetirada As New FuncoesGenericasLocalRetirada
    Public listaSaldoPedido As New List(Of frm_Notas_Faturamento_Simplificado.SaldoPedido)

    ''' <summary>
    ''' The X_ flags below start with fixed defaults, most False and some True, so code reading them
    ''' before anything else sets them gets these values.
    ''' </summary>
    Dim X_Conferencia_Produto As Boolean = False
    Dim X_Exibir_Pendecia_Financeira As Boolean = False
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
    ''' <summary>
    ''' Unlike most flags here, this one and the next few default to True, so their checks or
    ''' permissions are on until something turns them off.
    ''' </summary>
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
    ''' <summary>
    ''' In VB, Dim name(0) declares an array with upper bound 0, which is one element, initially
    ''' Nothing; replacing the array requires ReDim or a new array.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    Dim Dt_Servidor_Documento_Fatura As String = String.Empty
    Dim X_Venda_Ordem_Documento_Fatura As Boolean = False
    Dim X_Exportacao_Documento_Fatura As Boolean = False
    Dim X_Movimenta_Limite_Credito_Documento_Fatura As Boolean = True

    ''' <summary>
    ''' These recordsets are created eagerly as ADODB RecordsetClass COM objects, but they are not
    ''' opened here; they must be opened before any field or cursor is read.
    ''' </summary>
    Dim TbNotaFaturamento As ADODB.Recordset = New ADODB.RecordsetClass
    Dim TbNotaFaturamento_Total As ADODB.Recordset = New ADODB.RecordsetClass
    Dim TbPermissoes As ADODB.Recordset = New ADODB.RecordsetClass

    Dim ImportarQDrive As Boolean = False

    Dim X_Solicita_MSG_Cancelamento As Boolean = False
    Dim X_Reprocessar_IRRF_NF As Boolean = False
    Dim X_Revalidar_Frete_Outros_Origem As Boolean = False
    ''' <summary>
    ''' Percentages and amounts in this group are kept as strings that start empty, so any math on
    ''' them needs a conversion that can cope with "".
    ''' </summary>
    Dim Pr_Maximo_Desconto_Usuario As String = ""
    Public Pr_Desconto As String = ""

    Dim Vl_Base_GNRE_ST As String = ""
    Dim VL_GNRE_ST As String = ""
    Dim X_Digitacao_Retroativa As Boolean = False
    Dim Ds_URL_Armazena_XML As String = "http://licencas.armazenamento.example/nArmazenaXML"
    Dim Nr_CNPJ_Filial As String = ""
    Dim Ds_Codigo_RPS As String = ""
    Dim Nr_Documento_RPS As String = ""
    Dim Cod_Lancamento_RPS As String = ""
    Dim Vl_Desconto_Itens As String = ""
    Dim Vl_Desconto_Servicos As String = ""
    ''' <summary>
    ''' Long fields start at 0 and the Decimal totals below at 0.00D, so sums can be added to them
    ''' without first checking for an empty value.
    ''' </summary>
    Dim Cod_Serie_Enviar_Dados_NFSE As Long = 0
    Dim Nr_Serie_Padrao_NF As String = ""
    Dim Nr_Dias_Verificar_Ultima_Venda As Long = 0
    Dim X_Revalidar_Bloquear_Vendas_Prazo As Boolean = False
    Dim X_Bloquear_Lcto_Dias_Venda_Vencido As Boolean = False
    Dim Nr_Ind_Pres As Integer = 0
    Private gerarMensagemNfse As Boolean = True
    Dim UsaControleLotes As Boolean = False
    Private _UtilizaTalroLix As Boolean = False
    ''' <summary>
    ''' Like the recordsets above, this one is created unopened when the form is built.
    ''' </summary>
    Dim TbNotaFaturamentoConversao As ADODB.Recordset = New ADODB.RecordsetClass
    Private configuracoesEmpresa As New ConfiguracoesEmpresa
    Dim validarFiliaisCarteiraPagamento As Boolean = False
    Private dadosIntegracao As New Mivorio.Empresarial.Servico.DocumentosEdoc.DadosIntegracaoEdoc
    Dim X_Permite_Desconto_Item_Promocao As Boolean = False
    Dim total_Retencao_Pis As Decimal = 0.00D
    Dim total_Retencao_Cofins As Decimal = 0.00D
    Dim lista_Aliquotas_Pis As String = ""
    Dim lista_Aliquotas_Cofins As String = ""
    Dim retemCofins As Boolean = False
    Dim retemCsll As Boolean = False
    Dim retemINSS As Boolean = False
    Dim retemIRRF As Boolean = False
    Dim retemISS As Boolean = False
    Dim retemPis As Boolean = False

    Dim ClienteAtivo As Boolean = True
    Dim _materialEmEstoque As Boolean = True

    ''' <summary>
    ''' Every form instance builds its own repository and service objects here, each time the form
    ''' is constructed.
    ''' </summary>
    Private _repositorioFaturamento As New FaturamentoRepositorio
    Private Lancamento As New Mivorio.Empresarial.Entities.Faturamento.NotaFiscal.NotaFiscal

    ''' <summary>
    ''' Each of these constructors is passed the result of
    ''' RepositorioBaseEmpresarial.ObterInstancia, read once per field while the form is being
    ''' built.
    ''' </summary>
    Private _repositorioUsuario As New Mivorio.Empresarial.Repositorio.Usuarios.UsuarioRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
    Private _materialRepositorio As New Mivorio.Empresarial.Repositorio.Materiais.MaterialRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
    ''' <summary>
    ''' The service's second constructor argument is passed as Nothing.
    ''' </summary>
    Private _financeiroServico As New Mivorio.Empresarial.Negocios.Financeiro.FinanceiroServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, Nothing)
    Private Armazenamento As New Mivorio.Empresarial.Negocios.Exportacoes.Siproquin.ArmazenamentoServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)

    ''' <summary>
    ''' These Private Shared fields are not ReadOnly, so all instances of the form share one copy:
    ''' 1, 0 and 1 at start.
    ''' </summary>
    Private Shared TOTALIZADO_NF As Integer = 1
    Private Shared NUMERO_ZERO As Integer = 0
    Private Shared APRAZO As Integer = 1

    ''' <summary>
    ''' Field initializers run before this constructor body, so every field above is already set
    ''' when InitializeComponent creates the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure MyBase.Dispose still runs if disposing the component container
        ' throws.
        Try
            ' The container is released only on an explicit Dispose; when disposing is False
            ' (finalizer path) managed components are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
