' Declares the controls and form-level state of a Windows Forms order form. The controls are
' toolbar buttons, lookup boxes with their labels and buttons, total and observation boxes, and
' grid columns named after IBS and CBS tax values. The state is flags, decimal-place counts,
' dimension values, a promotion and service objects. Nothing runs here: every member is a field,
' so its value lasts as long as the form instance and is shared by every method of the class. Each
' control is declared WithEvents, so a Handles clause bound to it follows whatever object the
' field holds.
Imports System.Data.SqlClient
Imports ADODB
Imports System.Math
Imports Mivorio.Comercial
Imports Mivorio.Financeiro
Imports Mivorio.Estoque.Tabelas
Imports Mivorio.Patrimonial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Negocios.Fcp
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports FormaPagamento = Mivorio.Empresarial.BD.Tabelas.FormaPagamento


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container the designer pattern uses to collect components, so that they can be disposed
    ''' together with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Toolbar holding the action buttons and separators declared below. Because each is
    ''' WithEvents, assigning a new object to a field detaches Handles handlers from the old one and
    ''' attaches them to the new one.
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
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lbl_Carteira As System.Windows.Forms.Label
    ''' <summary>
    ''' Each lookup pairs a label, a button and a text box, as the carteira, payment-form, seller,
    ''' currency and freight groups below repeat.
    ''' </summary>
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
    Friend WithEvents lbl_Vendedor As System.Windows.Forms.Label
    Friend WithEvents btn_Vendedor As System.Windows.Forms.Button
    Friend WithEvents txt_Vendedor As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Moeda As System.Windows.Forms.Label
    Friend WithEvents btn_Moeda As System.Windows.Forms.Button
    Friend WithEvents txt_Moeda As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Status As System.Windows.Forms.Label
    Friend WithEvents txt_Status As System.Windows.Forms.TextBox
    Friend WithEvents ImprimirRomaneioToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents lbl_Frete As Label
    Friend WithEvents btn_Frete As Button
    Friend WithEvents txt_Frete As TextBox
    ''' <summary>
    ''' Grid columns named after the IBS and CBS taxes. The IBS ones are kept twice, once for the
    ''' state level and once for the municipal level, each with its own value, rate, reduction, base
    ''' and effective-rate column.
    ''' </summary>
    Friend WithEvents AL_EFETIVA_CBS As DataGridViewTextBoxColumn
    Friend WithEvents VL_IBS_ESTADUAL As DataGridViewTextBoxColumn
    Friend WithEvents AL_IBS_ESTADUAL As DataGridViewTextBoxColumn
    Friend WithEvents AL_REDUCAO_IBS_ESTADUAL As DataGridViewTextBoxColumn
    Friend WithEvents VL_BASE_IBS_ESTADUAL As DataGridViewTextBoxColumn
    Friend WithEvents AL_EFETIVA_IBS_ESTADUAL As DataGridViewTextBoxColumn
    Friend WithEvents VL_IBS_MUNICIPAL As DataGridViewTextBoxColumn
    Friend WithEvents AL_IBS_MUNICIPAL As DataGridViewTextBoxColumn
    Friend WithEvents AL_REDUCAO_IBS_MUNICIPAL As DataGridViewTextBoxColumn
    Friend WithEvents VL_BASE_IBS_MUNICIPAL As DataGridViewTextBoxColumn
    Friend WithEvents AL_EFETIVA_IBS_MUNICIPAL As DataGridViewTextBoxColumn
    Friend WithEvents CD_CST_IBS_CBS As DataGridViewTextBoxColumn
    Friend WithEvents CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS As DataGridViewTextBoxColumn
    Friend WithEvents NR_PESO_BRUTO_TOTAL_MATERIAL As DataGridViewTextBoxColumn
    ''' <summary>
    ''' Clicks on a DataGridViewButtonColumn are raised by the owning grid's cell events, not by the
    ''' column, so any delete handling is attached to the grid.
    ''' </summary>
    Friend WithEvents BTN_EXCLUIR_PRODUTO As DataGridViewButtonColumn
    Friend WithEvents CD_ID As DataGridViewTextBoxColumn
    Friend WithEvents CD_ALMOXARIFADO As DataGridViewTextBoxColumn
    Friend WithEvents CD_LOTE As DataGridViewTextBoxColumn
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents InformacoesAgropecuariaToolStripMenuItem As ToolStripMenuItem

    ''' <summary>
    ''' Dim at class level makes these fields Private. Until they are assigned, each Boolean starts
    ''' False and each Integer 0.
    ''' </summary>
    Dim X_Alterou_Valores As Boolean
    Dim Linha_Atual As Integer
    Dim iTopRow As Integer
    ''' <summary>
    ''' Both counts start at 0 until assigned, so formatting with them before assignment would show
    ''' no decimal places.
    ''' </summary>
    Dim Numero_Casas_Decimais_Quantidade As Integer
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer
    ''' <summary>
    ''' Byte allows only 0 to 255; assigning a value outside that range raises an OverflowException.
    ''' </summary>
    Dim Usa_Tipo_Embalagem As Byte

    Dim X_Unidade_Inteira As Boolean
    Dim X_Altera_Valor_Pedido As Boolean
    Dim X_Produto_Promocao As Boolean
    ''' <summary>
    ''' Holds Nothing until assigned, so it must be set before its members are read.
    ''' </summary>
    Dim Promocao As Promocao

    Dim _comissaoItemServico As Decimal
    Dim Ds_Mensagem_Promocao As String
    Dim X_Valida_Estoque As Boolean
    Dim X_Exibir_Dados_Estoque As Boolean
    Dim X_Ordem_Alfabetica As Boolean
    Dim X_Exportar_OBS_Ordem_Producao As Boolean
    Dim X_Valida_Estoque_Quantidade_Anterior As Boolean

    ''' <summary>
    ''' Same Byte range rule as the packaging flag above.
    ''' </summary>
    Dim Usa_Controle_por_Almoxarifado As Byte


    Dim X_Digita_Lote As Boolean

    Dim X_OBS_Carteira_NF As Boolean
    Dim X_OBS_FrPagto_NF As Boolean
    Dim X_OBS_Vendedor_NF As Boolean
    Dim X_Finaliza_Ordem_Producao As Boolean
    Dim X_Importar_Parcelas_Pedidos_NF As Boolean

    ''' <summary>
    ''' Declared Private explicitly, unlike the Dim fields, though both give the same access.
    ''' </summary>
    Private LotesInformados As Boolean
    ''' <summary>
    ''' Public, so code outside the form can read and write these Decimal dimension values directly;
    ''' each starts at 0.
    ''' </summary>
    Public MetroQuadradoCalculado As Decimal
    Public nrAltura As Decimal
    Public nrLargura As Decimal
    Public nrMetroQuadrado As Decimal
    Public valorCalculoMetros As Decimal

    ''' <summary>
    ''' Minimum dimensions also start at 0, so any comparison against them passes until they are
    ''' assigned.
    ''' </summary>
    Public nrAlturaMinima As Decimal
    Public nrLarguraMinima As Decimal
    Private xCalcularQuantidadeMetragem As Boolean

    Private valorUnitarioSugerido As Decimal

    Private valorDiferencaIcmsSt As Decimal
    Private isEvento As Boolean

    Private AcaoLocalizar As Boolean

    ''' <summary>
    ''' Kept as Double rather than Decimal, so combining it with the Decimal amounts needs an
    ''' explicit or implicit conversion.
    ''' </summary>
    Private valorFcpAntesEdicao As Double

    Private produto As Produto

    ''' <summary>
    ''' Service and repository references start as Nothing, so each must be assigned before any
    ''' method dereferences it.
    ''' </summary>
    Private _entidadeRepositorio As EntidadeRepositorio
    Private _contexto As BancoContexto
    Private _classificacaoTributariaServico As ClassificacaoTributariaServico
    Private _entidadeServico As BuscaEntidadeServico
    Private _reformaTributariaServico As ReformaTributariaServico
    Private _fcpServico As FcpServico
    ''' <summary>
    ''' The Imports alias at the top makes this the BD.Tabelas type, not a same-named type from the
    ''' other imported namespaces.
    ''' </summary>
    Private _formaPagamento As FormaPagamento
    Private _repositorioFaturamento As FaturamentoRepositorio
    Private _pedidoServico As PedidoServico
    ''' <summary>
    ''' This field and _lancamentoServico share one type but are separate fields, so they may hold
    ''' the same instance or different ones depending on how each is assigned.
    ''' </summary>
    Private _pagamentoLancamentoServico As PagamentoLancamentoServico
    Private _lancamentoValidacoes As LancamentoFormaPagamentoValidacoesServico
    Private _validacaoFormaPagamento As RetornoValidacaoFormaPagamento
    Private _lancamentoServico As PagamentoLancamentoServico

End Class
