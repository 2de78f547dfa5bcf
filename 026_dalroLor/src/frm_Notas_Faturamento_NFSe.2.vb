' Holds the state of a service-invoice (NFSe) form: ADODB recordsets, repositories, permission
' flags, invoice settings and shared UI objects, plus the constructor and disposal. Every field is
' set by its initializer before the constructor body runs, so the defaults shown here apply until
' other code changes them.
Imports ADODB
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.Servico.DocumentosEdoc
Imports System.ComponentModel
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.Interface
Imports Mivorio.Empresarial.Entities.Financeiro

Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form

    'Base De Dados
    Dim TbNotaFaturamento As New ADODB.Recordset
    ''' <summary>
    ''' Each recordset is created empty and unopened here, so it has to be opened before any of its
    ''' fields are read.
    ''' </summary>
    Dim TbNotaFaturamentoItens As New ADODB.Recordset
    Dim TbNotaFaturamento_Total As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' The text box is never added to a form, so it only carries a value, which starts as "1".
    ''' </summary>
    Public txt_Origem As New TextBox() With {.Text = "1"}
    Dim Cod_Cidade_NFSe As String = ""

    'Vetores
    Dim Vetor_Dados_Atual(0) As String
    Dim _faturamentoRepositorio As New FaturamentoRepositorio()
    Dim Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' The financial and user repositories are both built from the value that ObterInstancia
    ''' returns when the form is created.
    ''' </summary>
    Private _financeiroRepositorio As New FinanceiroRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
    Private _repositorioUsuario As New Mivorio.Empresarial.Repositorio.Usuarios.UsuarioRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)

    'Permissão de Usuários
    Public X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE As Boolean = False
    ''' <summary>
    ''' Only the copy-sales-note and detail-services flags start as True; every other permission
    ''' flag starts as False.
    ''' </summary>
    Dim X_Permitir_Copiar_NF_Venda As Boolean = True
    Dim X_Permite_Detalhar_Servicos As Boolean = True
    Dim X_Conferencia_Produto As Boolean = False
    Dim X_Exibir_Pendecia_Financeira As Boolean = False
    Dim X_Cancela_NFSE_Somente_Site As Boolean = False
    Dim X_Ajustar_Data_Hora_Saida As Boolean = False
    Dim X_Validar_Melhor_Forma_Pagamento As Boolean = False
    Dim X_Faturar_Automaticamente As Boolean = False
    Dim X_Solicita_MSG_Cancelamento As Boolean = False
    Dim X_Reprocessar_IRRF_NF As Boolean = False
    Dim X_Bloquear_Lcto_Dias_Venda_Vencido As Boolean = False
    Dim X_Digitacao_Retroativa As Boolean = False

    'Notas Fiscais de Serviço
    Dim Nr_Dias_Verificar_Ultima_Venda As Long = 0
    Dim Cod_Serie_Enviar_Dados_NFSE As Long = 0
    Dim Vl_Base_GNRE_ST As String = ""
    Dim VL_GNRE_ST As String = ""
    Dim Ds_URL_Armazena_XML As String = "http://licencas.example/nArmazenaXML"
    Dim Nr_CNPJ_Filial As String = ""
    Dim Ds_Codigo_RPS As String = ""
    Dim Nr_Documento_RPS As String = ""
    Dim Cod_Lancamento_RPS As String = ""
    Dim Vl_Desconto_Itens As String = ""
    Dim Vl_Desconto_Servicos As String = ""
    Dim Nr_Serie_Padrao_NFS As String = ""
    Private gerarMensagemNfse = True
    Private _codigoTipoFinalidadeNFSe As Integer = 0
    Private validarFiliaisCarteiraPagamento As Boolean = False
    Private configuracoesEmpresa As New ConfiguracoesEmpresa
    Private dadosIntegracao As New DadosIntegracaoEdoc
    Private Repositorio As New Mivorio.Empresarial.Repositorio.RepositorioBase
    Public Loading As New MRG.Controls.UI.LoadingCircleToolStripMenuItem

    ''' <summary>
    ''' InitializeComponent creates the designer controls, so controls exist only after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure base disposal still runs even if disposing the components
        ' throws.
        Try
            ' Managed components are released only on an explicit Dispose call, not on the
            ' finalizer path.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
