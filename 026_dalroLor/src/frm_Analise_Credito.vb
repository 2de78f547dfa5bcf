' Declares the controls and private state of a Windows Forms window that records a credit analysis
' for an entity. The window has a main toolbar, header fields for credit limit, founding date and
' annual revenue, and a tab control with pages for partners, assets, bank accounts, references,
' consultations, guarantees and a change history. Each editable page combines a DataGridView, a
' panel of input boxes and a BindingNavigator that carries New and Save buttons plus an ID label.
' Every control is a Friend WithEvents field, so a method with a Handles clause naming it is
' connected automatically. The Imports bring SQL client, Crystal Reports, mail, printing, drawing
' and interop names into scope for this file only.
#Region "Bibliotecas"
Imports dalroLor.Funcoes
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports System.Math
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

Imports MRG.Controls.UI

Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine

Imports Mivorio.Empresarial.BD
#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Analise_Credito
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Main record toolbar, with groups of commands split by the separador fields. Because these
    ''' fields are WithEvents, assigning a new object to one of them moves any Handles-bound handler
    ''' to the new object and detaches it from the old one.
    ''' </summary>
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_Entidade As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lbl_Cod As System.Windows.Forms.Label
    ''' <summary>
    ''' Money and date inputs here are plain TextBoxes, not NumericUpDown or DateTimePicker
    ''' controls, so reading code always gets free text. A value such as 1.500,00 converts to 1500
    ''' only under a culture that uses a comma as the decimal separator. An empty box makes CDec and
    ''' CDate throw InvalidCastException, so it must be checked before conversion.
    ''' </summary>
    Friend WithEvents txt_VlLimite_Credito As System.Windows.Forms.TextBox
    Friend WithEvents lab_VlLimite_Credito As System.Windows.Forms.Label
    Friend WithEvents txt_DtFundacao As System.Windows.Forms.TextBox
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents txt_VlFaturamento_Anual As System.Windows.Forms.TextBox
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    ''' <summary>
    ''' VB identifiers are case-insensitive, so Tab_Garantia (capital T) is the same kind of TabPage
    ''' field as the other tab_ pages and can be referenced with either casing.
    ''' </summary>
    Friend WithEvents tab_Acessos As System.Windows.Forms.TabControl
    Friend WithEvents tab_Socios As System.Windows.Forms.TabPage
    ''' <summary>
    ''' The numbered ToolStrip items in this navigator (label, two buttons, text box, two buttons)
    ''' repeat in every tab's navigator. Any navigation item of a BindingNavigator acts only on the
    ''' navigator's BindingSource. Without a BindingSource, the items do not move the grid's current
    ''' row.
    ''' </summary>
    Friend WithEvents nav_Bar_Socios As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel11 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton13 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton14 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox11 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton19 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton24 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tab_Bens As System.Windows.Forms.TabPage
    Friend WithEvents nav_Bar_Bens As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel12 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton29 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton30 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox12 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton35 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton36 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tab_Contas As System.Windows.Forms.TabPage
    Friend WithEvents dgv_Contas As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents nav_Bar_Contas As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel14 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton53 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton54 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox14 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton55 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton56 As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' The Bacen input is a trio of a TextBox, a Button and a Label. The same shape appears for
    ''' Cidade and for the favoured entity further down. The matching grid columns CD_BACEN and
    ''' DS_BACEN keep a code and a description side by side.
    ''' </summary>
    Friend WithEvents lbl_Bacen As System.Windows.Forms.Label
    Friend WithEvents btn_Bacen As System.Windows.Forms.Button
    Friend WithEvents txt_Bacen As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tab_Referencias As System.Windows.Forms.TabPage
    Friend WithEvents dgv_Referencias As System.Windows.Forms.DataGridView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents nav_Bar_Referencias As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tab_Consultas As System.Windows.Forms.TabPage
    Friend WithEvents dgv_Consultas As System.Windows.Forms.DataGridView
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents nav_Bar_Consultas As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox2 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton8 As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Consultation inputs: the date is again free text, and cmb_OrgaoConsulta supplies the value
    ''' paired with the DS_ORGAO column.
    ''' </summary>
    Friend WithEvents txt_DtConsulta As System.Windows.Forms.TextBox
    Friend WithEvents txt_OBSConsulta As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txt_ResultadoConsulta As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    ''' <summary>
    ''' Partner grid and its input boxes. Field names differ between boxes and columns, for example
    ''' txt_Nome_Socio and DS_SOCIO, so matching a box to a column cannot be done by string
    ''' manipulation of names.
    ''' </summary>
    Friend WithEvents dgv_Socios As System.Windows.Forms.DataGridView
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents txt_Cotas_Socio As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txt_Nome_Socio As System.Windows.Forms.TextBox
    Friend WithEvents txt_CNPJ_Socio As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txt_Cargo_Socio As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents dgv_Bens As System.Windows.Forms.DataGridView
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    ''' <summary>
    ''' If this ComboBox's DropDownStyle is DropDown, the user can type text that matches no item.
    ''' In that case SelectedIndex stays -1 and SelectedItem is Nothing, while Text still holds the
    ''' typed value.
    ''' </summary>
    Friend WithEvents cmb_Tipo_Bem As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txt_Endereco_Bem As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txt_Valor_Bem As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    ''' <summary>
    ''' Bank account inputs keep check digits in their own boxes: txt_Nr_DV beside txt_Conta, and
    ''' txtAgenciaDv beside txt_Agencia_Conta. Joining or splitting the full number is therefore up
    ''' to the reading code.
    ''' </summary>
    Friend WithEvents txt_DtAbertura_Conta As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txt_Gerente_Conta As System.Windows.Forms.TextBox
    Friend WithEvents txt_Agencia_Conta As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txt_Telefone_Conta As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txt_OBS_Referencia As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt_Nome_Referencia As System.Windows.Forms.TextBox
    Friend WithEvents txt_Telefone_Referencia As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_Empresa_Referencia As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cmb_OrgaoConsulta As System.Windows.Forms.ComboBox
    Friend WithEvents Label56 As System.Windows.Forms.Label
    ''' <summary>
    ''' Grid columns are declared as fields, so code can address a cell as
    ''' row.Cells(DS_NOME_REFERENCIA.Index) instead of by a hard-coded position. That form keeps
    ''' working if the designer reorders columns.
    ''' </summary>
    Friend WithEvents DS_NOME_REFERENCIA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_EMPRESA_REFERENCIA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_TELEFONE_REFERENCIA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS_REFERENCIA As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Clicking a DataGridViewButtonColumn cell raises CellContentClick and CellClick on the grid,
    ''' not an event on the column. A handler must compare e.ColumnIndex with
    ''' BTN_EXCLUIR_REFERENCIA.Index. It must also ignore e.RowIndex = -1, which is the header row.
    ''' </summary>
    Friend WithEvents BTN_EXCLUIR_REFERENCIA As System.Windows.Forms.DataGridViewButtonColumn
    ''' <summary>
    ''' The CD_ID_* column next to each record type's fields holds the row key. On a grid's new-row
    ''' placeholder, if user row adding is enabled, its cell Value is Nothing, so conversion of that
    ''' value must guard for it.
    ''' </summary>
    Friend WithEvents CD_ID_REFERENCIA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_CONSULTA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_RESULTADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS_CONSULTA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_ORGAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BTN_EXCLUIR_CONSULTA As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents CD_ID_CONSULTA As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Each navigator gets its own New and Save buttons. The partner save button is
    ''' btn_Salva_Socio, while the other save buttons use btn_Salvar_*, so a Handles clause or
    ''' search must use that exact name.
    ''' </summary>
    Friend WithEvents btn_Novo_Socio As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Salva_Socio As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Novo_Bem As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Salvar_Bem As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Novo_Conta As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Salvar_Conta As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Novo_Referencia As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Salvar_Referencia As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Novo_Consulta As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Salvar_Consulta As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' The lbl_ID* ToolStripLabels expose their value only as Text, a String. CLng on an empty Text
    ''' throws InvalidCastException, so an empty label must be tested before converting an ID taken
    ''' from it.
    ''' </summary>
    Friend WithEvents lbl_IDSocio As System.Windows.Forms.ToolStripLabel
    Friend WithEvents lbl_IDBem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents lbl_IDConta As System.Windows.Forms.ToolStripLabel
    Friend WithEvents lbl_IDReferencia As System.Windows.Forms.ToolStripLabel
    Friend WithEvents lbl_IDConsulta As System.Windows.Forms.ToolStripLabel
    ''' <summary>
    ''' History columns use plain names such as CD_ID and DS_ENTIDADE, while other grids carry
    ''' suffixes (CD_ID_GARANTIA, DS_OBS_SOCIO). Every field in the class needs a unique name, so a
    ''' new column must avoid names already taken, such as DS_OBS and CD_ENTIDADE. No delete button
    ''' column is declared among these history columns.
    ''' </summary>
    Friend WithEvents tab_Historicos As System.Windows.Forms.TabPage
    Friend WithEvents dgv_Historico_Alteracoes As System.Windows.Forms.DataGridView
    Friend WithEvents CD_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ENTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_ENTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_CADASTRO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_LOGIN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_LIMITE_ANTERIOR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_LIMITE_ATUAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txt_OBS_Socio As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_DtSociedade_Socio As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' The guarantee tab follows the same grid, input panel and navigator pattern.
    ''' txt_Garantia_Valor is another free-text money box, and cmb_Garantia_Tipo feeds
    ''' DS_GARANTIA_TIPO.
    ''' </summary>
    Friend WithEvents Tab_Garantia As System.Windows.Forms.TabPage
    Friend WithEvents dgv_Garantia As System.Windows.Forms.DataGridView
    Friend WithEvents DS_GARANTIA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_GARANTIA_TIPO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_GARANTIA_OBS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_GARANTIA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BTN_EXCLUIR_GARANTIA As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents CD_ID_GARANTIA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents nav_Bar_Garantia As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btn_Novo_Garantia As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Salvar_Garantia As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton11 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton12 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox3 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton15 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton16 As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_IDGarantia As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cmb_Garantia_Tipo As System.Windows.Forms.ComboBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txt_Garantia_OBS As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txt_Garantia_Valor As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txt_Garantia As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    ''' <summary>
    ''' The status strip holds four pairs of ToolStripStatusLabels, ed_ and lbl_, for creation date,
    ''' creating user, update date and updating user. Each pair sits side by side in the strip.
    ''' </summary>
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' cmb_Utiliza_DDA, cmbContaPoupanca and cmbContaPadrao feed X_UTILIZA_DDA, X_CONTA_POUPANCA
    ''' and X_CONTA_PADRAO. Those are DataGridViewTextBoxColumns, not ComboBox or CheckBox columns.
    ''' A choice must therefore be turned into matching text when copied to a row, and mapped back
    ''' to an item when a row is loaded.
    ''' </summary>
    Friend WithEvents cmb_Utiliza_DDA As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_OBS_Conta As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_Observacoes As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txt_Localidade As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_NomePropriedade As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    ''' <summary>
    ''' The city trio follows the same TextBox, Button and Label shape as Bacen. CD_CIDADE is
    ''' declared among the asset columns.
    ''' </summary>
    Friend WithEvents lbl_Cidade As System.Windows.Forms.Label
    Friend WithEvents btn_Cidade As System.Windows.Forms.Button
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents txt_Cidade As System.Windows.Forms.TextBox
    Friend WithEvents DS_TIPO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_BEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_ENDERECO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_NOME_PROPRIEDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_LOCALIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_OBSERVACOES As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BTN_EXCLUIR_BEM As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents CD_ID_BEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_SOCIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CARGO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_CPFCNPJ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_COTAS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ID_SOCIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_SOCIEDADE_SOCIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS_SOCIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BTN_EXCLUIR_SOCIO As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents txt_Nr_DV As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents txt_Modalidade_Pagamento As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents cmbContaPoupanca As System.Windows.Forms.ComboBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txtAgenciaDv As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents cmbContaPadrao As System.Windows.Forms.ComboBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    ''' <summary>
    ''' The favoured-entity trio uses the field name lblEntitadeFavorecido (spelled that way), so
    ''' references must keep that spelling. The CD_ENTIDADE_FAVORECIDO and DS_ENTIDADE_FAVORECIDO
    ''' columns hold its code and description.
    ''' </summary>
    Friend WithEvents btnEntidadeFavorecido As System.Windows.Forms.Button
    Friend WithEvents txtEntidadeFavorecido As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    ''' <summary>
    ''' Inside a FlowLayoutPanel, setting a child panel's Visible to False removes its space, and
    ''' the following panels shift into the gap. Changing which panel comes first requires
    ''' Controls.SetChildIndex, not Location.
    ''' </summary>
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents PanelContaPoupanca As Panel
    Friend WithEvents PanelContaPadrao As Panel
    Friend WithEvents PanelEntidadeFavorecido As Panel
    Friend WithEvents lblEntitadeFavorecido As System.Windows.Forms.Label
    ''' <summary>
    ''' Account grid columns. Several are declared with the short type name
    ''' DataGridViewTextBoxColumn, which resolves to the same System.Windows.Forms type as the fully
    ''' qualified declarations.
    ''' </summary>
    Friend WithEvents CD_BACEN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_BACEN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_GERENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_TELEFONE_CONTA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_AGENCIA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_CONTA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_ABERTURA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BTN_EXCLUIR_CONTA As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents CD_ID_CONTA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_UTILIZA_DDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_DV As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_AGENCIA_DV As DataGridViewTextBoxColumn
    Friend WithEvents NR_MODALIDADE_PAGAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents X_CONTA_POUPANCA As DataGridViewTextBoxColumn
    Friend WithEvents X_CONTA_PADRAO As DataGridViewTextBoxColumn
    Friend WithEvents CD_ENTIDADE_FAVORECIDO As DataGridViewTextBoxColumn
    Friend WithEvents DS_ENTIDADE_FAVORECIDO As DataGridViewTextBoxColumn

    ''' <summary>
    ''' A class-level Dim is Private, so these ADODB recordsets are reachable only inside
    ''' frm_Analise_Credito and start as Nothing. Calling Close on a recordset that is not open
    ''' raises an ADO error, so its State should be checked before closing. As COM objects, they are
    ''' not freed at a predictable moment by the garbage collector; Marshal from the imported
    ''' InteropServices namespace can release them explicitly.
    ''' </summary>
    Dim TbAnalise_Credito As ADODB.Recordset
    Dim TbPermissoes As ADODB.Recordset

    ''' <summary>
    ''' These two String arrays are declared without bounds and stay Nothing until ReDim or
    ''' assignment. Reading Length or an element before that throws NullReferenceException. ReDim
    ''' without Preserve clears any earlier contents, and comparing the arrays element by element
    ''' needs equal upper bounds.
    ''' </summary>
    Dim Vetor_Dados_Atual() As String
    Dim Vetor_Dados_Anterior() As String

    ''' <summary>
    ''' These Private String fields start as Nothing, not "". Calling .Length or .Trim on them
    ''' before assignment throws, while String.IsNullOrEmpty accepts both Nothing and "".
    ''' </summary>
    Dim Nr_Umidade As String
    ''' <summary>
    ''' Starts at 0 until assigned. As Int64, it takes any Integer value by widening with no loss.
    ''' </summary>
    Dim Cod_Entidade As Int64
    Dim Desc_Entidade As String

    ''' <summary>
    ''' Starts as False. Vl_Limite is kept as a String, so any arithmetic or comparison on the limit
    ''' needs an explicit conversion that respects the current culture's decimal separator.
    ''' </summary>
    Dim X_Altera_VlLimite_Credito As Boolean
    Dim Vl_Limite As String

    ''' <summary>
    ''' The only Public field in the class. Code outside the form can read or overwrite it at any
    ''' moment, including after the form is shown, and it raises no change notification.
    ''' </summary>
    Public Nr_Banco As String

    ''' <summary>
    ''' Private and Nothing until assigned, so any member that uses it depends on an earlier step
    ''' having created the BancoContexto.
    ''' </summary>
    Private _contexto As BancoContexto
End Class
