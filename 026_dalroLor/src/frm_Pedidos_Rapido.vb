' Declares the controls and private state of a Windows Forms order-entry form. The controls are a
' tool strip of buttons and separators, labels, text boxes with lookup buttons beside them, a
' panel and a group box. The state fields are option flags, decimal-place counts, cached values,
' and references to a data context, services and repositories. Every field keeps its type default
' (False, zero or Nothing) until code assigns it, so later code depends on what was set and in
' what order.
Imports System.ComponentModel
Imports ADODB
Imports System.Math
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Constantes
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Design.ViewModels.Faturamentos
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Repositorio.Comum
Imports FormaPagamento = Mivorio.Empresarial.BD.Tabelas.FormaPagamento

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds non-control components registered by the designer; it stays Nothing unless something
    ''' assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with a Handles clause receive this control's events. Assigning a new
    ''' instance to the field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_Detalhamento As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lbl_Carteira As System.Windows.Forms.Label
    Friend WithEvents btn_Carteira As System.Windows.Forms.Button
    Friend WithEvents txt_Carteira As System.Windows.Forms.TextBox
    Friend WithEvents lbl_FrPagto As System.Windows.Forms.Label
    Friend WithEvents btn_FrPagto As System.Windows.Forms.Button
    Friend WithEvents txt_FrPagto As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents ed_VlTotalNF As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents ed_NrItens As System.Windows.Forms.TextBox
    Friend WithEvents txt_OBS As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txt_VlFrete As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txt_DtEntrega As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtEmissao As System.Windows.Forms.TextBox
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Importar_Doc As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_Vendedor As System.Windows.Forms.Label
    Friend WithEvents btn_Vendedor As System.Windows.Forms.Button
    Friend WithEvents txt_Vendedor As System.Windows.Forms.TextBox
    Friend WithEvents txt_HrEntrega As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents lbl_Moeda As System.Windows.Forms.Label
    Friend WithEvents btn_Moeda As System.Windows.Forms.Button
    Friend WithEvents txt_Moeda As System.Windows.Forms.TextBox

#Disable Warning IDE1006 ' Estilos de Nomenclatura

    ''' <summary>
    ''' The type code is an Int64, and zero until loaded.
    ''' </summary>
    Private Cod_Tipo_Empresa As Int64
    Private Ds_Mensagem_Promocao As String
    Private Ds_UF_Entidade As String
    Private iTopRow As Integer
    Private Linha_Atual As Integer
    Private Nr_Registro_Ultimas_Vendas As String
    ''' <summary>
    ''' The two decimal-place counts start at zero, meaning no decimal places, until they are
    ''' assigned.
    ''' </summary>
    Private Numero_Casas_Decimais_Quantidade As Integer
    Private Numero_Casas_Decimais_Vl_Unitario As Integer
    ''' <summary>
    ''' VB names are case-insensitive, so inside this class the bare name Promocao means this field.
    ''' Any reference to the type here must be qualified.
    ''' </summary>
    Private Promocao As Promocao
    ''' <summary>
    ''' These three settings are Byte, not Boolean like the X_ flags below. Code that tests them
    ''' works with numeric values.
    ''' </summary>
    Private Usa_Controle_Natureza_Estoque As Byte
    Private Usa_Controle_por_Almoxarifado As Byte
    Private Usa_Tipo_Embalagem As Byte
    Private Vl_Pre_Emprego As String

    ''' <summary>
    ''' All X_ flags start False. Any behaviour that depends on them stays off until code sets them.
    ''' </summary>
    Private X_Altera_CME As Boolean
    Private X_Altera_ICMS As Boolean
    Private X_Altera_Valor_Pedido As Boolean
    Private X_Alterou_Valores As Boolean
    Private X_Comissao_NF As Boolean
    Private X_Digita_Lote As Boolean
    Private X_Exportar_OBS_Ordem_Producao As Boolean
    ''' <summary>
    ''' Public, unlike the other flags, so code outside this class can read or set it directly.
    ''' </summary>
    Public X_Finaliza_Ordem_Producao As Boolean
    Private X_Ordem_Alfabetica As Boolean
    Private X_Produto_Promocao As Boolean
    Private X_Unidade_Inteira As Boolean
    Private X_Valida_Estoque As Boolean
    Private X_Valida_Estoque_Quantidade_Anterior As Boolean

    ' LOCAL DE CONTROLE DE LOTES

    Private _atualizaValorVendaNaAlteracaoFormaPagamento As Boolean

    ''' <summary>
    ''' Also Public, so callers outside the form can read the calculated value.
    ''' </summary>
    Public MetroQuadradoCalculado As Decimal

    Private LotesInformados As Boolean
    Private AcaoLocalizar As Boolean

    ''' <summary>
    ''' Like Promocao above, the lowercase name matches the Produto type because VB ignores case.
    ''' The bare name therefore refers to this field within the class.
    ''' </summary>
    Private produto As Produto
    Private _exibirNomeVendaProdutoNfe As Boolean

    Private valorUnitarioSugerido As Decimal

    Private valorDiferencaIcmsSt As Decimal

    Private isEvento As Boolean

    Private _context As BancoContexto
    Private _pedidoServico As PedidoServico

    ''' <summary>
    ''' These three service types are written with their full namespace because their namespaces are
    ''' not among the file's imports.
    ''' </summary>
    Private _reformaTributariaServico As Mivorio.Empresarial.Negocios.ReformaTributaria.ReformaTributariaServico
    Private _classificacaoTributariaServico As Mivorio.Empresarial.Negocios.Contabilidade.ClassificacaoTributariaServico
    Private _fcpServico As Mivorio.Empresarial.Negocios.Fcp.FcpServico

    ''' <summary>
    ''' FormaPagamento resolves through the import alias to the type under BD.Tabelas. The alias
    ''' picks it over any same-named type in the other imported namespaces.
    ''' </summary>
    Private _formaPagamento As FormaPagamento
    Private _repositorioFaturamento As FaturamentoRepositorio

    Private _pagamentoLancamentoServico As PagamentoLancamentoServico
    Private _lancamentoValidacoes As LancamentoFormaPagamentoValidacoesServico
    Private _validacaoFormaPagamento As RetornoValidacaoFormaPagamento
    ''' <summary>
    ''' Same type as _pagamentoLancamentoServico. The two fields are separate references and need
    ''' not point to the same instance.
    ''' </summary>
    Private _lancamentoServico As PagamentoLancamentoServico
#Enable Warning IDE1006 ' Estilos de Nomenclatura

End Class
