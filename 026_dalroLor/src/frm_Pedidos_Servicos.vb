' Declares, as one part of a partial Windows Forms class, the toolbar, entry boxes, grid columns
' and totals boxes of an order-entry form, together with the private state that the form's logic
' works on. No methods appear here, so there is no call order inside this part; it only fixes the
' fields that the rest of the class shares. The controls carry events that can be bound with
' Handles clauses. The plain fields hold per-form settings, such as decimal place counts and
' flags. The object fields hold a repository, the order being edited and service objects.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.Contantes
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Entities.ReformaTributaria
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Utilitarios.Constantes

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Pedidos_Servicos
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is declared Friend WithEvents, so methods of this class can bind to its events
    ''' with a Handles clause, and the binding moves with the field whenever it is reassigned;
    ''' Friend also lets other code in the same assembly reach the control.
    ''' </summary>
    Friend WithEvents bar_Menu As ToolStrip
    Friend WithEvents btn_Novo As ToolStripButton
    Friend WithEvents btn_Editar As ToolStripButton
    Friend WithEvents separador1 As ToolStripSeparator
    Friend WithEvents btn_Imprimir As ToolStripButton
    Friend WithEvents btn_Salvar As ToolStripButton
    Friend WithEvents btn_Cancelar As ToolStripButton
    Friend WithEvents separador3 As ToolStripSeparator
    Friend WithEvents btn_Ajuda As ToolStripButton
    Friend WithEvents btn_Informacao As ToolStripButton
    Friend WithEvents separador4 As ToolStripSeparator
    Friend WithEvents btn_Sair As ToolStripButton
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label14 As Label
    Friend WithEvents lbl_Cliente As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents ed_Cliente As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents ed_DtEmissao As TextBox
    Friend WithEvents ed_Item As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txt_NrQuantidade As TextBox
    Friend WithEvents lbl_CME As Label
    Friend WithEvents btn_CME As Button
    Friend WithEvents txt_CME As TextBox
    Friend WithEvents lbl_Servico As Label
    Friend WithEvents btn_Produto As Button
    Friend WithEvents txt_Servico As TextBox
    Friend WithEvents ed_VlTotal As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents txt_VlUnitario As TextBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Label18 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents ed_TotalVlBase_ISS As TextBox
    Friend WithEvents ed_TotalQuantidade As TextBox
    Friend WithEvents Label25 As Label
    Friend WithEvents ed_TotalVl_Servicos As TextBox
    Friend WithEvents Label23 As Label
    Friend WithEvents ed_TotalVl_IRRF As TextBox
    Friend WithEvents Label21 As Label
    Friend WithEvents ed_TotalVl_INSS As TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents ed_TotalVl_ISS As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents ed_TotalVl_ISSRetido As TextBox
    Friend WithEvents ed_Pedido As TextBox
    Friend WithEvents lbl_ID As Label
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents st_Status As ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    ''' <summary>
    ''' Loading is a control type from the MRG.Controls.UI library, hosted on the status strip
    ''' beside st_Status rather than on the form surface.
    ''' </summary>
    Friend WithEvents Loading As MRG.Controls.UI.LoadingCircleToolStripMenuItem
    Friend WithEvents lbl_Vendedor As Label
    Friend WithEvents btn_Vendedor As Button
    Friend WithEvents btn_Excluir As ToolStripDropDownButton
    Friend WithEvents btn_Excluir_Item As ToolStripMenuItem
    Friend WithEvents btn_Excluir_Multiplos As ToolStripMenuItem
    Friend WithEvents lbkSaldoVendedor As Label
    Friend WithEvents btnDetalhamento As ToolStripDropDownButton
    Friend WithEvents btnComissao As ToolStripMenuItem
    Friend WithEvents txt_VlDesconto As TextBox
    Friend WithEvents Label30 As Label
    Friend WithEvents txt_PrDesconto As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents ed_VlTotal_Liquido_Item As TextBox
    Friend WithEvents label100 As Label
    ''' <summary>
    ''' These twelve typed column fields give code named access to the grid's columns instead of
    ''' lookup by string; the two columns ending in _MOEDA sit beside the matching plain unit and
    ''' total value columns.
    ''' </summary>
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_SERVICO As DataGridViewTextBoxColumn
    Friend WithEvents DS_SERVICO As DataGridViewTextBoxColumn
    Friend WithEvents CD_CME As DataGridViewTextBoxColumn
    Friend WithEvents DS_CME As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO As DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO_MOEDA As DataGridViewTextBoxColumn
    Friend WithEvents VL_DESCONTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_MOEDA As DataGridViewTextBoxColumn
    Friend WithEvents CD_ID As DataGridViewTextBoxColumn
    Friend WithEvents Label2 As Label
    Friend WithEvents ed_TotalVlDesconto As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents ed_TotalVl_Liquido As TextBox
    Friend WithEvents Label43 As Label
    Friend WithEvents ed_ValorIbsEstadual As TextBox
    Friend WithEvents Label44 As Label
    Friend WithEvents ed_ValorCbs As TextBox
    Friend WithEvents Label46 As Label
    Friend WithEvents ed_ValorIbsMunicipal As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents ed_ValorBaseIbsCbs As TextBox
    Friend WithEvents ed_ValorBaseImpostoSeletivo As TextBox
    Friend WithEvents Label41 As Label
    Friend WithEvents ed_ValorImpostoSeletivo As TextBox
    Friend WithEvents Label42 As Label

    ''' <summary>
    ''' Integer fields like this start at zero, the language default, until code of the class
    ''' assigns them, so any use before assignment reads 0.
    ''' </summary>
    Private Linha_Atual As Integer

    Private iTopRow As Integer

    ''' <summary>
    ''' Stored as Byte rather than Boolean, so it can carry values other than 0 and 1; it starts at
    ''' 0.
    ''' </summary>
    Private Usa_Controle_Natureza_Estoque As Byte

    ''' <summary>
    ''' These decimal place counts also default to 0 until assigned, so any rounding that uses them
    ''' before then keeps no decimal places.
    ''' </summary>
    Private Numero_Casas_Decimais_Quantidade As Integer
    Private Numero_Casas_Decimais_Vl_Unitario As Integer

    ''' <summary>
    ''' The Boolean flags here and just below start as False until set.
    ''' </summary>
    Private X_Altera_ICMS As Boolean
    Private X_Altera_CME As Boolean

    Private X_Unidade_Inteira As Boolean

    ''' <summary>
    ''' Held as a String, so arithmetic on it needs a conversion first; as a reference field it
    ''' starts as Nothing.
    ''' </summary>
    Private Vl_Ultima_Cotacao As String

    ' Repositorio

    Private _repositorioFaturamento As FaturamentoRepositorio

    ''' <summary>
    ''' This and the reference-type fields below start as Nothing, so each must be assigned before
    ''' any member is called on it, or a NullReferenceException is raised.
    ''' </summary>
    Private _pedidoServico As PedidoServico

    '- Reforma Tributária
    Private _reformaTributariaServico As ReformaTributariaServico
    Private _classificacaoTributariaServico As ClassificacaoTributariaServico

    ''' <summary>
    ''' Keeps a validation result as form state, so it stays readable after the call that produced
    ''' it has returned.
    ''' </summary>
    Private _validacaoFormaPagamento As RetornoValidacaoFormaPagamento

    Private _lancamentoServico As PagamentoLancamentoServico
End Class
