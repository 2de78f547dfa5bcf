' Declares the fields behind a Windows Forms form: text boxes, labels, panels, tab pages, three
' DataGridView controls with their text columns, a further set of grid columns, and private state
' for images, two Long codes and three data-access objects. Every control field is Friend
' WithEvents, so a method anywhere in the partial class can attach to that control's events with a
' Handles clause. Reassigning a WithEvents field moves those handlers to the new object. The
' DesignerGenerated attribute ties the control declarations to the Windows Forms designer, while
' hand-written state is kept apart in the Variaveis region.
Imports System.Windows.Forms.DataVisualization.Charting
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio.Estoque.Almoxarifado
Imports Mivorio.Empresarial.Repositorio.Estoque

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Consulta_Estoque
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds non-visual components. Like any reference field, it is Nothing until assigned, so code
    ''' that disposes it has to test for Nothing first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents txt_Tamanho As System.Windows.Forms.TextBox
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents txt_Cor As System.Windows.Forms.TextBox
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents Panel75 As System.Windows.Forms.Panel
    Friend WithEvents Panel74 As System.Windows.Forms.Panel
    Friend WithEvents tab_Agregados As System.Windows.Forms.TabPage
    ''' <summary>
    ''' This grid's columns are the fields from CD_FILIAL_AGREGADO through
    ''' NR_ESTOQUE_DISPONIVEL_AGREGADO. Because each column is its own field, code can reach a
    ''' column by reference instead of by index or name string, and that keeps working if the user
    ''' or the designer reorders the columns.
    ''' </summary>
    Friend WithEvents dgv_Agregados As System.Windows.Forms.DataGridView
    Friend WithEvents CD_FILIAL_AGREGADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_FILIAL_AGREGADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL_AGREGADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL_AGREGADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_UNIDADE_AGREGADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_CUSTO_MEDIO_AGREGADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_MINIMO_VENDA_AGREGADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_VENDA_AGREGADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_AGREGADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_RESERVADO_AGREGADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ORDEM_COMPRA_AGREGADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_AGREGADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_AGREGADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_PEDIDOS_AGREGADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_PRE_VENDA_AGREGADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_DISPONIVEL_AGREGADO As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' The label, text box and button below are separate WithEvents fields. A Click handler on
    ''' btn_FrPagto and a TextChanged handler on txt_FrPagto would be independent events, not one
    ''' combined input.
    ''' </summary>
    Friend WithEvents lbl_FrPagto As System.Windows.Forms.Label
    Friend WithEvents txt_FrPagto As System.Windows.Forms.TextBox
    Friend WithEvents btn_FrPagto As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents tab_VlVenda_Indice_Pagamento As System.Windows.Forms.TabPage
    ''' <summary>
    ''' The seven columns that follow belong to this grid. They pair a material with a payment form
    ''' and keep PR_INDICE_VENDA_INDICE, VL_VENDA_INDICE and VL_VENDA_CALCULADO_INDICE as three
    ''' separate columns, so each value is read or written through its own column field.
    ''' </summary>
    Friend WithEvents dgv_VlVenda_Indice_Pagamento As System.Windows.Forms.DataGridView
    Friend WithEvents CD_MATERIAL_INDICE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL_INDICE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_FORMA_PAGAMENTO_INDICE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_FORMA_PAGAMENTO_INDICE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PR_INDICE_VENDA_INDICE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_VENDA_INDICE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_VENDA_CALCULADO_INDICE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tab_Ordens_Compra As System.Windows.Forms.TabPage
    ''' <summary>
    ''' The seven columns from CD_ORDEM_COMPRA to NR_QUANTIDADE_OC follow this grid. DT_ENTREGA_OC
    ''' and NR_QUANTIDADE_OC are plain text-box columns, so any date or numeric formatting depends
    ''' on each column's DefaultCellStyle.
    ''' </summary>
    Friend WithEvents dgv_OrdensDeCompra As System.Windows.Forms.DataGridView
    Friend WithEvents CD_ORDEM_COMPRA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL_OC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL_OC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_FORNECEDOR_OC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_FORNECEDOR_OC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_ENTREGA_OC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_OC As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Column fields that are not paired with a grid field in this list. A DataGridViewColumn can
    ''' belong to only one grid's Columns collection at a time, and adding it to a second grid while
    ''' it is still in the first throws InvalidOperationException.
    ''' </summary>
    Friend WithEvents CD_MATERIAL_FOTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_IDENTIFICACAO_FOTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CODBARRA_FOTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL_FOTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_ABREVIATURA_FOTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MARCA_FOTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_VENDA_FOTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_TABELA_PRECO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_TABELA_PRECO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ITEM_TABELA_PRECO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_FORMA_PAGAMENTO_TABELA_PRECO As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' The columns from here to NR_QUANTIDADE_VENDAS hold separate price, margin and quantity
    ''' figures. NR_TOTAL is just another text column, so it holds whatever value is written to it
    ''' rather than a sum computed by the grid.
    ''' </summary>
    Friend WithEvents VL_CUSTO_REPOSICAO_ESTOQUE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_MINIMO_VENDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_VENDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_VENDA_DOIS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_VENDA_COM_IPI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_MARGEM_SITUACAO_TRIBUTARIA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_COMPRA_PENDENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_RESERVADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ORDEM_COMPRA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ORDEM_COMPRA_PENDENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ORCAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ORDEM_SERVICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ORDEM_SERVICO_MATERIA_PRIMA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ENTREGA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_PEDIDOS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_PRE_VENDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_REQUISICAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_TRANSFERENCIA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ALMOXARIFADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_VENDAS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_INDICE_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_CPFCNPJ_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_MINIMO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_VENDA_MES As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_VENDA_ANO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_FATURADO_ANO_PASSADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_TIPO_ITEM_ESTOQUE As System.Windows.Forms.DataGridViewTextBoxColumn

#Region "Variaveis"
    ''' <summary>
    ''' A comma list under one As clause gives all four names the Image type. Each starts as
    ''' Nothing, so showing one of them before it is assigned displays no picture.
    ''' </summary>
    Private img_Estoque_Green, img_Estoque_Yellow, img_Estoque_Red, img_Nao_Disponivel As Image        'Imagens do estoque

    ''' <summary>
    ''' A Long field that defaults to 0. Until a value is stored, 0 is what any reader sees, and
    ''' Cod_Produto_Agregado on the next line behaves the same way.
    ''' </summary>
    Private Cod_Produto_Generico As Long
    Private Cod_Produto_Agregado As Long                            'Codigo do produto agregado (Utilizado para os dgv similares)    
    ''' <summary>
    ''' Together with the two fields below, this holds data-access objects for the form's lifetime.
    ''' All three are Nothing until created, so methods that call into them depend on being run
    ''' after that creation.
    ''' </summary>
    Private _buscaAlmoxarifadoServico As BuscaAlmoxarifadoServico
    Private _estoqueRepositorio As EstoqueRepositorio
    ''' <summary>
    ''' Form-level storage means one BancoContexto instance can be used across several calls rather
    ''' than one being created per query.
    ''' </summary>
    Private _contexto As BancoContexto
#End Region


End Class
