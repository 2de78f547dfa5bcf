' Declares the controls and the per-instance state of a Windows Forms form: a toolbar of buttons,
' text boxes and labels, tab pages holding data grids with typed columns, and private fields for
' settings flags, numeric values and service and repository objects. The controls are WithEvents
' fields, so methods with Handles clauses can attach to their events, and assigning a new control
' to one of these fields moves those handlers onto it. No field is initialized here, so object
' references start as Nothing, numbers at zero and flags at False until other members assign them.
Imports System.Data.SqlClient
Imports System.Linq.Expressions
Imports ADODB
Imports AutoMapper
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Cadastros
Imports Mivorio.Empresarial.Entities.Estoques
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Faturamento.Orcamento
Imports Mivorio.Empresarial.Negocios.Tributos
Imports Mivorio.Empresarial.Repositorio.Faturamentos.Orcamentos
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.Utilitarios.Enumeracoes

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Orcamentos_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Typed as the IContainer interface, so any component container can be assigned; it is Nothing
    ''' until something assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Toolbar and its buttons are WithEvents, so replacing one of them at run time rewires its
    ''' Handles-bound click handler to the new instance.
    ''' </summary>
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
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
    Friend WithEvents ed_DtEmissao As System.Windows.Forms.TextBox
    Friend WithEvents ed_Item As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_NrQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Produto As System.Windows.Forms.Label
    Friend WithEvents btn_Produto As System.Windows.Forms.Button
    Friend WithEvents txt_Produto As System.Windows.Forms.TextBox
    Friend WithEvents txt_AliquotaICMS As System.Windows.Forms.TextBox
    Friend WithEvents lab_AliquotaICMS As System.Windows.Forms.Label
    Friend WithEvents txt_AliquotaIPI As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents ed_VlTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_VlUnitario As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalVl_Produtos As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalVl_IPI As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents ed_TotalVl_ICMS As System.Windows.Forms.TextBox
    Friend WithEvents ed_Orcamento As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    Friend WithEvents ed_Usuario As System.Windows.Forms.TextBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Kept on the status strip beside st_Status; its type comes from an external control library.
    ''' </summary>
    Friend WithEvents Loading As MRG.Controls.UI.LoadingCircleToolStripMenuItem
    Friend WithEvents ed_VLICMS As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ed_VLIPI As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    ''' <summary>
    ''' Grid columns are declared as fields so code can reach each column directly by name instead
    ''' of searching a grid's Columns collection by string.
    ''' </summary>
    Friend WithEvents DT_EMISSAO As DataGridViewTextBoxColumn
    Friend WithEvents DT_VENCIMENTO As DataGridViewTextBoxColumn
    Friend WithEvents NR_PARCELA As DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_PARCELA As DataGridViewTextBoxColumn
    Friend WithEvents VL_SALDO As DataGridViewTextBoxColumn
    Friend WithEvents CD_NOTA_FATURAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents tab_Credito As TabPage
    Friend WithEvents ed_VlSaldo_Limite_Credito As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents ed_VlLimite_Credito As TextBox
    Friend WithEvents Label75 As Label
    Friend WithEvents dgv_Historico_Alteracoes As DataGridView
    ''' <summary>
    ''' Columns for dgv_Historico_Alteracoes.
    ''' </summary>
    Friend WithEvents DT_CADASTRO As DataGridViewTextBoxColumn
    Friend WithEvents DS_LOGIN As DataGridViewTextBoxColumn
    Friend WithEvents VL_LIMITE_ANTERIOR As DataGridViewTextBoxColumn
    Friend WithEvents VL_LIMITE_ATUAL As DataGridViewTextBoxColumn
    Friend WithEvents tab_Observacoes As TabPage
    Friend WithEvents ed_Comentarios As TextBox
    Friend WithEvents Label62 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents ed_OBSCliente As TextBox
    Friend WithEvents tab_Pedidos_Cliente As TabPage
    Friend WithEvents dgv_Orcamentos_Clientes As DataGridView
    Friend WithEvents dgv_Pedidos_Itens As DataGridView
    ''' <summary>
    ''' Columns shared by the two grids on the tab_Pedidos_Cliente page.
    ''' </summary>
    Friend WithEvents CD_ORCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO_ORCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_STATUS_ORCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_ORCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_ITEM_ORCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL_ITEM_ORCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL_ITEM_ORCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ITEM_ORCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO_ITEM_ORCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_ITEM_ORCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents lbl_Departamento As Label
    Friend WithEvents btn_Departamento As Button
    Friend WithEvents Label9 As Label
    Friend WithEvents txt_Departamento As TextBox
    Friend WithEvents Label29 As Label
    Friend WithEvents ed_TotalVl_ICMSSubst As TextBox
    ''' <summary>
    ''' A drop-down button rather than a plain button, so the two delete actions below are offered
    ''' as its menu items and each raises its own Click event.
    ''' </summary>
    Friend WithEvents btn_Excluir As ToolStripDropDownButton
    Friend WithEvents btn_Excluir_Item As ToolStripMenuItem
    Friend WithEvents btn_Excluir_Multiplos As ToolStripMenuItem
    Friend WithEvents lbl_SubDepartamento As Label
    Friend WithEvents btn_SubDepartamento As Button
    Friend WithEvents Label20 As Label
    Friend WithEvents txt_SubDepartamento As TextBox
    Friend WithEvents txt_DtEntrega As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents tab_Ultimas_NF As TabPage
    Friend WithEvents dgv_UltimaVenda As DataGridView
    Friend WithEvents lay_Item As Panel
    Friend WithEvents Panel17 As Panel
    Friend WithEvents Panel16 As Panel
    Friend WithEvents Panel15 As Panel
    Friend WithEvents Panel14 As Panel
    Friend WithEvents Panel13 As Panel
    Friend WithEvents Panel12 As Panel
    ''' <summary>
    ''' Further grid columns, typed like the others as text-box columns.
    ''' </summary>
    Friend WithEvents VL_ICMS_SUBST As DataGridViewTextBoxColumn
    Friend WithEvents DT_ENTREGA As DataGridViewTextBoxColumn
    Friend WithEvents CD_ID As DataGridViewTextBoxColumn
    Friend WithEvents DS_LOGIN_AUTORIZOU_DESCONTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS As DataGridViewTextBoxColumn

    ''' <summary>
    ''' At class level Dim means Private, so these fields are visible only inside this form, like
    ''' the Private fields below.
    ''' </summary>
    Dim Linha_Atual As Int32
    Dim iTopRow As Int32
    ''' <summary>
    ''' These two settings are held as Byte rather than Boolean, so code must compare them with
    ''' numbers; any nonzero value is possible, not only 0 and 1.
    ''' </summary>
    Dim Usa_Controle_por_Lote As Byte
    Dim Usa_Controle_por_Almoxarifado As Byte
    Private _gradeTributariaServico As Negocios.Faturamento.GradeTributariaServico
    ''' <summary>
    ''' Decimal-place counts for quantity and unit price start at zero until set.
    ''' </summary>
    Private Numero_Casas_Decimais_Quantidade As Int32
    Private Numero_Casas_Decimais_Vl_Unitario As Int32
    ''' <summary>
    ''' The X_ fields are Boolean switches; each reads False until assigned.
    ''' </summary>
    Private X_Unidade_Inteira As Boolean
    Private X_Altera_Valor_Orcamento As Boolean
    Private X_Preco_Venda_Custo_Medio As Boolean
    Private X_Produto_Promocao As Boolean
    ''' <summary>
    ''' The field shares its type's name, so inside this class the bare name Promocao refers to the
    ''' field.
    ''' </summary>
    Private Promocao As Promocao
    Private X_Produto_Condicao_Especial As Boolean
    Private Ds_Mensagem_Promocao As String
    Private X_Valida_Estoque As Boolean
    ''' <summary>
    ''' Held as text, not as a number, so it must be parsed before any arithmetic and may be
    ''' Nothing.
    ''' </summary>
    Private Vl_Ultima_Cotacao As String
    Private _configuracoesUsuario As Entities.Usuarios.Usuario
    Private X_Verifica_Configuracao As Boolean
    ''' <summary>
    ''' A plain Int32, not an enumeration, so any integer can be stored here.
    ''' </summary>
    Private StatusOrcamento As Int32
    ''' <summary>
    ''' The only Public field in this list, so code outside the form can read or overwrite it
    ''' directly; it starts at zero.
    ''' </summary>
    Public MetroQuadradoCalculado As Decimal
    ''' <summary>
    ''' Visual Basic names are not case-sensitive, so produto and its type Produto are the same
    ''' identifier, and here the bare name means the field.
    ''' </summary>
    Dim produto As Produto
    Dim autorizaValorInferiorMinimoCarteira As Boolean
    ''' <summary>
    ''' The Decimal fields that follow start at zero until the form computes them.
    ''' </summary>
    Private prReducaoIcmsSt As Decimal
    Private valorUnitarioSugerido As Decimal
    Private valorDiferencaIcmsSt As Decimal
    Private valorPercentualDescontoItem As Decimal
    Private isEvento As Boolean
    Private exibirMediaMargemLucro As Boolean
    ''' <summary>
    ''' Repository, service and context references start as Nothing, so each must be assigned before
    ''' any member that uses it runs, or the call throws a NullReferenceException.
    ''' </summary>
    Private _entidadeRepositorio As Repositorio.Cadastros.EntidadeRepositorio
    Private _loteServico As Negocios.Estoque.LoteServico
    Private _faturamentoConfiguracao As Repositorio.Faturamentos.FaturamentoRepositorio
    Private _orcamentoRepositorio As Repositorio.Faturamentos.Orcamentos.OrcamentoRepositorio
    Private _reformaTributariaServico As Negocios.ReformaTributaria.ReformaTributariaServico
    Private _orcamentoServico As Negocios.Faturamento.Orcamento.OrcamentoServico
    Private _entidadeServico As Negocios.Cadastros.BuscaEntidadeServico
    Private _buscaOrcamentoServico As BuscaOrcamentoServico
    Private _estoqueServico As EstoqueServico
    ''' <summary>
    ''' One context object per form instance, held in a field so it outlives any single method call.
    ''' </summary>
    Private _contexto As BancoContexto
    Private _classificacaoTributariaServico As Negocios.Contabilidade.ClassificacaoTributariaServico
    Private _fcpServico As Negocios.Fcp.FcpServico
    ''' <summary>
    ''' Held as Double while valorPercentualDescontoItem is Decimal, so combining them needs an
    ''' explicit conversion under Option Strict.
    ''' </summary>
    Private percentualDesconto As Double
    ''' <summary>
    ''' Tax percentages are Decimal, so sums and rounding on them avoid binary floating-point error.
    ''' </summary>
    Private PercentualImpostoSeletivo As Decimal
    Private PercentualCompraGovernamental As Decimal
    ''' <summary>
    ''' A result object kept in a field, so a later step can read it after the step that assigned
    ''' it; it is Nothing before then.
    ''' </summary>
    Private _validacaoFormaPagamento As RetornoValidacaoFormaPagamento
    Private _lancamentoServico As Negocios.Faturamento.PagamentoLancamentoServico
End Class
