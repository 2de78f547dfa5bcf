' Declares the controls and private state of a tabbed Windows Forms window: a ToolStrip of command
' buttons and a StatusStrip frame the TabControl tab_Acessos, whose pages are declared alongside
' grids and BindingNavigators named after the same areas. Every control is a Friend WithEvents
' field, so handlers in the class bind to it through Handles clauses, and other code in the
' assembly can reach the controls directly. Three sets of one TextBox, two Buttons and two Labels
' are declared next to the three grids that carry button columns. After the controls come an
' AcessosAlmoxarifado list, a BuscaAlmoxarifadoServico and fourteen OleDbDataAdapter fields, all
' Nothing until the form's code assigns them.
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Repositorio.Estoque.Almoxarifado

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Usuarios_Acessos
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' A StatusStrip docks to the form's bottom edge by default, and a ToolStripStatusLabel such as
    ''' st_Pesquisa shows its Text only once it sits in a strip's Items collection.
    ''' </summary>
    Friend WithEvents sta_Info As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Pesquisa As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new object to one detaches every
    ''' Handles-bound handler from the old object and attaches it to the new one, and assigning
    ''' Nothing leaves the handlers with no source.
    ''' </summary>
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' A ToolStrip does not take focus when one of its buttons is clicked, so the grid or text box
    ''' being edited keeps focus and Validating does not fire. A cell still in edit mode can
    ''' therefore hold an uncommitted value when a save handler runs unless that handler commits it,
    ''' for example with EndEdit or Validate.
    ''' </summary>
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Only the page in SelectedTab is shown at a time, SelectedIndex is -1 when the control has no
    ''' pages, and SelectedIndexChanged fires each time the user moves to another page.
    ''' </summary>
    Friend WithEvents tab_Acessos As System.Windows.Forms.TabControl
    Friend WithEvents tab_Faturamento As System.Windows.Forms.TabPage
    ''' <summary>
    ''' With AutoGenerateColumns left True, a DataGridView builds one column per property or
    ''' DataTable column when DataSource is set, so renaming or dropping a column in the source
    ''' changes the grid's columns with it.
    ''' </summary>
    Friend WithEvents dgv_Acessos_Faturamento As System.Windows.Forms.DataGridView
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    ''' <summary>
    ''' Each nav_Bar_ navigator here is followed by the same eight items: a label, two buttons, a
    ''' separator, a text box, a separator and two buttons. Which item counts, moves or shows the
    ''' position is fixed by the navigator's CountItem, MoveFirstItem and related properties, not by
    ''' these field names. A navigator moves through the BindingSource assigned to its BindingSource
    ''' property, so it tracks a grid only when both share that one BindingSource.
    ''' </summary>
    Friend WithEvents nav_Bar_Faturamento As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton20 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton21 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton22 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton23 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tab_Financeiro As System.Windows.Forms.TabPage
    Friend WithEvents nav_Bar_Financeiro As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox2 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tab_Estoque As System.Windows.Forms.TabPage
    Friend WithEvents tab_Compras As System.Windows.Forms.TabPage
    Friend WithEvents tab_Gerenciador As System.Windows.Forms.TabPage
    Friend WithEvents tab_Contabilidade As System.Windows.Forms.TabPage
    Friend WithEvents tab_NFE As System.Windows.Forms.TabPage
    Friend WithEvents tab_Administracao As System.Windows.Forms.TabPage
    Friend WithEvents tab_Arquivos As System.Windows.Forms.TabPage
    Friend WithEvents dgv_Acessos_Estoque As System.Windows.Forms.DataGridView
    Friend WithEvents nav_Bar_Estoque As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton9 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton10 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox3 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton11 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton12 As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgv_Acessos_Compras As System.Windows.Forms.DataGridView
    Friend WithEvents nav_Bar_Compras As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel4 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton15 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton16 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox4 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton17 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton18 As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgv_Acessos_Gerenciador As System.Windows.Forms.DataGridView
    Friend WithEvents nav_Bar_Gerenciador As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel5 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton25 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton26 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox5 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton27 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton28 As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgv_Acessos_Contabilidade As System.Windows.Forms.DataGridView
    Friend WithEvents nav_Bar_Contabilidade As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel6 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton31 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton32 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox6 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton33 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton34 As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgv_Acessos_NFE As System.Windows.Forms.DataGridView
    Friend WithEvents nav_Bar_NFE As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel7 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton37 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton38 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox7 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton39 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton40 As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgv_Acessos_Administracao As System.Windows.Forms.DataGridView
    Friend WithEvents nav_Bar_Administracao As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel8 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton43 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton44 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox8 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton45 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton46 As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgv_Acessos_Exportacao As System.Windows.Forms.DataGridView
    Friend WithEvents nav_Bar_Exportacao As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel9 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton49 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton50 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox9 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton51 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton52 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tab_CTE As System.Windows.Forms.TabPage
    Friend WithEvents dgv_Acessos_CTE As System.Windows.Forms.DataGridView
    Friend WithEvents nav_Bar_CTE As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel10 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox10 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton8 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' One handler can serve several of these buttons by listing them, as in Handles
    ''' btn_Todos.Click, btn_Nenhum.Click, and can tell them apart through its sender argument.
    ''' </summary>
    Friend WithEvents btn_Todos As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Nenhum As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Acesso As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Visualizar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Incluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Alterar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents tab_Empresas As System.Windows.Forms.TabPage
    Friend WithEvents nav_Bar_Empresas As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel11 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton13 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton14 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox11 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton19 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton24 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tab_Filial As System.Windows.Forms.TabPage
    Friend WithEvents nav_Bar_Filial As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel12 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton29 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton30 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox12 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton35 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton36 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tab_Agricola As System.Windows.Forms.TabPage
    Friend WithEvents nav_Bar_Agricola As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel13 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton41 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton42 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox13 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton47 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton48 As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgv_Acessos_Agricola As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' The CD_CME, DS_CME and BTN_EXCLUIR_NATUREZA_ESTOQUE column fields refer to column objects,
    ''' so comparing e.ColumnIndex with a field's Index, rather than with a fixed number, stays
    ''' correct when columns are added or reordered. Index is the position in the Columns
    ''' collection, while DisplayIndex is the on-screen order, and the two can differ.
    ''' </summary>
    Friend WithEvents tab_Natureza_Estoque As System.Windows.Forms.TabPage
    Friend WithEvents btn_Adicionar_Natureza As System.Windows.Forms.Button
    Friend WithEvents dgv_Natureza_Estoque As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_CME As System.Windows.Forms.Label
    Friend WithEvents btn_CME As System.Windows.Forms.Button
    ''' <summary>
    ''' Text returns a String even when the box is blank, so a check such as
    ''' String.IsNullOrWhiteSpace is what catches empty or all-space input before it is used.
    ''' </summary>
    Friend WithEvents txt_CME As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CD_CME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CME As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' A DataGridViewButtonColumn raises no Click of its own. A press reaches the owning grid's
    ''' CellContentClick, so a handler has to check that e.ColumnIndex is this column and that
    ''' e.RowIndex is not negative before it acts on a row.
    ''' </summary>
    Friend WithEvents BTN_EXCLUIR_NATUREZA_ESTOQUE As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents nav_Bar_Natureza_Estoque As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel14 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton53 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton54 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox14 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton55 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton56 As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_Empresa As System.Windows.Forms.Label
    Friend WithEvents btn_Grava_Empresa As System.Windows.Forms.Button
    Friend WithEvents tab_CRM_Email As System.Windows.Forms.TabPage
    ''' <summary>
    ''' When this grid is bound, removing a row from the bound list, not only from the grid, is what
    ''' makes the removal persist after the DataSource is re-assigned.
    ''' </summary>
    Friend WithEvents dgv_CRM_Email As System.Windows.Forms.DataGridView
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents txt_Email_CRM As System.Windows.Forms.TextBox
    Friend WithEvents btn_Email_CRM As System.Windows.Forms.Button
    Friend WithEvents lbl_Email_CRM As System.Windows.Forms.Label
    Friend WithEvents btn_Adicionar_Email_CRM As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents nav_Bar_CRM_Email As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel30 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton113 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton114 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator59 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox29 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator60 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton115 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton116 As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' CD_CONTA_CRM, DS_CONTA_CRM and X_EXCLUIR_CRM repeat the shape of the natureza columns: two
    ''' text columns and one button column. The same CellContentClick checks on column and row index
    ''' apply to X_EXCLUIR_CRM.
    ''' </summary>
    Friend WithEvents CD_CONTA_CRM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CONTA_CRM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_EXCLUIR_CRM As System.Windows.Forms.DataGridViewButtonColumn
    ''' <summary>
    ''' From here on the fields use bare type names such as TabPage, DataGridView and Panel. This
    ''' file imports only the Mivorio namespaces, so these names resolve through a project-level
    ''' import of System.Windows.Forms. A type with one of these names in either imported namespace
    ''' would make the declarations ambiguous or bind them to that type.
    ''' </summary>
    Friend WithEvents tabAlmoxarifado As TabPage
    Friend WithEvents grdAlmoxarifado As DataGridView
    Friend WithEvents Panel7 As Panel
    ''' <summary>
    ''' BindingNavigator1 carries the same eight-item layout as the nav_Bar_ navigators, and it
    ''' moves through records only after its BindingSource property is set.
    ''' </summary>
    Friend WithEvents BindingNavigator1 As BindingNavigator
    Friend WithEvents ToolStripLabel18 As ToolStripLabel
    Friend WithEvents ToolStripButton65 As ToolStripButton
    Friend WithEvents ToolStripButton66 As ToolStripButton
    Friend WithEvents ToolStripSeparator35 As ToolStripSeparator
    Friend WithEvents ToolStripTextBox17 As ToolStripTextBox
    Friend WithEvents ToolStripSeparator36 As ToolStripSeparator
    Friend WithEvents ToolStripButton67 As ToolStripButton
    Friend WithEvents ToolStripButton68 As ToolStripButton
    Friend WithEvents lblAlmoxarifado As Label
    Friend WithEvents btnAdicionarAlmoxarifado As Button
    Friend WithEvents btnPesquisaAlmoxarifado As Button
    Friend WithEvents txtAlmoxarifado As TextBox
    Friend WithEvents Label8 As Label
    ''' <summary>
    ''' A DataGridViewTextBoxColumn maps to a data field through DataPropertyName. If that is left
    ''' empty on a bound grid, the column shows no values from the source.
    ''' </summary>
    Friend WithEvents CodigoAlmoxarifado As DataGridViewTextBoxColumn
    Friend WithEvents DescricaoAlmoxarifado As DataGridViewTextBoxColumn
    ''' <summary>
    ''' X_EXCLUIR_ALMOXARIFADO follows the same click routing as the other button columns, arriving
    ''' through the grid's CellContentClick with the column and row indexes to check.
    ''' </summary>
    Friend WithEvents X_EXCLUIR_ALMOXARIFADO As DataGridViewButtonColumn
    ''' <summary>
    ''' A column can be hidden with Visible set to False while its cells still hold values, which
    ''' stay readable through row.Cells(CodigoUsuario.Index).Value.
    ''' </summary>
    Friend WithEvents CodigoUsuario As DataGridViewTextBoxColumn

    ''' <summary>
    ''' The list has no New initializer, so it is Nothing until assigned. Calling Add on it or
    ''' running For Each over it before that throws NullReferenceException.
    ''' </summary>
    Private _almoxarifados As List(Of AcessosAlmoxarifado)
    ''' <summary>
    ''' This field is also Nothing until the form's code creates or receives a
    ''' BuscaAlmoxarifadoServico instance, so any call through it before then throws
    ''' NullReferenceException.
    ''' </summary>
    Private _buscaAlmoxarifadoServico As BuscaAlmoxarifadoServico

    ''' <summary>
    ''' In a VB declaration such as Private a, b As T, the As clause types every name in the list,
    ''' so all fourteen adapters across these four lines are OleDbDataAdapter. None is created here.
    ''' Fill opens and closes the select command's connection itself when it starts closed, and
    ''' returns the number of rows added, so filling a DataTable from a three-row result returns 3.
    ''' Keeping an adapter in a field lets the same instance that filled a table later call Update,
    ''' which needs its InsertCommand, UpdateCommand and DeleteCommand set for the kinds of rows
    ''' that changed. Update throws DBConcurrencyException when an update or delete affects zero
    ''' rows.
    ''' </summary>
    Private Dt_Adapter_Faturamento, Dt_Adapter_Financeiro, Dt_Adapter_Estoque, Dt_Adapter_Compras As System.Data.OleDb.OleDbDataAdapter
    Private Dt_Adapter_Gerenciador, Dt_Adapter_Contabilidade, Dt_Adapter_NFE, Dt_Adapter_Administracao As System.Data.OleDb.OleDbDataAdapter
    Private Dt_Adapter_Exportacao, Dt_Adapter_CTE, Dt_Adapter_Empresas, Dt_Adapter_Filiais As System.Data.OleDb.OleDbDataAdapter
    Private Dt_Adapter_Agricola, Dt_Adapter_Ajuda As System.Data.OleDb.OleDbDataAdapter
End Class
