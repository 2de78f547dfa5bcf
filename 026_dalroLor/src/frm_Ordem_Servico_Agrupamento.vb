' Declares the controls and working fields of a Windows Forms form, as a designer-managed partial
' class. It has two grids: a service grid with text columns for code, description, unit, quantity,
' unit price and total, and a second grid whose column list starts with a check box column
' followed by text columns. Labels, text boxes and buttons sit in groups of related names, with a
' panel and a tab control holding one tab page. Four fields close the class: an OleDb data
' adapter, an integer row position, and two objects of business types from the imported namespace.
Imports System.Data.OleDb
Imports Mivorio.Empresarial.Negocios.Faturamento

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Ordem_Servico_Agrupamento
    Inherits System.Windows.Forms.Form

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets handlers in this class attach through Handles clauses and lets other
    ''' code in the same assembly reach the control.
    ''' </summary>
    Friend WithEvents dgv_Pesquisa_Servico As System.Windows.Forms.DataGridView
    Friend WithEvents CD_SERVICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_SERVICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_UNIDADE_SERVICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_SERVICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO_SERVICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_SERVICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tab_Titulos As System.Windows.Forms.TabControl
    Friend WithEvents tab_Pedidos As System.Windows.Forms.TabPage
    Friend WithEvents dgv_OS As System.Windows.Forms.DataGridView
    Friend WithEvents txt_Entidade_Agrupamento As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents btn_Entidade_Agrupamento As System.Windows.Forms.Button
    Friend WithEvents lbl_Entidade_Agrupamento As System.Windows.Forms.Label
    Friend WithEvents txt_Status As System.Windows.Forms.TextBox
    Friend WithEvents label_Status As System.Windows.Forms.Label
    Friend WithEvents lbl_Status As System.Windows.Forms.Label
    Friend WithEvents btn_Status As System.Windows.Forms.Button
    Friend WithEvents txt_Dt_Emissao As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    ''' <summary>
    ''' A check box column, so each row of this grid has a cell that can be ticked on its own, apart
    ''' from the text columns.
    ''' </summary>
    Friend WithEvents X_AGRUPAR As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents CD_ORDEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CLIENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CLIENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CARTEIRA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CARTEIRA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_FORMA_PAGAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_FORMA_PAGAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_EQUIPAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_EQUIPAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_STATUS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_DESCONTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_DESCONTO_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_VENDEDOR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_PRODUTOS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_SERVICOS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_VENDEDOR_INDICADOR As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' Dim at class level makes the field Private; without WithEvents, no adapter events can be
    ''' handled through Handles clauses.
    ''' </summary>
    Dim Dt_Adapter As OleDbDataAdapter
    ''' <summary>
    ''' This class field starts at zero, which is also a valid grid row index, so zero alone does
    ''' not mean that no row is current.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Starts as Nothing until assigned, so any member call on it needs an assignment first.
    ''' </summary>
    Dim _faturamentoAgrupado As FaturamentoAgrupadoServico
    Private _ordemServicosServico As OrdemServicosServico
End Class
