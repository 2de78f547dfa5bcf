' Holds the designer side of a Windows Forms form that defines grid columns for material, branch
' and stock quantities, a menu item, and a button, label and text box for the branch. It also
' keeps form-level state: two binding sources, a counter, a flag and a database context. The
' constructor must build the controls before anything else uses them, and Dispose releases the
' component container before the base form cleans up.
Imports Mivorio.Empresarial.BD

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Aviso_Estoque_Minimo
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These WithEvents fields let Handles clauses attach to the columns and controls, but each one
    ''' stays Nothing until it is assigned.
    ''' </summary>
    Friend WithEvents NR_ESTOQUE_MINIMO_POR_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_CPFCNPJ_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_INDICE_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_FORNECEDOR_POR_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_VENDA_POR_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btn_Gerar_Ordem_Compra_Produto_Selecionado As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents txt_Filial As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    ''' <summary>
    ''' X_SELECIONAR is a checkbox column, so its cells hold a check state rather than text.
    ''' </summary>
    Friend WithEvents X_SELECIONAR As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents CD_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_UNIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_DISPONIVEL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ORDEM_COMPRA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_PEDIDOS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ORCAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ORDEM_SERVICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_MINIMO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_FORNECEDOR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_VENDA As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' Each BindingSource is created with the form instance and keeps its own current position, so
    ''' moving one does not move the other.
    ''' </summary>
    Dim Bs_Pesquisa As New BindingSource
    Dim Bs_Pesquisa_Filial As New BindingSource
    ''' <summary>
    ''' These values start at 0 and False for every new form instance.
    ''' </summary>
    Dim Nr_Segundos_Pesquisa_Estoque_Minimo As Long = 0

    Dim controlaGridEstoqueMinimo As Boolean = False

    ''' <summary>
    ''' The constructor does not set _contexto, so it starts as Nothing.
    ''' </summary>
    Private _contexto As BancoContexto

    ''' <summary>
    ''' InitializeComponent has to run here first, or the control fields would still be Nothing when
    ''' they are used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes MyBase.Dispose run even if disposing the container throws.
        Try
            ' The container is disposed only on an explicit Dispose, and the Nothing check covers
            ' forms that have no container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
