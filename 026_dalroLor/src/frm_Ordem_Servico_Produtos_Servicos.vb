' Partial form class holding the disposal logic, the declared controls and the per-form state
' fields. Dispose releases the component container and then the base form. The controls include
' grid columns, panels, labels, text boxes and a button. The state covers three ADODB recordsets,
' decimal-place counts, current-row trackers and option flags. The constructor runs
' InitializeComponent when the form is created.
Imports ADODB

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Ordem_Servico_Produtos_Servicos
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the component container throws.
        Try
            ' The container is released only on explicit disposal (disposing True) and only when
            ' one exists. A call from the finalizer path skips it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers declared with Handles clauses bind to these controls. Friend access
    ''' exposes them to other code in the same assembly.
    ''' </summary>
    Friend WithEvents NR_QUANTIDADE_VINCULADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_VINCULADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BTN_RECUZADO As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents txt_OBS As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ed_VlTotal As System.Windows.Forms.TextBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents txt_VlUnitario As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents txt_NrQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbl_Unidade As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txt_Produto As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btn_Produto As System.Windows.Forms.Button
    Friend WithEvents lbl_Produto As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ed_Item As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ed_Produto_Vinculado As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lbl_Produto_Vinculado As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ed_Item_Vinculado As System.Windows.Forms.TextBox

#Region "Variáveis"
    ''' <summary>
    ''' Each recordset is created with New at field initialization, so none of these fields is
    ''' Nothing once the form is constructed.
    ''' </summary>
    Dim TbOrdem_ServicoItens As New ADODB.Recordset
    Dim TbOrdem_Servico_Total As New ADODB.Recordset

    Dim TbPermissoes As New ADODB.Recordset
    ' DADOS DO PRODUTO E LISTAS
    Private Numero_Casas_Decimais_Quantidade As Integer
    Private Numero_Casas_Decimais_Vl_Unitario As Integer

    Private Linha_Atual As Integer
    Private iTopRow As Integer
    Private Linha_Atual_Vinculado As Integer

    Private X_Unidade_Inteira As Boolean
    ''' <summary>
    ''' The conversion factor is held as a String, so any arithmetic with it needs a numeric
    ''' conversion first.
    ''' </summary>
    Private Nr_Fator_Conversao As String

    Private frm_Chamou_Detalhamento As String
    Private X_Valida_Estoque As Boolean

    ''' <summary>
    ''' This flag starts False, while X_Visualiza_Valor_OS below starts True.
    ''' </summary>
    Private X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False

    ''' <summary>
    ''' An upper bound of 0 gives each array exactly one element until it is resized.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    Private X_Visualiza_Valor_OS As Boolean = True
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
