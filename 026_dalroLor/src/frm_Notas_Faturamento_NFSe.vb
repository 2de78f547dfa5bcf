' Declares the instance state of a Windows Forms form whose class is split across partial files.
' It holds WithEvents control fields for the payment form, NFSe purpose, note-type purpose and
' payment intermediary inputs, two origin-code constants, repository and service references, and
' configuration flags and values. Every variable here is per-instance and starts at its type
' default, so each service must be assigned before use and each flag reads False until it is set.
Imports System.ComponentModel
Imports Microsoft.VisualBasic
Imports Mivorio.Empresarial.BD
Imports Mivorio.MercosMobile.Models
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Servico.DocumentosEdoc
Imports FormaPagamento = Mivorio.Empresarial.BD.Tabelas.FormaPagamento

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in this class bind to these controls' events, and
    ''' reassigning one of these fields moves its handlers to the new control.
    ''' </summary>
    Friend WithEvents txt_FrPagto As TextBox
    Friend WithEvents btn_FrPagto As Button
    Friend WithEvents lbl_FrPagto As Label
    Friend WithEvents pnlFinalidadeNFSe As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents lb_FinalidadeNFSe As Label
    Friend WithEvents txt_FinalidadeNFSe As TextBox
    Friend WithEvents btn_FinalidadeNFSe As Button
    Friend WithEvents lbl_FinalidadeNFSeDescricao As Label
    Friend WithEvents pnl_TipoNotaFinalidade As Panel
    Friend WithEvents cmb_TipoNotaFinalidade As ComboBox
    Friend WithEvents lb_TipoNotaFinalidade As Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents pnl_IntermediadorPagamento As Panel
    Friend WithEvents txt_IntermediadorPagamento As TextBox
    Friend WithEvents lb_IntermediadorPagamento As Label
    Friend WithEvents btn_IntermediadorPagamento As Button
    Friend WithEvents lbl_IntermediadorPagamentoDescricao As Label

    ''' <summary>
    ''' A Const without an access modifier is Private at class level, and these are fixed
    ''' compile-time Integers that no instance can change.
    ''' </summary>
    Const ORIGEM_ORCAMENTO As Integer = 49
    Const ORIGEM_ORDEM_SERVICO As Integer = 48

    '.....................................................................
    ' Classes
    '.....................................................................
    '.....................................................................
    ' Classes
    '.....................................................................
    ''' <summary>
    ''' These services start as Nothing. Each must be constructed before its first call, or that
    ''' call throws NullReferenceException.
    ''' </summary>
    Private _entidadeRepositorio As Mivorio.Empresarial.Repositorio.Cadastros.EntidadeRepositorio
    Private _buscaFinanceiroServico As Mivorio.Empresarial.Repositorio.Financeiro.BuscaFinanceiroServico
    Private _buscaFaturamentoServico As Mivorio.Empresarial.Repositorio.Faturamentos.BuscaFaturamentoServico
    Private _reimpressaoDanfeServico As Mivorio.Empresarial.Negocios.ReimpressaoDanfe.ReimpressaoDanfeServico
    Private _reformaTributariaServico As ReformaTributariaServico
    '.....................................................................
    ''' <summary>
    ''' Class-level Dim is Private. These flags all start as False, so any behaviour they switch on
    ''' stays off until they are set.
    ''' </summary>
    Dim X_Detalhar_Custos_Automatico As Boolean
    Dim X_Alterou_Valores As Boolean
    Dim X_Serie_NFSE As Boolean
    Dim X_Serie_NFS As Boolean
    Dim X_Data_Hora_Saida_NF As Boolean

    Dim X_Gera_Creditos As Boolean

    Dim Cod_Tipo_Empresa As Long

    Dim Nr_Regime_Apuracao_Custo As Integer
    Dim Nr_Tributacao As Integer

    ''' <summary>
    ''' A Byte holds only 0 to 255, so a wider value converted into this field throws
    ''' OverflowException.
    ''' </summary>
    Dim X_Gera_Danfe_Paisagem_Retrato As Byte

    ''' <summary>
    ''' These String fields start as Nothing rather than as empty strings, so calling a string
    ''' method on one before it is assigned throws NullReferenceException.
    ''' </summary>
    Dim Pr_Credito_Simples_Nacional As String

    Dim Vl_Pre_Emprego As String


    Dim Desc_Especie As String
    Dim Desc_Marca As String

    Dim Ds_Software_NFSE As String

    Dim Vl_ICMS_Total_NF As String

    ''' <summary>
    ''' Private and Dim give the same access here, visible only inside this class and its other
    ''' partial parts.
    ''' </summary>
    Private cdRaisMunicipio As Integer
    Dim integracaoPE As Boolean
    Dim ambiente As Integer

    Private _lancamentoServico As Mivorio.Empresarial.Negocios.Faturamento.PagamentoLancamentoServico
    Private _nfseRepositorio As Mivorio.Empresarial.Repositorio.Faturamentos.NfseRepositorio
    Private _configuracaoNfse As Mivorio.Empresarial.Entities.Configuracoes.ConfiguracaoNfse
    Private _filialRepositorio As Mivorio.Empresarial.Repositorio.FilialRepositorio.FilialRepositorio
    Private _contexto As Mivorio.Empresarial.BD.BancoContexto
    Private _faturamentoServicoBusca As Mivorio.Empresarial.Repositorio.Faturamentos.FaturamentoServicoBusca
    Private _visualizacaoWebServico As VisualizacaoWebServico

    ''' <summary>
    ''' Through the alias in the Imports list, FormaPagamento here means
    ''' Mivorio.Empresarial.BD.Tabelas.FormaPagamento and not a same-named type from another
    ''' imported namespace.
    ''' </summary>
    Private _formaPagamento As FormaPagamento
    Dim _lancamentoValidacoes As Mivorio.Empresarial.Negocios.Faturamento.LancamentoFormaPagamentoValidacoesServico

    ''' <summary>
    ''' Like the services above, this starts as Nothing until a validation result is stored in it.
    ''' </summary>
    Dim _validacaoFormaPagamento As Mivorio.Empresarial.Entities.Faturamento.Parametros.RetornoValidacaoFormaPagamento

End Class
