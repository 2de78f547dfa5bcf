' Declares the controls and working state of the frm_Ordem_Servico form as one partial part of a
' class that derives from Form: toolbar buttons, drop-down menu items, text boxes, labels, panels,
' ADODB recordsets, configuration flags, rate strings, and repository and service references. No
' logic runs here, so any order of calls or flow through these fields rests on the class's other
' parts. The Imports below apply to this file only, so each other part needs its own imports to
' reach the same short type names.
Imports System.Math

Imports ADODB
Imports System.Data.SqlClient
Imports System.Windows.Forms

Imports Mivorio.Empresarial.Tabelas
Imports Mivorio.Empresarial.Consultas
Imports CrystalDecisions.CrystalReports.Engine
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Utilitarios.ValidacoesCPFNCPJ
Imports dalroLor.nMivorio.Functions.DocumentoEletronico
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Utilitarios
Imports FormaPagamento = Mivorio.Empresarial.BD.Tabelas.FormaPagamento

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Ordem_Servico
    Inherits System.Windows.Forms.Form

    'This is required by the Windows Form Designer.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with a Handles clause on these fields be attached when the field is
    ''' assigned and detached when it is reassigned. Friend exposes the controls to the rest of the
    ''' assembly, not to outside callers.
    ''' </summary>
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_Detalhamento As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lbl_Carteira As System.Windows.Forms.Label
    Friend WithEvents btn_Carteira As System.Windows.Forms.Button
    Friend WithEvents txt_Carteira As System.Windows.Forms.TextBox
    Friend WithEvents lbl_FrPagto As System.Windows.Forms.Label
    Friend WithEvents btn_FrPagto As System.Windows.Forms.Button
    Friend WithEvents txt_FrPagto As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents gb_Totais As System.Windows.Forms.GroupBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents ed_VlTotalNF As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents ed_NrItens As System.Windows.Forms.TextBox
    Friend WithEvents btn_Detalhamento_Itens As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txt_OBS As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txt_DtEmissao As System.Windows.Forms.TextBox
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Importar_Doc As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cliente As System.Windows.Forms.Button
    Friend WithEvents txt_Cliente As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Status As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents ed_Status As System.Windows.Forms.TextBox
    Friend WithEvents txt_NrTelefone As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_Contato As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_Cliente_Digitado As System.Windows.Forms.TextBox
    Friend WithEvents btn_Detalhamento_Produtos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnDetalhamentoManobras As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents txt_Documento As System.Windows.Forms.TextBox
    Friend WithEvents lkb_NFEntrada As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel25 As System.Windows.Forms.Panel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel26 As System.Windows.Forms.Panel
    Friend WithEvents txt_Documento_Devolucao As System.Windows.Forms.TextBox
    Friend WithEvents lkb_NFDevolucao As System.Windows.Forms.LinkLabel
    Friend WithEvents btnDetalhamentoParcelas As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The unqualified Button, Panel, TextBox and Label names resolve through the
    ''' System.Windows.Forms import, so they are the same types as the fully qualified controls
    ''' above.
    ''' </summary>
    Friend WithEvents btnFormasMultiplasPagamento As Button
    Friend WithEvents Panel27 As Panel
    Friend WithEvents txtUltimaClassificacao As TextBox
    Friend WithEvents Label21 As Label

    ''' <summary>
    ''' This is the class's only Public field, so code outside the form can read or replace it
    ''' directly. It starts as Nothing until something assigns it.
    ''' </summary>
    Public MoedaCliente As Financeiro.Moedas.Moeda

    Private st As StackTrace
    ''' <summary>
    ''' Dim at class level declares a Private field, and a Decimal field starts at zero.
    ''' </summary>
    Dim Vl_Cotacao As Decimal
    Private NomeTela As String
    ''' <summary>
    ''' These are COM ADO Recordset objects rather than ADO.NET types, even though
    ''' System.Data.SqlClient is also imported. They stay Nothing until assigned, so any member
    ''' access before then throws NullReferenceException.
    ''' </summary>
    Private TbOrdem_Servico As Recordset
    Private TbOrdem_Servico_Total As Recordset
    Private TbPermissoes As Recordset
    ''' <summary>
    ''' Boolean fields such as this one and the X_ flags below start False, and Integer or Long
    ''' fields start at 0. Any flag read before it is loaded therefore behaves as switched off.
    ''' </summary>
    Private X_Alterou_Valores As Boolean
    Private Nr_Regime_Apuracao_Custo As Integer

    Private Cd_Situacao As String
    Private Ds_Situacao As String

    Private toolTipParaLabel As ToolTip
    Private Cod_Status_Padrao As String
    Private Ds_Status_Padrao As String
    Private Cod_Status_Pedido As String

    Private Cod_Tipo_Doc_Entrada As String
    Private Cod_Tipo_Doc_Devolucao As String
    Private X_OBS_Transporte As Boolean
    Private X_PDV As Boolean

    ''' <summary>
    ''' This value is held as a String, not a number, so arithmetic needs a conversion. In VB that
    ''' conversion follows the current culture's decimal separator, and it throws on an empty or
    ''' non-numeric string.
    ''' </summary>
    Private Vl_Desconto_Itens As String
    Private X_Valida_Pendencia_Financeira_NF As Boolean

    ''' <summary>
    ''' Holding the server date as a String means comparisons on it are textual unless the string is
    ''' first converted to a date.
    ''' </summary>
    Private Dt_Servidor As String
    Private X_Cliente_Obrigatorio As Boolean
    Private X_Finalizar_OS_Gerar_Orcamento As Boolean
    Private X_Tecnico_Vendedor As Boolean
    Private Cod_Tipo_Atendimento As String
    Private X_Regra_OBS_Gerar_NF As Boolean
    Private X_Reprocessar_IRRF_NF As Boolean
    Private X_Valida_Estoque_Materia_Prima As Boolean
    Private X_Grava_Obs_Cadastro_Cliente_na_Obs_da_OS As Boolean
    Private X_Gerar_Ordem_Producao_Somente_Produtos As Boolean

    Private X_Bloquear_Lcto_Dias_Venda_Vencido As Boolean
    ''' <summary>
    ''' Long is a 64-bit integer in VB.NET.
    ''' </summary>
    Private Nr_Dias_Verificar_Ultima_Venda As Long
    Private Cd_Transportador_Redespacho As String

    Private _gradeTributariaServico As GradeTributariaServico
    Private Cd_FrPagto_Padrao As String
    Private Cd_Carteira_Padrao As String
    ''' <summary>
    ''' The tax rate fields from Al_PIS through Aliquota_Margem_ST are Strings. As with
    ''' Vl_Desconto_Itens, each needs a culture-dependent conversion before use in a calculation.
    ''' </summary>
    Private Al_PIS As String
    Private Al_COFINS As String
    Private Aliquota_INSS As String
    Private Aliquota_IRRF As String
    Private Aliquota_CSLL As String
    Private Aliquota_ISS As String
    Private Aliquota_ICMS As String
    Private Pr_Reducao_ICMS As String
    Private Aliquota_ICMS_ST As String
    Private Aliquota_Margem_ST As String
    Private X_Exibir_Pendecia_Financeira As Boolean

    Private X_Deduzir_Desconto_Financeiro As Boolean
    ''' <summary>
    ''' These arrays are declared without bounds, so each is Nothing until ReDim or an assignment
    ''' gives it elements. Indexing one earlier throws NullReferenceException.
    ''' </summary>
    Private Vetor_Dados_Atual() As String
    Private Vetor_Dados_Anterior() As String

    Private X_Pesquisa_Cod_Identificacao_Vinculado As Boolean
    Private Cd_Almoxarifado_Padrao As String
    Private X_Usa_Controle_Almoxarifado As Boolean
    Private X_Visualiza_Valor_OS As Boolean
    ''' <summary>
    ''' The sitPermite flags default to False like the X_ flags, so each action they gate stays
    ''' denied until they are set.
    ''' </summary>
    Private sitPermiteAlterar As Boolean
    Private sitPermiteGerarNF As Boolean
    Private sitPermiteCopiar As Boolean
    Private sitPermiteGerarPedido As Boolean
    Private sitPermiteGerarOrcamento As Boolean

    Private _repositorioFaturamento As FaturamentoRepositorio
    Private _entidadeRepositorio As EntidadeRepositorio
    Private ClienteAtivo As Boolean

    Private validarFiliaisCarteiraPagamento As Boolean

    Private utilizaPlacaKmObsOS As Boolean
    Private _contexto As BancoContexto

    Private _financeiroRepositorio As FinanceiroRepositorio
    Private _materialRepositorio As MaterialRepositorio
    Private _buscaFaturamentoServico As BuscaFaturamentoServico
    Private _classificacaoTributariaServico As Mivorio.Empresarial.Negocios.Contabilidade.ClassificacaoTributariaServico

    Private _entidadeServico As Mivorio.Empresarial.Negocios.Cadastros.BuscaEntidadeServico

    Private _lancamentoServico As PagamentoLancamentoServico

    Private _reformaTributariaServico As Mivorio.Empresarial.Negocios.ReformaTributaria.ReformaTributariaServico

    ''' <summary>
    ''' Dim at class level makes this field Private. It is typed as the base RepositorioBase, so
    ''' only members that base type declares are reachable without a cast.
    ''' </summary>
    Dim Repositorio As Mivorio.Empresarial.Repositorio.RepositorioBase
    ''' <summary>
    ''' FormaPagamento resolves through the alias at the top of the file to
    ''' Mivorio.Empresarial.BD.Tabelas.FormaPagamento, not to a same-named type in any other
    ''' imported namespace.
    ''' </summary>
    Private _formaPagamento As FormaPagamento

    Private _lancamentoValidacoes As LancamentoFormaPagamentoValidacoesServico
    ''' <summary>
    ''' The type is fully qualified here, so this field does not depend on the imports to resolve.
    ''' </summary>
    Private _validacaoFormaPagamento As Mivorio.Empresarial.Entities.Faturamento.Parametros.RetornoValidacaoFormaPagamento
End Class
