' Declares the controls and working state of frm_Pedidos_Itens, a partial class derived from Form
' and marked as designer-generated. The toolbar buttons, text boxes, labels and grid columns are
' WithEvents fields, so methods of the class can attach to their events with Handles clauses.
' Alongside them sit private settings held as numbers, Booleans and strings, a DataSet, repository
' and service objects from the Mivorio libraries, and public members for items imported from a
' file. No field here has an initializer, so each one starts at its type's default: 0, False or
' Nothing.
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Pedidos
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Entities.Faturamento.Classificacoes
Imports Mivorio.Empresarial.Negocios.Fcp

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Pedidos_Itens
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these are WithEvents, assigning a new object to one of these fields moves its
    ''' Handles-clause handlers from the old object to the new one, and assigning Nothing detaches
    ''' them.
    ''' </summary>
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lbl_Cliente As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ed_Cliente As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ed_DtEntrega As System.Windows.Forms.TextBox
    Friend WithEvents ed_Item As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_NrQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Produto As System.Windows.Forms.Label
    Friend WithEvents btn_Produto As System.Windows.Forms.Button
    Friend WithEvents txt_Produto As System.Windows.Forms.TextBox
    Friend WithEvents txt_Peso_Bruto As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ed_VlTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_VlUnitario As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalVl_Produtos As System.Windows.Forms.TextBox
    Friend WithEvents ed_Pedido As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    Friend WithEvents ed_Usuario As System.Windows.Forms.TextBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Serie As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' This field's type comes from the MRG.Controls.UI library rather than Windows Forms, so it
    ''' can sit on the ToolStrip like the buttons above it.
    ''' </summary>
    Friend WithEvents Loading As MRG.Controls.UI.LoadingCircleToolStripMenuItem
    Friend WithEvents lbl_Unidade As System.Windows.Forms.Label
    Friend WithEvents lab_Motivo_VlUnitario As System.Windows.Forms.Label
    Friend WithEvents txt_Motivo_VlUnitario As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Lote As System.Windows.Forms.Label
    Friend WithEvents btn_Lote As System.Windows.Forms.Button
    Friend WithEvents txt_Lote As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Each grid column has its own field named with the uppercase identifier it uses, so code can
    ''' reach a column directly instead of looking it up by string. Friend access also lets other
    ''' code in the same assembly reach these columns.
    ''' </summary>
    Friend WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_TIPO As DataGridViewTextBoxColumn
    Friend WithEvents DS_UNIDADE As DataGridViewTextBoxColumn
    Friend WithEvents DS_LOTE As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents NR_LARGURA_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents NR_ALTURA_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents DS_MODELO As DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO As DataGridViewTextBoxColumn
    Friend WithEvents VL_DESCONTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO_MOEDA As DataGridViewTextBoxColumn
    Friend WithEvents VL_PRODUTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_MOEDA As DataGridViewTextBoxColumn
    Friend WithEvents VL_LIQUIDO As DataGridViewTextBoxColumn
    Friend WithEvents VL_BASE_IMPOSTO_SELETIVO As DataGridViewTextBoxColumn
    Friend WithEvents VL_IMPOSTO_SELETIVO As DataGridViewTextBoxColumn
    Friend WithEvents AL_IMPOSTO_SELETIVO As DataGridViewTextBoxColumn
    Friend WithEvents VL_BASE_CBS As DataGridViewTextBoxColumn
    Friend WithEvents VL_CBS As DataGridViewTextBoxColumn
    Friend WithEvents AL_CBS As DataGridViewTextBoxColumn
    Friend WithEvents AL_REDUCAO_CBS As DataGridViewTextBoxColumn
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
    Friend WithEvents DT_ENTREGA As DataGridViewTextBoxColumn
    Friend WithEvents DS_LOGIN_USUARIO_AUTORIZOU_DESCONTO As DataGridViewTextBoxColumn
    Friend WithEvents NR_ALTURA_MINIMA As DataGridViewTextBoxColumn
    Friend WithEvents NR_LARGURA_MINIMA As DataGridViewTextBoxColumn
    Friend WithEvents CD_LOTE As DataGridViewTextBoxColumn
    Friend WithEvents CD_ALMOXARIFADO As DataGridViewTextBoxColumn
    Friend WithEvents CD_ID As DataGridViewTextBoxColumn

    ''' <summary>
    ''' Both integers start at 0, which is also a valid row index, so a zero here cannot by itself
    ''' tell an unset value from the first row.
    ''' </summary>
    Private Linha_Atual As Integer
    Private iTopRow As Integer
    ' Variável que armazenará a quantidade de casas decimais definidas nos parâmetro
    Private Numero_Casas_Decimais_Quantidade As Integer
    ''' <summary>
    ''' Like the quantity count above, this starts at 0 until assigned, and 0 decimal places would
    ''' round unit values to whole numbers.
    ''' </summary>
    Private Numero_Casas_Decimais_Vl_Unitario As Integer
    ''' <summary>
    ''' These switches are Byte rather than Boolean, so each can hold any value from 0 to 255 and
    ''' starts at 0.
    ''' </summary>
    Private Usa_Controle_por_Lote As Byte
    Private Usa_Controle_por_Almoxarifado As Byte
    '- Almoxarifado
    Private Usa_Tipo_Embalagem As Byte ' Para saber se usa o controle por Tipo de embalagem
    ''' <summary>
    ''' Same Byte form as the switches above; any test against it compares numbers, not True/False.
    ''' </summary>
    Private Usa_Controle_Natureza_Estoque As Byte
    ''' <summary>
    ''' Kept as text rather than a number and starts as Nothing, so any arithmetic on it needs a
    ''' conversion first.
    ''' </summary>
    Private Vl_Ultima_Cotacao As String
    ''' <summary>
    ''' These Boolean switches start as False, so any behaviour they turn on stays off until they
    ''' are assigned.
    ''' </summary>
    Private X_Comissao_NF As Boolean
    Private X_Altera_ICMS As Boolean
    Private X_Altera_CME As Boolean
    Private X_Permite_Desconto As Boolean
    ''' <summary>
    ''' Long is a 64-bit integer, wider than the Integer fields above.
    ''' </summary>
    Private Cod_Tipo_Empresa As Long
    Private X_Unidade_Inteira As Boolean
    Private X_Preco_Venda_Custo_Medio As Boolean
    Private X_Produto_Promocao As Boolean
    Private Promocao As Promocao ' Variável que entrará com a promoção do produto, caso este produto esteja em promoção.
    Private Ds_Mensagem_Promocao As String ' Variável que armazenará a mensagem referente a promoção do produto, caso o mesmo esteja em promoção.
    Private Ds_Grade_Tributaria As DataSet ' Tabela com os dados da Gradade Tributaria.
    Private Ds_UF_Entidade As String ' Variável que armazena a unidade federativa da Entidade
    Private Ds_UF_Filial As String ' Variável que armazena a unidade federativa da Filial de venda.
    Private X_Usa_Restricao As Boolean ' Variável que armazenará se a empresa usa o controle de restrição de produtos ou não.
    Private X_Calcula_Desconto As Boolean ' Variável que armazenará se o valor deverá ser calculado quando o usuário informar o percentual do desconto de forma automática.
    Private X_Valida_Estoque As Boolean ' Variável que armazena se deverá validar ou não o estoque de acordo com os parâmetros.
    Private X_Valida_Estoque_Quantidade_Anterior As Boolean ' Variável que armazena se deverá validar ou não o estoque de acordo com os parâmetros.
    Private Vl_Unitario_Anterior As String ' Variável que armazenara o valor anterior para comparação.
    Private Nr_Registro_Ultimas_Vendas As String ' Variável que armazena o valor para paginação.
    Private X_Nome_Venda_Produto As Boolean ' Variável que armazenara se pode pegar o nome do produto em venda ou não.
    '- Tabela de Preço
    '- Tipo do pedido
    Private XPedidoFinalizado As Boolean
    ''' <summary>
    ''' Public, unlike the nearby private state, so code outside the form can read or set it.
    ''' Decimal keeps base-10 fractions exact, e.g. 0.1 + 0.2 gives exactly 0.3.
    ''' </summary>
    Public MetroQuadradoCalculado As Decimal
    Private xCalcularQuantidadeMetragem As Boolean
    ''' <summary>
    ''' VB identifiers are case-insensitive, so this field shares its name with its type, Produto.
    ''' Inside the class, an unqualified use of that name where a value is expected refers to this
    ''' field.
    ''' </summary>
    Private produto As Produto
    Private autorizaValorInferiorMinimoCarteira As Boolean
    ''' <summary>
    ''' Decimal, like the other money amounts here, and 0 until assigned.
    ''' </summary>
    Private valorUnitarioSugerido As Decimal
    Private valorDiferencaIcmsSt As Decimal
    Private AcaoLocalizar As Boolean
    ''' <summary>
    ''' These repository and service references stay Nothing until assigned, so using one before
    ''' then raises NullReferenceException.
    ''' </summary>
    Private _entidadeRepositorio As EntidadeRepositorio
    Private _contexto As BancoContexto
    Private _loteServico As LoteServico
    Private _estoqueServico As EstoqueServico
    Private _pedidoServico As PedidoServico
    '--Variavel para receber a adicao do item na quantidade do grid

