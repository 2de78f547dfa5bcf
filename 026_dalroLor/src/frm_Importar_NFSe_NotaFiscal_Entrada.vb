' Holds the state of a Windows Forms form for importing NFSe documents as inbound fiscal notes:
' grid columns, fixed codes, repositories, pending import lists and timing fields for Zen queries.
' Field initializers run when the form is constructed, before the constructor calls
' InitializeComponent. Dispose frees the component container before the base form.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Dominio.Entidades
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Integracoes.Zen
Imports Mivorio.Empresarial.Utilitarios

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Importar_NFSe_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container for designer components. It may be Nothing, so Dispose checks it first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ValorTotal As DataGridViewTextBoxColumn
    Friend WithEvents CpfCnpjFornecedor As DataGridViewTextBoxColumn
    Friend WithEvents ChaveNfse As DataGridViewTextBoxColumn
    Friend WithEvents txtOrdemCompra As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents btnOrdemCompra As Button
    Friend WithEvents lblOrdemCompra As Label

    Private Const CODIGO_GENERO_SERVICO As Integer = 99
    Private Const CODIGO_ORIGEM_MATERIAL_PADRAO As Integer = 0
    Private Const CODIGO_TIPO_SERVICO_PADRAO As String = "99"
    Private Const ESPECIE_DOCUMENTO_NFSE As String = "NFSE"
    Private Const INDICE_COLUNA_SERIE As Integer = 2
    Private Const NOME_TABELA_TMP_HEADER As String = "TMP_NFE_IMPORTAR"
    Private Const NOME_TABELA_TMP_ITENS As String = "TMP_NFE_IMPORTAR_ITENS"
    Private Const ORIGEM_DADOS_COMPRA As Integer = 16
    Private Const SITUACAO_TRIBUTARIA_SERVICO_ECF As String = "I"

    ''' <summary>
    ''' Each repository is built from the shared instance returned by
    ''' RepositorioBaseEmpresarial.ObterInstancia when the form is created.
    ''' </summary>
    Private ReadOnly _materialRepositorio As New Mivorio.Empresarial.Repositorio.Materiais.MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
    Private ReadOnly _repositorioFinanceiro As New Mivorio.Empresarial.Repositorio.Financeiro.FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
    Private ReadOnly _repositorioUsuario As New Mivorio.Empresarial.Repositorio.Usuarios.UsuarioRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

    Private _contexto As BancoContexto
    Private _dadosFornecedor As DadosFornecedorSimplificado
    Private _integracaoZen As IntegracaoZenServico
    ''' <summary>
    ''' Both lists start empty rather than Nothing, so they can be read before any import is loaded.
    ''' </summary>
    Private _listaNfseImportacao As New List(Of ImportacaoNfseNotaEntrada.NfseImportacao)
    Private _listaNfseImportacaoItens As New List(Of ImportacaoNfseNotaEntrada.NfseImportacaoItem)
    Private _stopWatchPesquisaZen As Stopwatch
    Private _timerPesquisaZenIntervalo As TimeSpan
    ''' <summary>
    ''' Computed once at construction. For example, if Variaveis._tempoFixoPesquisaZen is 5 and the
    ''' form opens at 10:00, this holds 10:05.
    ''' </summary>
    Private _tempoRestantePesquisaZen As Date = DateTime.Now.AddMinutes(Variaveis._tempoFixoPesquisaZen)
    Private _isTempoEsperaPesquisaZen As Boolean = False
    Private _ultimoDiretorioSelecionado As String = ""
    Private _centroCustoObrigatorio As Boolean = False
    Private _contaGerencialObrigatorio As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only on an explicit Dispose call (disposing True),
            ' not from finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so base cleanup still runs if components.Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
