' Declares the controls and state fields of a Windows Forms window centred on an item grid. The
' grid has text columns for product code, description, unit, quantity and several value columns,
' plus a button column. The window also has link labels, text boxes, labels, buttons and toolbar
' items. Private fields hold flags, counters, a data adapter, and repository and service
' references shared across the partial class. All controls are declared WithEvents, so any method
' of the class can handle their events through a Handles clause.
Imports System.Data
Imports System.Data.OleDb
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Bibliotecas.BK_Bibliotecas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.BrokerXml
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Empresa
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Financeiro
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Repositorio.ConfiguracoesEmpresa
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.UI.Form_Base
Imports FormaPagamento = Mivorio.Empresarial.BD.Tabelas.FormaPagamento

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Pre_Venda_Simplificado
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    'Requerido pelo Windows Form Designer
    Friend WithEvents CD_PRODUTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_PRODUTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_UNIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_VENDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' A DataGridViewButtonColumn draws a clickable button in each row, and its clicks arrive
    ''' through the owning grid's CellContentClick event, not through the column itself.
    ''' </summary>
    Friend WithEvents BTN_EXCLUIR_PRODUTO As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents CD_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_PROMOCAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btn_Nota As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' LinkLabel clicks are raised as LinkClicked, so handlers for the link labels use that event.
    ''' </summary>
    Friend WithEvents lkb_Cliente As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Produto As System.Windows.Forms.LinkLabel
    Friend WithEvents lbl_PrDesconto_Cascata As System.Windows.Forms.Label
    Friend WithEvents txt_Tabela_Preco As System.Windows.Forms.TextBox
    Friend WithEvents btn_Tabela_Preco As System.Windows.Forms.Button
    Friend WithEvents lbl_Tabela_Preco_Cabecalho As System.Windows.Forms.Label
    Friend WithEvents lkb_Tabela_Preco As System.Windows.Forms.LinkLabel
    Friend WithEvents lkb_Vendedor As System.Windows.Forms.LinkLabel
    ''' <summary>
    ''' The drop-down button shows its menu items, such as the next one, and each item raises its
    ''' own Click.
    ''' </summary>
    Friend WithEvents btn_Detalhamento As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Rastreamento As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbkSaldoVendedor As System.Windows.Forms.Label
    Friend WithEvents txtLote As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblLote As System.Windows.Forms.Label
    Friend WithEvents btnLote As System.Windows.Forms.Button

    ''' <summary>
    ''' Boolean fields start False, Int32 fields start 0 and String fields start Nothing until some
    ''' member assigns them.
    ''' </summary>
    Private X_PDV As Boolean
    Private Linha_Atual As Int32
    Private iTopRow As Int32
    Private X_Produto_Promocao As Boolean
    Private Promocao As Promocao
    Private X_Valida_Estoque As Boolean

    Private Ds_Mensagem_Promocao As String
    Private X_Altera_Valor_Pre_Venda As Boolean
    Private X_Unidade_Inteira As Boolean
    Private X_Preco_Venda_Custo_Medio As Boolean
    Private Numero_Casas_Decimais_Quantidade As Int32
    Private Numero_Casas_Decimais_Vl_Unitario As Int32

    Private Cd_Almoxarifado As String

    ''' <summary>
    ''' An OleDbDataAdapter keeps its commands between calls, so a later Update on a table it filled
    ''' sends row changes back through those same commands.
    ''' </summary>
    Private Dt_Adapter_Item As OleDbDataAdapter

    Private _empresaRepositorio As EmpresaRepositorio
    Private _faturamentoConfiguracao As FaturamentoRepositorio
    Private _materialRepositorio As MaterialRepositorio
    Private _loteServico As LoteServico

    ''' <summary>
    ''' Fully qualified because the Contabilidade namespace is not among the imports.
    ''' </summary>
    Private _classificacaoTributariaServico As Mivorio.Empresarial.Negocios.Contabilidade.ClassificacaoTributariaServico

    Private _reformaTributariaServico As ReformaTributariaServico

    ''' <summary>
    ''' FormaPagamento resolves through the Imports alias to the BD.Tabelas type.
    ''' </summary>
    Private _formaPagamento As FormaPagamento
    Private _lancamentoValidacoes As LancamentoFormaPagamentoValidacoesServico
    Private _validacaoFormaPagamento As Mivorio.Empresarial.Entities.Faturamento.Parametros.RetornoValidacaoFormaPagamento

End Class