#Region "Visualizar Arquivo importado"

    ''' <summary>
    ''' Public so code outside the form can set the import mode and the item list. The Boolean
    ''' starts as False, and the list starts as Nothing rather than empty, so it must be assigned
    ''' before items are added or counted.
    ''' </summary>
    Public _importarItensArquivo As Boolean
    Public listaItensImportarArquivo As List(Of ItemPedidoImportarArquivo)
    ''' <summary>
    ''' Holds only integers, so anything recorded for items that were not imported must be an
    ''' Integer value.
    ''' </summary>
    Public listaItensNaoImportadosArquivo As List(Of Integer)

#End Region

#Region " Variáveis Privadas "

    ''' <summary>
    ''' The repository and the three services are private and start as Nothing until assigned.
    ''' </summary>
    Private _repositorioFaturamento As FaturamentoRepositorio
    Private _reformaTributariaServico As ReformaTributariaServico
    Private _classificacaoTributariaServico As ClassificacaoTributariaServico
    Private _fcpServico As FcpServico

    ''' <summary>
    ''' Holds a RetornoValidacaoFormaPagamento, a return type, so it keeps a result rather than a
    ''' service object, and it is Nothing until one is stored.
    ''' </summary>
    Private _validacaoFormaPagamento As RetornoValidacaoFormaPagamento
    ''' <summary>
    ''' Another service reference, starting as Nothing until assigned.
    ''' </summary>
    Private _lancamentoServico As PagamentoLancamentoServico

#End Region

End Class
