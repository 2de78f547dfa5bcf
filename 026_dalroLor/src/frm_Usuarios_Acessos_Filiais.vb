' Declares the controls and OleDb data adapters of one Windows Forms window and defines no
' behavior of its own. A status strip and a top toolbar frame a tab control whose pages are named
' after system areas. Most areas pair a DataGridView with a BindingNavigator, and the Empresa,
' Filial, CME and Conta_Corrente entries each add a text box, a search button and a label. Every
' field here belongs to one form instance, so each event handler of that instance reads and
' changes the same grids, inputs and adapters. Nothing is created in these declarations, so each
' field is Nothing until it is assigned.
Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Usuarios_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Panel2 is only a container. Moving or hiding it moves or hides whatever controls are
    ''' parented to it.
    ''' </summary>
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' The status strip has a single declared label, st_Pesquisa, so any status text for this
    ''' window is written through that label's Text.
    ''' </summary>
    Friend WithEvents sta_Info As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Pesquisa As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' bar_Menu is the window's command toolbar. A ToolStripButton raises Click like a Button but
    ''' takes no keyboard focus, so a cell still being edited in a grid can keep its uncommitted
    ''' value when a toolbar button is pressed.
    ''' </summary>
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' ToolStripSeparator only draws a divider between groups of toolbar items. It carries no
    ''' command, so removing one changes only the layout.
    ''' </summary>
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' tab_Acessos switches between the area pages. Only the selected page is visible, and changing
    ''' pages raises the control's Selecting and SelectedIndexChanged events, where per-page loading
    ''' can hook in.
    ''' </summary>
    Friend WithEvents tab_Acessos As System.Windows.Forms.TabControl
    Friend WithEvents tab_Faturamento As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Each dgv_Acessos_* grid is named for one area and has a matching Dt_Adapter_* field below,
    ''' except that the Empresas and Filial tabs use dgv_Empresas and dgv_Filial.
    ''' </summary>
    Friend WithEvents dgv_Acessos_Faturamento As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Button1 and Button2 are declared with designer default names. Because of WithEvents, a
    ''' handler with a Handles clause on either name is rewired automatically if the field is
    ''' assigned a new button.
    ''' </summary>
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    ''' <summary>
    ''' A BindingNavigator moves only the BindingSource assigned to it. Until one is set, its
    ''' buttons have no list to act on, so the grid and navigator stay in step only if both are
    ''' bound to the same source.
    ''' </summary>
    Friend WithEvents nav_Bar_Faturamento As System.Windows.Forms.BindingNavigator
    ''' <summary>
    ''' Every navigator in this window declares the same item sequence: a label, two buttons, a
    ''' separator, a text box, a separator and two more buttons. The numbered names only need to
    ''' stay unique.
    ''' </summary>
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton20 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton21 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton22 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton23 As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' tab_Financeiro is the page name that shares its Financeiro suffix with nav_Bar_Financeiro,
    ''' dgv_Acessos_Financeiro, Dt_Adapter_Financeiro and the gb_Permissoes_Baixa_Financeiro group.
    ''' </summary>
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
    ''' <summary>
    ''' These pages are declared one after another with their grids and navigators listed
    ''' separately. Which page holds which grid is decided by control parenting, not by the order of
    ''' these fields.
    ''' </summary>
    Friend WithEvents tab_Estoque As System.Windows.Forms.TabPage
    Friend WithEvents tab_Compras As System.Windows.Forms.TabPage
    Friend WithEvents tab_Gerenciador As System.Windows.Forms.TabPage
    Friend WithEvents tab_Contabilidade As System.Windows.Forms.TabPage
    Friend WithEvents tab_NFE As System.Windows.Forms.TabPage
    Friend WithEvents tab_Administracao As System.Windows.Forms.TabPage
    Friend WithEvents tab_Arquivos As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Like the other per-area grids, dgv_Acessos_Estoque has both a navigator (nav_Bar_Estoque)
    ''' and an adapter (Dt_Adapter_Estoque) with the same suffix.
    ''' </summary>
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
    ''' <summary>
    ''' The Compras grid and navigator follow the same grid, navigator and adapter triple as
    ''' Estoque.
    ''' </summary>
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
    ''' <summary>
    ''' The Gerenciador grid and navigator correspond to Dt_Adapter_Gerenciador.
    ''' </summary>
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
    ''' <summary>
    ''' The Contabilidade grid and navigator correspond to Dt_Adapter_Contabilidade.
    ''' </summary>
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
    ''' <summary>
    ''' The NFE grid and navigator correspond to Dt_Adapter_NFE.
    ''' </summary>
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
    ''' <summary>
    ''' The Administracao grid and navigator correspond to Dt_Adapter_Administracao.
    ''' </summary>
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
    ''' <summary>
    ''' The Exportacao grid and navigator share their suffix with Dt_Adapter_Exportacao, even though
    ''' no tab page here carries that suffix.
    ''' </summary>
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
    ''' <summary>
    ''' tab_CTE, dgv_Acessos_CTE and nav_Bar_CTE match Dt_Adapter_CTE. Their navigator items reuse
    ''' low numbers such as ToolStripButton1 and ToolStripButton2.
    ''' </summary>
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
    ''' <summary>
    ''' ToolStripSeparator5 and the buttons after it are ordinary toolbar buttons. The toolbar they
    ''' sit on depends on which Items collection they are added to.
    ''' </summary>
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' btn_Todos and btn_Nenhum are separate buttons with no linked state. If they act on the
    ''' current grid, each one's Click handler must find the active page itself.
    ''' </summary>
    Friend WithEvents btn_Todos As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Nenhum As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' btn_Acesso through btn_Excluir are declared side by side. Any enabling or disabling of them
    ''' between modes is done in code, because a ToolStripButton has no grouping of its own.
    ''' </summary>
    Friend WithEvents btn_Acesso As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Visualizar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Incluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Alterar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' tab_Empresas pairs with nav_Bar_Empresas, dgv_Empresas and Dt_Adapter_Empresas.
    ''' </summary>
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
    ''' <summary>
    ''' tab_Filial pairs with nav_Bar_Filial and dgv_Filial. The matching adapter is spelled
    ''' Dt_Adapter_Filiais.
    ''' </summary>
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
    ''' <summary>
    ''' tab_Agricola's grid, dgv_Acessos_Agricola, is declared after its navigator. Declaration
    ''' order has no effect on layout or binding.
    ''' </summary>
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
    ''' tab_Natureza_Estoque combines an entry row (txt_CME, btn_CME, lbl_CME) with
    ''' dgv_Natureza_Estoque, which lists the added entries.
    ''' </summary>
    Friend WithEvents tab_Natureza_Estoque As System.Windows.Forms.TabPage
    ''' <summary>
    ''' btn_Adicionar_Natureza is a plain Button, so its Click fires even when txt_CME is empty. Any
    ''' check for a blank or duplicate code has to be done in its handler.
    ''' </summary>
    Friend WithEvents btn_Adicionar_Natureza As System.Windows.Forms.Button
    Friend WithEvents dgv_Natureza_Estoque As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' lbl_CME, btn_CME and txt_CME make up the same text box, search button and label triple that
    ''' the Empresa, Filial and Conta_Corrente entries use.
    ''' </summary>
    Friend WithEvents lbl_CME As System.Windows.Forms.Label
    Friend WithEvents btn_CME As System.Windows.Forms.Button
    Friend WithEvents txt_CME As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    ''' <summary>
    ''' CD_CME and DS_CME are the columns of dgv_Natureza_Estoque. Code that reads cells by these
    ''' column names breaks if the columns are renamed.
    ''' </summary>
    Friend WithEvents CD_CME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CME As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Clicks on a DataGridViewButtonColumn arrive through the grid's CellContentClick or CellClick
    ''' events with a row and column index, not through a Click event. Handlers must check the
    ''' column index and ignore the header row, whose index is -1.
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
    ''' <summary>
    ''' Each selection row has a text box for the typed code, a button to search, and a label to
    ''' show the found description. btn_Grava_Empresa adds a separate save action to the Empresa
    ''' row.
    ''' </summary>
    Friend WithEvents lbl_Empresa As System.Windows.Forms.Label
    Friend WithEvents btn_Grava_Empresa As System.Windows.Forms.Button
    Friend WithEvents btn_Empresa As System.Windows.Forms.Button
    Friend WithEvents txt_Empresa As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' The Filial row mirrors the Empresa row, with btn_Grava_Filial as its save action.
    ''' </summary>
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents btn_Grava_Filial As System.Windows.Forms.Button
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents txt_Filial As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' gb_Permissoes_Baixa_Financeiro groups the Financeiro limit inputs. Disabling the group box
    ''' disables every control inside it at once.
    ''' </summary>
    Friend WithEvents gb_Permissoes_Baixa_Financeiro As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A ComboBox's SelectedIndex is -1 when nothing is chosen, so code reading
    ''' cmb_Pesquisa_TitulosCR or cmb_Pesquisa_TitulosCP must handle that case.
    ''' </summary>
    Friend WithEvents cmb_Pesquisa_TitulosCR As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmb_Pesquisa_TitulosCP As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    ''' <summary>
    ''' txt_VlMaximo_BaixaCP and txt_VlMaximo_BaixaCR hold free text. Nothing here limits them to
    ''' digits, so any numeric use must convert the Text and handle empty or non-numeric input.
    ''' </summary>
    Friend WithEvents txt_VlMaximo_BaixaCP As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txt_VlMaximo_BaixaCR As System.Windows.Forms.TextBox
    ''' <summary>
    ''' tab_Contas_Corrente repeats the Natureza_Estoque layout: an entry row with an add button and
    ''' dgv_Conta_Corrente with its own delete button column.
    ''' </summary>
    Friend WithEvents tab_Contas_Corrente As System.Windows.Forms.TabPage
    Friend WithEvents dgv_Conta_Corrente As System.Windows.Forms.DataGridView
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents nav_Bar_Conta_Corrente As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel15 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton57 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton58 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator30 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox15 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator31 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton59 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton60 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Adiciona_Conta_Corrente As System.Windows.Forms.Button
    Friend WithEvents lbl_Conta_Corrente As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Corrente As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Corrente As System.Windows.Forms.TextBox
    ''' <summary>
    ''' CD_CONTA_CORRENTE, DS_CONTA_CORRENTE and BTN_EXCLUIR_CONTA_CORRENTE follow the same code,
    ''' description and delete column pattern as the CME grid.
    ''' </summary>
    Friend WithEvents CD_CONTA_CORRENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CONTA_CORRENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BTN_EXCLUIR_CONTA_CORRENTE As System.Windows.Forms.DataGridViewButtonColumn
    ''' <summary>
    ''' dgv_Empresas and dgv_Filial each end in a delete button column, so each grid takes row
    ''' removal through its own cell-click event.
    ''' </summary>
    Friend WithEvents dgv_Empresas As System.Windows.Forms.DataGridView
    Friend WithEvents CD_EMPRESA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_EMPRESA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BTN_EXCLUIR_EMPRESA As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents dgv_Filial As System.Windows.Forms.DataGridView
    Friend WithEvents CD_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BTN_EXCLUIR_FILIAL As System.Windows.Forms.DataGridViewButtonColumn
    ''' <summary>
    ''' Panel5, like Panel2 and Panel4, only groups controls for layout.
    ''' </summary>
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    ''' <summary>
    ''' dgv_Acessos_Financeiro is declared apart from its navigator and tab but follows the same
    ''' grid and adapter naming.
    ''' </summary>
    Friend WithEvents dgv_Acessos_Financeiro As System.Windows.Forms.DataGridView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' The *_Permissao text box, button and label sets repeat the Empresa and Filial selection rows
    ''' under separate names, so the two sets can hold different values at the same time.
    ''' </summary>
    Friend WithEvents txt_Empresa_Permissao As System.Windows.Forms.TextBox
    Friend WithEvents btn_Empresa_Permissao As System.Windows.Forms.Button
    Friend WithEvents lbl_Empresa_Permissao As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txt_Filial_Permissao As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Filial_Permissao As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btn_Filial_Permissao As System.Windows.Forms.Button

    ''' <summary>
    ''' These adapters are private to the class because they are declared with Dim. Each one starts
    ''' as Nothing, so calling Fill or Update before assigning it throws a NullReferenceException.
    ''' </summary>
    Dim Dt_Adapter_Faturamento As OleDbDataAdapter
    Dim Dt_Adapter_Financeiro As OleDbDataAdapter
    Dim Dt_Adapter_Estoque As OleDbDataAdapter
    Dim Dt_Adapter_Compras As OleDbDataAdapter
    Dim Dt_Adapter_Gerenciador As OleDbDataAdapter
    Dim Dt_Adapter_Contabilidade As OleDbDataAdapter
    Dim Dt_Adapter_NFE As OleDbDataAdapter
    Dim Dt_Adapter_Administracao As OleDbDataAdapter
    Dim Dt_Adapter_Exportacao As OleDbDataAdapter
    ''' <summary>
    ''' OleDbDataAdapter.Update writes changes only through its own InsertCommand, UpdateCommand and
    ''' DeleteCommand. Those stay Nothing unless set directly or generated by an
    ''' OleDbCommandBuilder, so Update on changed rows fails if they are missing.
    ''' </summary>
    Dim Dt_Adapter_CTE As OleDbDataAdapter
    Dim Dt_Adapter_Empresas As OleDbDataAdapter
    Dim Dt_Adapter_Filiais As OleDbDataAdapter
    Dim Dt_Adapter_Agricola As OleDbDataAdapter
    ''' <summary>
    ''' Dt_Adapter_Ajuda is the only adapter here with no grid or navigator of the same suffix.
    ''' </summary>
    Dim Dt_Adapter_Ajuda As OleDbDataAdapter

End Class
