' Declares the controls and private state of a Windows form built around an order-item grid, with
' columns for item, material, unit, quantity, unit value, discount, total and net. Alongside the
' grid it holds client and product text boxes, a total value box, and a status strip for creation
' and update dates and users. The constructor builds the controls through InitializeComponent, and
' Dispose releases them through the components container. The remaining fields hold state that the
' form's logic shares: two ADODB recordsets, a DataSet, Boolean flags, decimal-place counts, PIS
' and COFINS rates kept as text, and two string arrays. The Imports line brings the members of
' mdlGlobais into scope without qualification.
Imports dalroLor.mdlGlobais
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Pedidos_Troca_Item
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run before any other use of the form, because it assigns the
    ''' WithEvents control fields, which are Nothing until then.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Form still release its handle and child controls even
        ' if disposing the container throws.
        Try
            ' Components are released only on an explicit Dispose call (disposing True). On the
            ' finalizer path they are left alone, and the container may be Nothing if nothing was
            ' ever added to it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ed_VlTotal As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Unidade As System.Windows.Forms.Label
    Friend WithEvents lbl_Estoque As System.Windows.Forms.Label
    Friend WithEvents pnl_Cabecalho As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ed_Produto_Trocar As System.Windows.Forms.TextBox
    Friend WithEvents lab_Produto_Trocar As System.Windows.Forms.Label
    Friend WithEvents ed_Cliente As System.Windows.Forms.TextBox
    Friend WithEvents lab_Cliente As System.Windows.Forms.Label
    Friend WithEvents btn_Pedido As System.Windows.Forms.Button
    Friend WithEvents txt_Codigo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tab_Principal As System.Windows.Forms.TabControl
    Friend WithEvents tab_Pedidos As System.Windows.Forms.TabPage
    Friend WithEvents dgv_Detalhamento As System.Windows.Forms.DataGridView
    Friend WithEvents CD_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_PEDIDO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_IDENTIFICACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_UNIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_DESCONTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_LIQUIDO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents lab_CME As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' Both recordsets are created as unopened COM ADODB objects when the form instance is
    ''' constructed. They are not Nothing at that point, but they hold no rows until opened.
    ''' </summary>
    Private TbPermissoes As ADODB.Recordset = New ADODB.RecordsetClass
    Private TbProdutos_Troca As ADODB.Recordset = New ADODB.RecordsetClass

    Private Ds_Grade_Tributaria As System.Data.DataSet
    ''' <summary>
    ''' Byte, Boolean and Integer fields start at 0 or False, so decimal-place counts of 0 apply
    ''' until these fields are assigned.
    ''' </summary>
    Private Usa_Controle_Natureza_Estoque As Byte
    ''' <summary>
    ''' Both names are declared as String and start as Nothing.
    ''' </summary>
    Private Ds_UF_Entidade, Ds_UF_Filial As String
    Private X_Altera_ICMS, X_Altera_CME As Boolean
    Private X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    Private X_Nome_Venda_Produto As Boolean
    Private Numero_Casas_Decimais_Quantidade As Integer
    Private Numero_Casas_Decimais_Vl_Unitario As Integer
    ''' <summary>
    ''' The rates are held as strings defaulting to "0", so any arithmetic use needs a numeric
    ''' conversion first.
    ''' </summary>
    Private Al_PIS As String = "0"
    Private Al_COFINS As String = "0"
    ''' <summary>
    ''' In VB an upper bound of 0 gives each array exactly one element at index 0, initially
    ''' Nothing. Holding more elements requires ReDim.
    ''' </summary>
    Private Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0) As String
End Class
