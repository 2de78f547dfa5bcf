' Declares the controls and form-level fields for a Windows Forms window built around four data
' grids: a grid of records with a checkbox column, its item lines, a grid of records for a second
' tab, and returned item lines. A filter group box holds paired range text boxes and several code
' lookups, each made of a text box, a button and a description label. Three OleDb data adapters
' and a DataTable are kept as private fields so that every method of this partial class works
' against the same data objects. Lookup, grid and navigation behaviour comes from event handlers
' that attach to the WithEvents controls declared here.
Imports ADODB

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Importar_Cupom
    Inherits System.Windows.Forms.Form

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The BindingNavigator items are all Friend WithEvents, so any method of this class can handle
    ''' their clicks through a Handles clause, and other code in the same assembly can reach them.
    ''' </summary>
    Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' The navigator hosts the standard move and position items declared above, alongside the
    ''' custom buttons below. Renaming any of these fields breaks every Handles clause that refers
    ''' to it.
    ''' </summary>
    Friend WithEvents nav_Bar As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Limpar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' The numbered ToolStripButton and ToolStripTextBox fields keep their generic names. Find
    ''' their role from the handlers attached to them, not from the names.
    ''' </summary>
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' The filter group box gathers the search criteria, which come as text-box ranges and as
    ''' lookups by code.
    ''' </summary>
    Friend WithEvents gb_Filtro As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' These text boxes form Inicial/Final pairs. Document number, value and date each use two
    ''' plain TextBox controls rather than typed inputs, so their text must be converted before it
    ''' can serve as a range bound.
    ''' </summary>
    Friend WithEvents txt_NrDocumento_Inicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_NrDocumento_Final As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    ''' <summary>
    ''' Entity, branch and company, and later wallet, payment form, seller and printer, each repeat
    ''' the same trio: a code TextBox, a Button that starts a search, and a Label named lbl_ that
    ''' shows the description for the code entered.
    ''' </summary>
    Friend WithEvents lbl_Entidade As System.Windows.Forms.Label
    Friend WithEvents btn_Entidade As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_Entidade As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_Filial As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Empresa As System.Windows.Forms.Label
    Friend WithEvents btn_Empresa As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_Empresa As System.Windows.Forms.TextBox
    Friend WithEvents txt_VlInicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_VlFinal As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_DtInicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtFinal As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    ''' <summary>
    ''' Panel and tab control that hold the two tab pages. Each page carries its own pair of grids.
    ''' </summary>
    Friend WithEvents pnl_Titulos As System.Windows.Forms.Panel
    Friend WithEvents tab_Cupom_Importar As System.Windows.Forms.TabPage
    Friend WithEvents tab_Titulos As System.Windows.Forms.TabControl
    ''' <summary>
    ''' These toolbar buttons act on the rows of the main grid, such as the select-all and
    ''' select-none pair and the file-generation button.
    ''' </summary>
    Friend WithEvents btn_Gerar_Arquivo As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Todos As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Nenhum As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' The group box with labels lbl_NrDocumentos, lbl_VlPesquisado and lbl_VlGerar shows counts
    ''' and totals. These labels are output only and are written in code, not edited by the user.
    ''' </summary>
    Friend WithEvents gb_Titulos As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_NrDocumentos As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lbl_VlGerar As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lbl_VlPesquisado As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txt_Carteira As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents btn_Carteira As System.Windows.Forms.Button
    Friend WithEvents lbl_Carteira As System.Windows.Forms.Label
    Friend WithEvents txt_FrPagto As System.Windows.Forms.TextBox
    Friend WithEvents btn_FrPagto As System.Windows.Forms.Button
    Friend WithEvents lbl_FrPagto As System.Windows.Forms.Label
    Friend WithEvents lbl_Vendedor As System.Windows.Forms.Label
    Friend WithEvents btn_Vendedor As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_Vendedor As System.Windows.Forms.TextBox
    Friend WithEvents tab_Cupom_Importados As TabPage
    ''' <summary>
    ''' Four grids make two master-detail pairs. dgv_Cupom with dgv_Cupom_Item serves the first tab,
    ''' and dgv_Cupom_Importado with dgv_Cupom_Item_Devolvido serves the second.
    ''' </summary>
    Friend WithEvents dgv_Cupom As DataGridView
    Friend WithEvents dgv_Cupom_Item As DataGridView
    Friend WithEvents dgv_Cupom_Importado As DataGridView
    Friend WithEvents dgv_Cupom_Item_Devolvido As DataGridView
    ''' <summary>
    ''' The _DEVOLVIDO columns belong to the returned-items grid. Their names mirror the item
    ''' columns further down, with a suffix so that the field names stay unique within the class.
    ''' </summary>
    Friend WithEvents CD_ID_DEVOLVIDO As DataGridViewTextBoxColumn
    Friend WithEvents CD_PDV_DEVOLVIDO As DataGridViewTextBoxColumn
    Friend WithEvents CD_ITEM_DEVOLVIDO As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL_DEVOLVIDO As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL_DEVOLVIDO As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_DEVOLVIDA As DataGridViewTextBoxColumn
    ''' <summary>
    ''' The _IMPORTADO columns repeat the main grid's header fields for the second tab. Each needs
    ''' its own name because one DataGridViewColumn instance can belong to only one grid.
    ''' </summary>
    Friend WithEvents CD_NOTA_IMPORTADA As DataGridViewTextBoxColumn
    Friend WithEvents CD_PDV_IMPORTADO As DataGridViewTextBoxColumn
    Friend WithEvents CD_FILIAL_IMPORTADO As DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO_NF As DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO_NF As DataGridViewTextBoxColumn
    Friend WithEvents CD_CARTEIRA_IMPORTADO As DataGridViewTextBoxColumn
    Friend WithEvents DS_FORMA_PAGAMENTO_IMPORTADO As DataGridViewTextBoxColumn
    Friend WithEvents DT_LANCAMENTO_IMPORTADO As DataGridViewTextBoxColumn
    Friend WithEvents NR_CUPOM_FISCAL_IMPORTADO As DataGridViewTextBoxColumn
    Friend WithEvents CD_CLIENTE_IMPORTADO As DataGridViewTextBoxColumn
    Friend WithEvents DS_CLIENTE_IMPORTADO As DataGridViewTextBoxColumn
    Friend WithEvents CD_IMPRESSORA_IMPORTADO As DataGridViewTextBoxColumn
    Friend WithEvents DS_IMPRESSORA_IMPORTADO As DataGridViewTextBoxColumn
    Friend WithEvents NR_SERIE_IMPORTADO As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_CUPOM_IMPORTADO As DataGridViewTextBoxColumn
    Friend WithEvents VL_DESCONTO_IMPORTADO As DataGridViewTextBoxColumn
    Friend WithEvents txt_Impressora As TextBox
    Friend WithEvents lab_Impressora As Label
    Friend WithEvents btn_Impressora As Button
    Friend WithEvents lbl_Impressora As Label
    ''' <summary>
    ''' ComboBox that switches what the second tab shows. Label51 is its caption.
    ''' </summary>
    Friend WithEvents cmb_Exibr_Cupom_Importado As ComboBox
    Friend WithEvents Label51 As Label
    Friend WithEvents CD_ID As DataGridViewTextBoxColumn
    Friend WithEvents CD_PDV_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As DataGridViewTextBoxColumn
    ''' <summary>
    ''' The item columns include both NR_QUANTIDADE and NR_QUANTIDADE_DEVOLVER, so a row carries its
    ''' original quantity next to a separate quantity to return, and X_IMPORTAR is a checkbox column
    ''' for each item.
    ''' </summary>
    Friend WithEvents NR_QUANTIDADE_DEVOLVER As DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_LIQUIDO_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents X_IMPORTAR As DataGridViewCheckBoxColumn
    Friend WithEvents CD_PDV As DataGridViewTextBoxColumn
    Friend WithEvents CD_FILIAL As DataGridViewTextBoxColumn
    Friend WithEvents CD_CARTEIRA As DataGridViewTextBoxColumn
    Friend WithEvents DS_FORMA_PAGAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DT_LANCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents NR_CUPOM_FISCAL As DataGridViewTextBoxColumn
    Friend WithEvents CD_ENTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents DS_ENTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents CD_IMPRESSORA As DataGridViewTextBoxColumn
    Friend WithEvents DS_IMPRESSORA As DataGridViewTextBoxColumn
    Friend WithEvents NR_SERIE As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_CUPOM As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_LIQUIDO As DataGridViewTextBoxColumn
    ''' <summary>
    ''' X_GERAR is the checkbox column of the main grid. VL_TOTAL_CUPOM, VL_DESCONTO, VL_ACRESCIMO
    ''' and VL_TOTAL_LIQUIDO hold the gross amount, discount, surcharge and net amount as separate
    ''' columns.
    ''' </summary>
    Friend WithEvents X_GERAR As DataGridViewCheckBoxColumn
    Friend WithEvents VL_DESCONTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_ACRESCIMO As DataGridViewTextBoxColumn
    Friend WithEvents CD_FORMA_PAGAMENTO As DataGridViewTextBoxColumn

    ''' <summary>
    ''' A field declared with Dim at class level is Private and starts as Nothing. Any method that
    ''' uses this adapter before it has been assigned throws a NullReferenceException.
    ''' </summary>
    Dim Dt_Adapter As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' A DataTable shared across the form's methods. It stays Nothing until some method creates or
    ''' fills it.
    ''' </summary>
    Dim Ds_Tabela As DataTable

    ''' <summary>
    ''' A separate adapter for the item lines, so that reloading items does not replace the adapter
    ''' or command of the main query.
    ''' </summary>
    Dim Dt_Adapter_Itens As OleDb.OleDbDataAdapter

    ''' <summary>
    ''' A third adapter for the returned item lines, kept apart from the other two for the same
    ''' reason.
    ''' </summary>
    Dim Dt_Adapter_Itens_Devolucao As OleDb.OleDbDataAdapter

#Region "IMPORTAÇÃO"

    ''' <summary>
    ''' Integer field that starts at 0 and keeps its value between calls, so code that relies on it
    ''' must reset it before each pass.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' These string fields start as Nothing, not as an empty string. Code that appends to them or
    ''' reads their Length has to allow for that before the first assignment.
    ''' </summary>
    Dim Ds_Observacoes As String
    Dim Ds_Observacoes_ICMS As String

#End Region

End Class
