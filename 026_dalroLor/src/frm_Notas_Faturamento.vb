' Declares the controls and private state of a designer-generated partial Windows Forms form. The
' controls are a toolbar of buttons and separators, a drop-down button with menu items, rows that
' pair a label, a button and a text box, a group box of value text boxes, and panels holding
' further totals. The private fields hold settings, flags, grid position, enum selections and a
' set of repository and service objects. Every field starts at its type's default of False, zero
' or Nothing, so each reference field must be assigned before a member is called on it, or the
' call throws NullReferenceException.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports MRG.Controls.UI
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.DBO.ContextoDBO
Imports Mivorio.Empresarial.Enumerador
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.Utilitarios

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Typed as IContainer so components created with the form can be gathered and disposed
    ''' together; it is Nothing until assigned.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control field is Friend WithEvents. Friend lets code in the same assembly reach it, and
    ''' WithEvents keeps Handles clauses bound to whatever instance the field holds, so assigning a
    ''' new control moves those handlers to it and detaches the old one.
    ''' </summary>
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' A ToolStripDropDownButton opens a menu when pressed instead of firing one action, and the
    ''' ToolStripMenuItem and separator fields below are the kind of entry such a menu holds.
    ''' </summary>
    Friend WithEvents btn_Detalhamento As System.Windows.Forms.ToolStripDropDownButton
    ''' <summary>
    ''' Label, button and text box fields come in triples that share a suffix (Carteira, FrPagto,
    ''' Transportador), one triple per row.
    ''' </summary>
    Friend WithEvents lbl_Carteira As System.Windows.Forms.Label
    Friend WithEvents btn_Carteira As System.Windows.Forms.Button
    Friend WithEvents txt_Carteira As System.Windows.Forms.TextBox
    Friend WithEvents lbl_FrPagto As System.Windows.Forms.Label
    Friend WithEvents btn_FrPagto As System.Windows.Forms.Button
    Friend WithEvents txt_FrPagto As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Transportador As System.Windows.Forms.Label
    Friend WithEvents btn_Transportador As System.Windows.Forms.Button
    Friend WithEvents txt_Transportador As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The value fields inside this group are plain TextBox controls, so what they hold is text.
    ''' Using one as a number needs an explicit conversion, which fails on empty or non-numeric
    ''' input.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ed_VlFunrural As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ed_VlIPI As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents ed_VlICMS_Subst As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents ed_VlBase_ICMS As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents ed_VlBase_ICMS_Subst As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents ed_NrItens As System.Windows.Forms.TextBox
    Friend WithEvents ed_VlICMS As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents btn_Detalhamento_Itens As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Detalhamento_Parcelas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Integracao_Contabil As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ed_ValorCbs As TextBox
    Friend WithEvents Panel58 As Panel
    Friend WithEvents Label23 As Label
    Friend WithEvents txtTotalMoeda As TextBox
    Friend WithEvents Panel59 As Panel
    Friend WithEvents Label25 As Label
    Friend WithEvents ed_VlTotalNF As TextBox
    Friend WithEvents Panel60 As Panel
    Friend WithEvents ed_VlTotal_Materiais_Contrato As TextBox
    Friend WithEvents lab_VlTotal_Materiais_Contrato As Label
    Friend WithEvents ToolStripMenuItem10 As ToolStripSeparator
    Friend WithEvents InformaçõesAgropecuáriasToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DetalhamentoDePagamentosAntecipadosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ReferenciarDFeEnteGovernamentalToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As ToolStripSeparator

#Region "DEFINICOES"

#Region "Atributos"

#End Region

#Region "Configuracoes Padroes"
    Private X_Detalhar_Custos_Automatico As Boolean

#End Region

#Region "Tabelas"

    Private Nr_Regime_Apuracao_Custo As Integer
    Private Nr_Tributacao As Integer

    ''' <summary>
    ''' Declared as String rather than a numeric type, so any number it carries must be converted
    ''' before arithmetic, and it is Nothing until assigned.
    ''' </summary>
    Private Pr_Credito_Simples_Nacional As String

    Private X_Alterou_Valores As Boolean
    ''' <summary>
    ''' Byte holds only 0 to 255; assigning a value outside that range raises OverflowException.
    ''' </summary>
    Private X_Gera_Danfe_Paisagem_Retrato As Byte

    Private X_Gera_Creditos As Boolean
    Private Vl_Pre_Emprego As String
    ''' <summary>
    ''' Long, while TipoEmpresa further down is Integer; they are separate fields with separate
    ''' values.
    ''' </summary>
    Private Cod_Tipo_Empresa As Long
    Private Desc_Especie As String
    Private Desc_Marca As String
    Private Ds_Software_NFSE As String

    Private X_Serie_NFSE As Boolean
    Private X_Serie_NFS As Boolean

    Private X_Data_Hora_Saida_NF As Boolean


    Private Vl_ICMS_Total_NF As String



#End Region

    Private cdRaisMunicipio As Integer
    Private integracaoPE As Boolean
    Private ambiente As Integer
    Private CodigoMoeda As String
    ''' <summary>
    ''' Linha_Atual and iTopRow start at 0, which is also the first row index, so a zero alone
    ''' cannot tell an unset position from the first row.
    ''' </summary>
    Private Linha_Atual As Integer
    Private iTopRow As Integer
    Private AcaoLocalizar As Boolean
    Private TipoEmpresa As Integer


    Private _integracaoZen As Mivorio.Empresarial.Negocios.Integracoes.Zen.IntegracaoZenServico

    ''' <summary>
    ''' The only Public field in the class, so code outside the assembly can also read or overwrite
    ''' it at any time.
    ''' </summary>
    Public codigoItemVenda As Integer

    Private cancelarOperacao As Boolean

    Private tipoEnteGovernamental As Integer

    ''' <summary>
    ''' Enum-typed fields start at the enum's zero value rather than Nothing. Before assignment,
    ''' each holds whichever member equals 0, or an unnamed 0 if no member does.
    ''' </summary>
    Private _tipoIntegracaoEdoc As Mivorio.Empresarial.Utilitarios.Enums.GerenciadorEmrepsa.ETipoIntegracaoEdoc

    Private tipoNota As Mivorio.Empresarial.Enumerador.TipoNota

#Region "Services"

    ''' <summary>
    ''' Each field in this region is a reference type that starts as Nothing, so it must be assigned
    ''' before any of its members is used.
    ''' </summary>
    Private _configuracaoFaturamento As Mivorio.Empresarial.Entities.Faturamento.FaturamentoConfiguracao

    Private _nfseRepositorio As Mivorio.Empresarial.Repositorio.Faturamentos.NfseRepositorio

    Private _configuracaoNfse As Mivorio.Empresarial.Entities.Configuracoes.ConfiguracaoNfse

    Private _financeiroRepositorio As Mivorio.Empresarial.Repositorio.Financeiro.FinanceiroRepositorio

    Private _filialRepositorio As Mivorio.Empresarial.Repositorio.FilialRepositorio.FilialRepositorio

    Private _entidadeRepositorio As Mivorio.Empresarial.Repositorio.Cadastros.EntidadeRepositorio

    Private _notaFiscalVendaServico As Mivorio.Empresarial.Negocios.Faturamento.NotaFiscalVendaServico

    Private _statusOrdemServico As Mivorio.Empresarial.Repositorio.Faturamentos.Cadastros.BuscaStatusServico

    Private _buscaFinanceiroServico As Mivorio.Empresarial.Repositorio.Financeiro.BuscaFinanceiroServico

    Private _buscaServerAppServico As Mivorio.Empresarial.Repositorio.ServerApp.BuscarServerAppServico

    Private _faturamentoRepositorio As Mivorio.Empresarial.Repositorio.Faturamentos.FaturamentoRepositorio

    Private _faturamentoServicoBusca As Mivorio.Empresarial.Repositorio.Faturamentos.FaturamentoServicoBusca

    Private _buscaFaturamentoServico As Mivorio.Empresarial.Repositorio.Faturamentos.BuscaFaturamentoServico

    Private _buscaEntidadeServico As Mivorio.Empresarial.Negocios.Cadastros.BuscaEntidadeServico

    Private _nfComunicacaoServico As Mivorio.Empresarial.Negocios.Faturamento.NFCom.NFComunicacaoServico

    Private _bancoContexto As Mivorio.Empresarial.BD.BancoContexto

    Private _reformaTributariaServico As Mivorio.Empresarial.Negocios.ReformaTributaria.ReformaTributariaServico


    Private _nfcomQrCodeServico As Mivorio.Empresarial.Negocios.Faturamento.NFCom.NFComQrCodeServico

    ''' <summary>
    ''' Only this field's type is written without its namespace, so it resolves through one of the
    ''' file's Imports; a same-named type under two imported namespaces would make it ambiguous.
    ''' </summary>
    Private _visualizacaoWebServico As VisualizacaoWebServico

    Private _repositorio As Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial

    ''' <summary>
    ''' _formaPagamento is typed from the BD.Tabelas namespace, unlike the repository and service
    ''' fields around it.
    ''' </summary>
    Private _formaPagamento As Mivorio.Empresarial.BD.Tabelas.FormaPagamento

    Private _lancamentoValidacoes As Mivorio.Empresarial.Negocios.Faturamento.LancamentoFormaPagamentoValidacoesServico

    Private _validacaoFormaPagamento As Mivorio.Empresarial.Entities.Faturamento.Parametros.RetornoValidacaoFormaPagamento

    Private _lancamentoServico As Mivorio.Empresarial.Negocios.Faturamento.PagamentoLancamentoServico

#End Region

#End Region

End Class
