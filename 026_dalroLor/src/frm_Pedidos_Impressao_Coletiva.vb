' Declares the fields and designer controls of a Windows form for printing orders in bulk. It has
' text-box, button and label groups for payment form, seller, status, load and city, a start and
' end document number pair, a print drop-down with three menu entries, and nine grid column
' fields. Data fields pair a DataSet with a BindingSource and an OLE DB adapter. Dispose releases
' the designer component container before the base form.
Imports Mivorio.Empresarial.Negocios
Imports CrystalDecisions.CrystalReports.Engine
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frm_Pedidos_Impressao_Coletiva
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Created along with the form instance, so it exists before any code in the form runs.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset

    Private Ds_Pedidos As New DataSet
    Private Bs_Pedidos As New BindingSource
    Private Dt_Adapter As OleDb.OleDbDataAdapter
    Private Ds_Tabela As DataTable

    Private Linha_Atual As Integer

    ''' <summary>
    ''' Starts as False for every new form instance.
    ''' </summary>
    Private validarFiliaisCarteiraPagamento As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base form is disposed even if disposing the container throws.
        Try
            ' When disposing is False, the managed container is left alone. The container is
            ' Nothing when the designer added no components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lkb_Forma_Pagamento As System.Windows.Forms.LinkLabel
    Friend WithEvents lbl_FrPagto As System.Windows.Forms.Label
    Friend WithEvents btn_FrPagto As System.Windows.Forms.Button
    Friend WithEvents txt_FrPagto As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Vendedor As Label
    Friend WithEvents btn_Vendedor As Button
    Friend WithEvents Label37 As Label
    Friend WithEvents txt_Vendedor As TextBox
    Friend WithEvents lab_Status As Label
    Friend WithEvents btn_Status As Button
    Friend WithEvents lbl_Status As Label
    Friend WithEvents txt_Status As TextBox
    Friend WithEvents txt_NrDocumento_Inicial As TextBox
    Friend WithEvents txt_NrDocumento_Final As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label5 As Label
    ''' <summary>
    ''' Parent of the three print menu items declared just below it.
    ''' </summary>
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_Imprimir_Pedido As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Imprimir_Pedido_Modelo_Dois As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Imprimir_Pedido_Modelo_Tres As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txt_Carga As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents btn_Carga As Button
    Friend WithEvents lbl_Carga As Label
    Friend WithEvents txt_Cidade As TextBox
    Friend WithEvents lbl_Cidade As Label
    Friend WithEvents btn_Cidade As Button
    Friend WithEvents Label35 As Label
    Friend WithEvents CD_PEDIDO As DataGridViewTextBoxColumn
    Friend WithEvents CD_FILIAL As DataGridViewTextBoxColumn
    Friend WithEvents CD_CARTEIRA As DataGridViewTextBoxColumn
    Friend WithEvents CD_FORMA_PAGAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO As DataGridViewTextBoxColumn
    Friend WithEvents CD_CLIENTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_CLIENTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_CIDADE_ENTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As DataGridViewTextBoxColumn

End Class
