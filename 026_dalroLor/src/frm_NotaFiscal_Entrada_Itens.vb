' Declares the controls and private state of a Windows Forms window, as one part of a partial
' class marked as designer-generated. The controls are a toolbar of buttons, labelled text boxes
' and lookup buttons in group boxes, a status strip, and a set of grid text columns. Each control
' is a Friend WithEvents field, so event handlers in the class can attach with Handles clauses and
' other code in the same assembly can reach the controls. The private fields below the controls
' hold values the form keeps between calls.
Imports Mivorio.PequenasEmpresas.Entidades.Empresas.Municipios
Imports Mivorio.Empresarial.Design.ViewModels.Estoque
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_NotaFiscal_Entrada_Itens
    Inherits System.Windows.Forms.Form

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The toolbar buttons are split into groups by the separator fields that lie between them.
    ''' Each button raises its own Click event.
    ''' </summary>
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' The group boxes, labels and text boxes are created and laid out by the designer's
    ''' InitializeComponent routine. The declarations here only make them reachable by name.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ed_Especie As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ed_Documento As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Fornecedor As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ed_Fornecedor As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ed_DtEntrada As System.Windows.Forms.TextBox
    Friend WithEvents ed_Item As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_NrQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents lbl_CME As System.Windows.Forms.Label
    ''' <summary>
    ''' Each lookup button is declared next to the label and text box it sits beside, so a handler
    ''' can fill that text box from its button's event.
    ''' </summary>
    Friend WithEvents btn_CME As System.Windows.Forms.Button
    Friend WithEvents txt_CME As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Produto As System.Windows.Forms.Label
    Friend WithEvents btn_Produto As System.Windows.Forms.Button
    Friend WithEvents txt_Produto As System.Windows.Forms.TextBox
    Friend WithEvents txt_PrReducao As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txt_AliquotaIPI As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt_AliquotaICMS As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ed_VlTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_VlUnitario As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ed_Entrada As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    Friend WithEvents ed_Usuario As System.Windows.Forms.TextBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    ''' <summary>
    ''' These grid text columns are held as named fields, so code can read or format a cell by
    ''' column object instead of by index or header text.
    ''' </summary>
    Friend WithEvents VL_IMPOSTO_SELETIVO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_MOEDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AL_ICMS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AL_IPI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_FRETENF As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_FRETEAP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CENTRO_CUSTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_GERAR_IMPOSTOS_RETIDOS As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' These integers hold a row position and a top row index. Any code that scrolls or reloads a
    ''' grid can keep them and restore them afterward.
    ''' </summary>
    Private Linha_Atual As Integer
    Private iTopRow As Integer
    Private Numero_Casas_Decimais_Quantidade As Integer
    Private Numero_Casas_Decimais_Vl_Unitario As Integer
    ''' <summary>
    ''' These two flags are typed as Byte, not Boolean. Code that tests them compares numeric values
    ''' rather than True and False.
    ''' </summary>
    Private Usa_Controle_por_Almoxarifado As Byte
    Private Usa_Controle_Natureza_Estoque As Byte
    ''' <summary>
    ''' These two fields are typed as String, not as numbers. Any arithmetic on them needs an
    ''' explicit conversion first.
    ''' </summary>
    Private Vl_Ultima_Cotacao As String
    Private X_Unidade_Inteira As Boolean
    Private Nr_Fator_Conversao As String
    ''' <summary>
    ''' This DataSet field starts as Nothing until something assigns it. Code that reads its tables
    ''' must first check that it has been filled.
    ''' </summary>
    Private Ds_Grade_Tributaria As DataSet
    Private Ds_UF_Entidade As String
    Private Ds_UF_Filial As String

    ''' <summary>
    ''' These Boolean fields default to False until code sets them.
    ''' </summary>
    Private notaFiscalServico As Boolean
    Private EspecieNFSe As Boolean

    Private _UtilizaTalroLix As Boolean

    ''' <summary>
    ''' This field holds an instance of a business-layer type, kept at form level so the same object
    ''' can be used again across calls.
    ''' </summary>
    Private _entidadeServico As Mivorio.Empresarial.Negocios.Cadastros.BuscaEntidadeServico
End Class
