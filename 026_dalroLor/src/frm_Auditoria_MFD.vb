' Declares the controls and working state of a Windows Forms window built around a
' BindingNavigator toolbar, a status strip, four DataGridView grids laid out in three
' SplitContainers, and a text box with a button for a file path. The constructor runs
' InitializeComponent before anything else, so every control field stays Nothing until that call
' returns. Alongside the controls, the class keeps a Boolean flag and a set of string codes that
' all start empty. Dispose releases the shared components container only on an explicit dispose
' and always hands off to the base Form afterwards.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Auditoria_MFD
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers attach to this navigator and its separately declared move, position
    ''' and count items through Handles clauses, and assigning a new instance to one of these fields
    ''' moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents Nav_Bar As System.Windows.Forms.BindingNavigator
    Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents sta_Info As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Pesquisa As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Two grids are named Pesquisa and two Sistema, each pair with a header grid and an _Itens
    ''' grid, and their columns are the column fields further down.
    ''' </summary>
    Friend WithEvents dgv_Pesquisa_Itens As System.Windows.Forms.DataGridView
    Friend WithEvents dgv_Pesquisa As System.Windows.Forms.DataGridView
    Friend WithEvents dgv_Sistema As System.Windows.Forms.DataGridView
    Friend WithEvents dgv_Sistema_Itens As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' This is a standard Button, unlike the toolbar buttons, so its clicks arrive through
    ''' Button.Click rather than ToolStripItem.Click.
    ''' </summary>
    Friend WithEvents btn_PesqArquivo As System.Windows.Forms.Button
    Friend WithEvents txt_Caminho_Arquivo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbl_Nr_Serie_Impressora As System.Windows.Forms.Label
    Friend WithEvents lbl_DtFinal As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbl_DtInicial As System.Windows.Forms.Label
    ''' <summary>
    ''' These are ToolStripButtons, so they live in a ToolStrip's item collection rather than in the
    ''' form's Controls collection.
    ''' </summary>
    Friend WithEvents btn_Executar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Todos As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Nenhum As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' The header-level columns start here, and the set from NR_SERIE_S onward names the same kinds
    ''' of values with a suffix because each field name can be declared only once in the class.
    ''' </summary>
    Friend WithEvents NR_SERIE_IMPRESSORA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_CUPOM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_CUPOM_FISCAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_CUPOM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_DESCONTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_ACRESCIMO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_STATUS As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' A button column raises no click event of its own, so clicks on its cells reach code through
    ''' the owning grid's CellContentClick or CellClick event.
    ''' </summary>
    Friend WithEvents btnInserir As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents NR_SERIE_S As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_CUPOM_FISCAL_S As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_CUPOM_FISCAL_S As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_CUPOM_S As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_DESCONTO_S As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_ACRESCIMO_S As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_STATUS_S As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' CD_PDV and the check box column X_CORRIGIR have no _S counterparts, so only the unsuffixed
    ''' set carries them.
    ''' </summary>
    Friend WithEvents CD_PDV As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' A check box cell's Value is an Object that can be Nothing on a new row, so code reading
    ''' X_CORRIGIR must allow for that.
    ''' </summary>
    Friend WithEvents X_CORRIGIR As System.Windows.Forms.DataGridViewCheckBoxColumn
    ''' <summary>
    ''' The item-level sets differ: the unsuffixed set has 14 columns and the _S set has 11, with
    ''' CD_SITUACAO_TRIBUTARIA, NR_SITTRIBUTARIA_ECF, DS_UNIDADE and DS_PRODUTO only unsuffixed and
    ''' DS_SITTRIBUTARIA only suffixed.
    ''' </summary>
    Friend WithEvents CD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_SITUACAO_TRIBUTARIA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_BASE_ICMS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AL_ICMS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_DESCONTO_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_ACRESCIMO_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_CANCELADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_SITTRIBUTARIA_ECF As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_UNIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_PRODUTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ITEM_S As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL_S As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_S As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO_S As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_S As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_SITTRIBUTARIA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_BASE_ICMS_S As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AL_ICMS_S As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_DESCONTO_ITEM_S As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_ACRESCIMO_ITEM_S As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_CANCELADO_S As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' Dim at class level is Private in Visual Basic, and the flag starts False for each new form
    ''' instance.
    ''' </summary>
    Dim X_Pesquisou As Boolean = False
    ''' <summary>
    ''' This starts as an empty string rather than Nothing, so members such as Length or Trim can be
    ''' called on it before it is assigned.
    ''' </summary>
    Private Nr_Linha_ECF_Selecionada As String = String.Empty
    ''' <summary>
    ''' The twelve code fields through Cod_Historico_Tarifa_TEF follow the same rule, and
    ''' String.IsNullOrEmpty treats their starting value and Nothing alike.
    ''' </summary>
    Private Codigo_Conta_CTB As String = String.Empty
    Private Codigo_Conta_CTB_Material As String = String.Empty
    Private Codigo_Conta_CTB_Servico As String = String.Empty
    Private Codigo_Hitorico As String = String.Empty
    Private Codigo_Conta_Corrente As String = String.Empty
    Private Codigo_Conta_Suprimento_CTB As String = String.Empty
    Private Codigo_Hitorico_Recebimento_TEF As String = String.Empty
    Private Codigo_Conta_Corrente_Recebimento_TEF As String = String.Empty
    Private Codigo_Conta_CTB_Recebimento_TEF As String = String.Empty
    Private Cod_Conta_Corrente_Tarifa_TEF As String = String.Empty
    Private Cod_Conta_Contabil_Tarifa_TEF As String = String.Empty
    Private Cod_Historico_Tarifa_TEF As String = String.Empty

    ''' <summary>
    ''' The control fields hold Nothing until InitializeComponent runs, so setup code that touches a
    ''' control belongs after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the components container throws.
        Try
            ' disposing is False on the finalizer path, and then the managed objects in components
            ' are left alone; components is Nothing when no container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This runs on both the explicit and the finalizer path and passes the same flag, so
            ' the base Form can choose what to release.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
