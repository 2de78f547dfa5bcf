' Declares the state of a tabbed Windows Forms form that works with grids and charts. The form
' holds an ADODB recordset, an ArrayList, four panel objects, a set of filter strings that start
' empty, references to grid, tab and chart controls, lists of string and double arrays, and shared
' caption and prefix strings. Fields with initializers are ready before the constructor body runs.
' The panel, chart, tab and list fields stay Nothing until other code assigns them. Dispose
' releases the components container before handing over to the base form.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Painel_Gerencial
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Friend WithEvents btn_ImprimirRankingVendedores As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Created with each form instance, but a new ADODB.Recordset is closed and holds no rows until
    ''' it is opened.
    ''' </summary>
    Private TbPermissoes As ADODB.Recordset = New ADODB.Recordset()
    Private Abas As System.Collections.ArrayList = New System.Collections.ArrayList()
    Private painelFaturamento As Painel_Faturamento
    Private painelFinanceiro As Painel_Financeiro
    Private painelCompras As Painel_Compras
    Private painelEstoque As Painel_Estoque
    ''' <summary>
    ''' All filters start as String.Empty rather than Nothing, so an unset filter reads as empty
    ''' text.
    ''' </summary>
    Private Filtro As String = String.Empty
    Private FiltroEmAbertoNaoVencido As String = String.Empty
    Private FiltroEmAbertoVencidos As String = String.Empty
    Private FiltroBaixados As String = String.Empty
    Private FiltroReceber As String = String.Empty
    Private FiltroPagar As String = String.Empty
    Private FiltroPagarPagos As String = String.Empty
    Private FiltroPagarEmAbertoNaoVencidos As String = String.Empty
    Private FiltroPagarEmAbertoVencidos As String = String.Empty
    Private FiltroPagarAPagar As String = String.Empty
    Private FiltroCompras As String = String.Empty
    Private Localizacao As Integer = 0
    ''' <summary>
    ''' Unlike the other control fields, this grid is instantiated with the form. The tabPage,
    ''' tabControl, groupBox, panel, chart and chartArea fields stay Nothing until they are
    ''' assigned.
    ''' </summary>
    Private dataGridView As System.Windows.Forms.DataGridView = New System.Windows.Forms.DataGridView()
    Private tabPage As System.Windows.Forms.TabPage
    Private tabControl As System.Windows.Forms.TabControl
    Private groupBox As System.Windows.Forms.GroupBox
    Private panel As System.Windows.Forms.Panel
    Private chart As System.Windows.Forms.DataVisualization.Charting.Chart
    Private chartArea As System.Windows.Forms.DataVisualization.Charting.ChartArea
    ''' <summary>
    ''' These four lists start as Nothing, so calling Add on one before it is created throws a
    ''' NullReferenceException.
    ''' </summary>
    Private Linha_Grid As System.Collections.Generic.List(Of String())
    Private Eixo_Y As System.Collections.Generic.List(Of Double())
    Private Eixo_Y2 As System.Collections.Generic.List(Of Double())
    Private Eixo_X As System.Collections.Generic.List(Of String())
    Private X_Maior_Valor As Boolean = False
    Private _contexto As Mivorio.Empresarial.BD.BancoContexto

    ''' <summary>
    ''' Shared, so one copy of each caption and prefix string serves every instance of the form.
    ''' </summary>
    Private Shared DS_GROUP_BOX As String = "gb"
    Private Shared DS_DATA_GRID_VIEW As String = "dgv"
    Private Shared DS_PANEL As String = "panel"
    Private Shared DS_TAB_PAGE As String = "tabPage"
    Private Shared DS_ABA_FATURAMENTO As String = "Faturamento"
    Private Shared DS_ABA_FINANCEIRO As String = "Financeiro"
    Private Shared DS_ABA_ESTOQUE As String = "Estoque"
    Private Shared DS_ABA_COMPRAS As String = "Compras"
    Private Shared DS_GB_CLIENTE As String = "Clientes"
    Private Shared DS_GB_PRODUTO As String = "Produtos"
    Private Shared DS_GB_PRAZOAVISTA As String = "A Prazo/A Vista"
    Private Shared DS_GB_FORMAPGTO As String = "A Prazo/Formas de Pagamento"
    Private Shared DS_GB_PERIODO As String = "Período"
    Private Shared DS_GB_ESTADO As String = "Estados"
    Private Shared DS_GB_CIDADES As String = "Cidades"
    Private Shared DS_GB_VENDEDORES As String = "Vendedores"
    Private Shared DS_GB_CONTASAPAGAR As String = "Contas A Pagar"
    Private Shared DS_GB_CONTASARECEBER As String = "Contas A Receber"
    Private Shared DS_GB_PRAZOMEDIOPAGAMENTO As String = "Prazo Médio de Pagamento Compras"
    Private Shared DS_GB_PRAZOMEDIORECEBIMENTO As String = "Prazo Médio de Recebimento Vendas"
    Private Shared DS_GB_BOLETOSEMITIDOS As String = "Total de Boletos Emitidos"
    Private Shared DS_GB_CHEQUESRECEBIDOS As String = "Total de Cheques Recebidos"
    Private Shared DS_GB_CHEQUESEMITIDOS As String = "Total de Cheques Emitidos"
    Private Shared DS_GB_FORNECEDOR_MAIS_COMPRAS As String = "Fornecedor com Mais Compras"
    Private Shared DS_GB_PRODUTOS_MAIS_COMPRAS As String = "Produtos com Mais Compras"
    Private Shared DS_GB_COMPRAS_PERIODO As String = "Compras do Período"
    Private Shared DS_GB_MAIOR_QUANTIDADE_ESTOQUE As String = "Maior Quantidade em Estoque"
    Private Shared DS_GB_MAIOR_VALOR_ESTOQUE As String = "Maior Valor em Estoque"
    Private Shared DS_GB_PRAZO_MEDIO_ESTOCAGEM As String = "Prazo Médio de Estocagem"

    ''' <summary>
    ''' InitializeComponent runs after the field initializers, so the recordset, ArrayList and grid
    ''' already exist when it executes.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes MyBase.Dispose run even if disposing the components container throws.
        Try
            ' The components container is disposed only on an explicit Dispose call with disposing
            ' True, and only when it was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
