' Holds the state of the other-notes form: status values, many configuration flags that default to
' False except a few set to True, ADODB recordsets, tax accumulators and repository and service
' objects. All of these are created by field initializers when the form is constructed, and they
' stay for the life of the instance. The constructor then builds the designer controls, and
' Dispose releases the designer's components before the base form's own cleanup.
Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios.Exportacoes.Siproquin
Imports Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas
Imports Mivorio.Empresarial.Servico.DocumentosEdoc
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento

Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    Public _statusLancamento As EStatusLancamento = EStatusLancamento.Indefinido
    Public _statusLancamentoFicticio As EStatusLancamento = EStatusLancamento.Indefinido
    Public _statusNfe As EStatusNfe = EStatusNfe.NaoEnviada
    ''' <summary>
    ''' Each form instance creates its own Recordset objects here, but none is opened by these
    ''' declarations.
    ''' </summary>
    Dim TbNotaEmitida As New Recordset
    Dim TbNotaEmitida_Total As New Recordset
    Dim TbPermissoes As New Recordset
    Dim X_Solicita_MSG_Cancelamento As Boolean = False
    Dim X_Contra_Nota As Boolean = False
    ''' <summary>
    ''' The default precision for unit values is seven decimal places.
    ''' </summary>
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer = 7

    Private _UtilizaTalroLix As Boolean = False
    Private _UtilizaProdutoIndustrializado As Boolean = False

    Public txt_Origem As New TextBox
    Public Ds_Motivo_Devolucao As String = ""

    Private X_Finaliza_Entrada_TRF_Usuario As Boolean = False
    Private X_Recepcao_NFE_Eventos As Boolean = False
    Private _transferenciaFinanceiraDevolucao As Boolean = False

    Private _numeroMetodoAdiantamentoDevolucao As Long = 0

    Private _baixarFinanceiraDevolucao As Boolean = False
    Private X_Conferencia_Produto_Tipo_Documento As Boolean = False
    Private X_Conferencia_Produto As Boolean = False
    Private X_Ajustar_Data_Hora_Saida As Boolean = False
    Private X_Alertar_Volume_Nota_Esta_Zerado As Boolean = False
    Private X_Validar_Melhor_Forma_Pagamento As Boolean = False
    Private X_Alerta_Produto_Inativo_Outras_Notas As Boolean = False
    ''' <summary>
    ''' These fields start as True, unlike most of the other flags.
    ''' </summary>
    Private X_Buscar_Forma_Pagamento As Boolean = True
    Private X_Buscar_Carteira As Boolean = True
    Private X_Valor_Unitario_Rateio As Boolean = False
    Private X_Gravar_Serie_ao_Digitar As Boolean = False
    Private X_Importar_VlFrete_Devolucao As Boolean = True
    Private X_Zerar_Frete_Documento_Origem As Boolean = False
    Private X_Utiliza_Destino_Operacao As Boolean = False
    Private X_Gera_Regra_OBS_Emissao_Entrada As Boolean = False

    'Variáveis do ICMS Interestadual
    Private ValorIcmsTotalUfDestino As Double = 0
    Private ValorIcmsTotalUfRemetente As Double = 0

    'Variáveis da Reforma tributária
    Private ValorBaseCbs As Double = 0
    Private ValorBbs As Double = 0
    Private ValorBaseIs As Double = 0
    Private ValorIs As Double = 0
    Private ValorBaseIbsUf As Double = 0
    Private ValorIbsUf As Double = 0
    '##########################################################
    Private X_Atualiza_Data_Ultima_Compra As Boolean = False
    Private Ds_UF_Entidade As String = String.Empty
    Private X_Utilizar_Grade_Tributaria_Transferencia_Entrada As Boolean = False
    Private ImportarQDrive As Boolean = False
    Private X_Digitacao_Retroativa As Boolean = False
    Private Ds_URL_Armazena_XML As String = "http://armazenamento.example/nArmazenaXML"
    Private X_Bloquear_Edicao_Dados As Boolean = False
    Private Pr_Cota_Capital As String = ""
    Private Nr_Serie_Padrao_NF As String = ""

    Private X_Devolucao_Servicos As Boolean = False

    Private X_Utiliza_Abreviatura_Un_Conversao As Boolean = False

    Private Desc_Marca As String = String.Empty
    Private Desc_Especie As String = String.Empty
    Private Al_PIS As String = "0"
    Private Al_COFINS As String = "0"
    Private Cod_Cliente_Padrao As String = String.Empty
    Private Nr_Ind_Pres As Integer = 0


    Dim _funcoesGenericasEnderecoEntrega As FuncoesGenericasEnderecoEntrega = New FuncoesGenericasEnderecoEntrega
    Private CD_ORIGEM_DADOS As Integer = 0

    ''' <summary>
    ''' Both arrays are declared with upper bound 0, so each holds a single element until it is
    ''' resized with ReDim.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' The server date and time is kept as a String, not a Date.
    ''' </summary>
    Dim Dt_Servidor_Documento_Fatura As String = String.Empty 'Armazena a data/Hora do servidor para gerar Faturas
    Dim X_Venda_Ordem_Documento_Fatura As Boolean = False
    Dim X_Exportacao_Documento_Fatura As Boolean = False
    Dim X_Movimenta_Limite_Credito_Documento_Fatura As Boolean = True
    Dim X_CreditoICMS As Boolean = False
    Dim X_CreditoIPI As Boolean = False
    Dim X_Simples_Remessa As Boolean = False
    Dim X_Cupom_Referenciado As Boolean = False
    Dim Cod_Tipo_Devolucao As Integer = 0
    Dim GerarFinanceiroContasPagar As Boolean = False
    Dim GerarFinanceiroContasReceber As Boolean = False

    Private X_GERA_DEBITO_ENTREGA As Boolean = False
    Private FormaEmissaoTerceiros As Boolean = False

    Public NrTipoEntrega As Integer = 0

    Private X_GERA_DIFAL As Boolean = True

    Private ImportarObservacaoDocumentoDevolvido As Boolean = False

    Private ClienteAtivo As Boolean = True

    Private validarFiliaisCarteiraPagamento As Boolean = False

    ''' <summary>
    ''' The list is public and starts empty.
    ''' </summary>
    Public listaNotasEntradaReferenciadas As New List(Of Integer)
    Private configuracoesEmpresa As ConfiguracoesEmpresa = New ConfiguracoesEmpresa
    Private notaEntradaVinculada As Integer = 0
    Private dadosIntegracao As New DadosIntegracaoEdoc
    ''' <summary>
    ''' Building this service calls RepositorioBaseEmpresarial.ObterInstancia during field
    ''' initialization, so that call runs on every construction, before the constructor body.
    ''' </summary>
    Private Armazenamento As ArmazenamentoServico = New ArmazenamentoServico(RepositorioBaseEmpresarial.ObterInstancia)
    Private _outrasNotasRepositorio As New OutrasNotasRepositorio
    ''' <summary>
    ''' The type is written with its Global-qualified path, which avoids resolving OutrasNotas
    ''' against the imported OutrasNotas repository namespace.
    ''' </summary>
    Private Lancamento As Global.Mivorio.Empresarial.Entities.Faturamento.OutrasNotas.OutrasNotas = New Global.Mivorio.Empresarial.Entities.Faturamento.OutrasNotas.OutrasNotas

    Private devolucaoRapida As Boolean = False
    Private _baixarParcelaDevolucao As Boolean = True
    Private _baixarParcelaDevolucaoCarteiraNotaFiscal As Boolean = False

    'Flag para verificar o total da nota e comparar com o Boleto, 
    'assim, o documento será totalizado.
    Private Shared TOTALIZADO_NF As Integer = 1

    'Permite que não seja gerado parcela caso não possua boleto
    'adicionado no documento.
    Private Shared NUMERO_ZERO As Integer = 0

    'A único emitido no caixa, possui valor apenas
    'para a parcela 1.
    Private Shared APRAZO As Integer = 1

    ''' <summary>
    ''' Field initializers above have already run when InitializeComponent is called, so every flag,
    ''' recordset and service exists before the controls are created.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form's Dispose still runs even if disposing the
        ' components throws.
        Try
            ' When disposing is False, managed components are left alone; components stays Nothing
            ' if the designer never created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
