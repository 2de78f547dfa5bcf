' Declares the fields and startup code for a Windows Forms screen with a tab control, two grids, a
' button, and text and button columns for items, materials, quantities and lots. The constructor
' builds every control through InitializeComponent. Dispose releases the designer's component
' container before the base form disposal runs. The DataSet, strings and Boolean flags declared
' here last for the form's lifetime and are shared by all of its members.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Ordem_Producao_Controle_Lotes
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if releasing the container throws, so the
        ' form's own handle is still freed.
        Try
            ' disposing is False when called from a finalizer, where managed objects must not be
            ' touched, and components stays Nothing when the designer placed no non-visual
            ' components.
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
    ''' WithEvents lets methods attach to these controls' events through Handles clauses, and each
    ''' field is Nothing until InitializeComponent assigns it.
    ''' </summary>
    Friend WithEvents cmd_Calcular As System.Windows.Forms.Button
    Friend WithEvents tab_Principal As System.Windows.Forms.TabControl
    Friend WithEvents tab_Produtos_Consumidos As System.Windows.Forms.TabPage
    Friend WithEvents dgv_Pesquisa As System.Windows.Forms.DataGridView
    Friend WithEvents dgv_Produtos_Consumir As System.Windows.Forms.DataGridView
    Friend WithEvents CD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_LOTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_LOTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_LOTE_ANTERIOR As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' A button column draws one clickable button per row, and its clicks arrive through the owning
    ''' grid's cell click events rather than through a button Click event.
    ''' </summary>
    Friend WithEvents btnPesquisarProduzir As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents btnNovoProduzir As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents CD_ITEM_CONSUMO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL_CONSUMO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL_CONSUMO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_CONSUMO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_LOTE_CONSUMO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_LOTE_CONSUMO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnPesquisarConsumir As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents CD_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_CUSTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_USADO_PRODUCAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_TABELA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_REGRA_TABELA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ALMOXARIFADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ITEM_PRODUZIDO As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' This field is created when the form is constructed, before the constructor body runs, so it
    ''' is never Nothing inside the class.
    ''' </summary>
    Dim Ds_Produtos_Consumidos As New DataSet
    ''' <summary>
    ''' These strings start as Nothing and the Boolean flags start as False until some code assigns
    ''' them.
    ''' </summary>
    Dim CampoQuantidade As String
    Dim CampoCodigoLancamento As String
    Dim X_Gravar_OBS_Item_Ordem_Producao As Boolean
    Dim X_Usa_Controle_Almoxarifado As Boolean
    Dim CodigoLancamento As String
    Dim X_Validar_Estoque_Consumo As Boolean
    Dim X_Finaliza_Ordem_Producao As Boolean

    ''' <summary>
    ''' InitializeComponent must run first, because every WithEvents control field is Nothing until
    ''' it does.
    ''' </summary>
    Public Sub New()

        ' Chamada necessária ao designer.
        InitializeComponent()

        ' Adicione quaisquer inicializações após a chamada a InitializeComponent().

    End Sub

    Dim NomeTabela As String
    ''' <summary>
    ''' Setting these to False explicitly matches the Boolean default.
    ''' </summary>
    Dim X_Individual As Boolean = False
    Dim X_Rapido As Boolean = False

End Class
