' Declares a Windows Forms form whose grid columns cover order-level fields (customer city,
' seller, dates, weights, totals) and item-level fields (material, dimensions, quantities,
' balances, unit and net values), together with state flags and a database context from the
' imported namespace. The constructor runs InitializeComponent before anything else. Dispose
' releases the component container and then always hands off to the base form.
Imports Mivorio.Empresarial.BD

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_PesqPedidos
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The column fields are declared WithEvents so handlers can attach to them with Handles
    ''' clauses, and each holds Nothing until it is assigned.
    ''' </summary>
    Friend WithEvents DS_CIDADE_ENTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_VENDEDOR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_ENTREGA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HR_ENTREGA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_VALIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_IMPOSTOS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_CARREGAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ORDEM_COMPRA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ORDEM_CARGA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS_INTERNA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CLASSIFICACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CLASSIFICACAO_ENTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_PESO_BRUTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_PESO_LIQUIDO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_DESCONTO_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_LIQUIDO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_VENDEDOR_INDICADOR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_VENDEDOR_INDICADOR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_ORIGEM_PEDIDO As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' These two are checkbox columns, so their cells hold Boolean-style values rather than text,
    ''' unlike every other column declared here.
    ''' </summary>
    Friend WithEvents col_X_FINALIZACAO As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents col_X_PERDIDO As System.Windows.Forms.DataGridViewCheckBoxColumn
    ''' <summary>
    ''' The columns from here on carry per-item fields (code, material, dimensions, quantities,
    ''' prices), as opposed to the order-level columns above.
    ''' </summary>
    Friend WithEvents CD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MARCA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_IDENTIFICACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_ENTREGA_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_LARGURA_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ALTURA_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MODELO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_FATURADA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_SALDO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_ATUAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_DESCONTO_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_LIQUIDO_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn

    Private X_Exibir_Perdidos As Boolean = False
    Private Filtro_Importacao As String = ""

    ''' <summary>
    ''' Typed Object rather than Boolean, so it holds a boxed True and any test on it is resolved at
    ''' run time through late binding.
    ''' </summary>
    Private First_Select As Object = True


#Region "Propriedades"

    ''' <summary>
    ''' Stays Nothing until assigned, so any code that uses it must assign it first or handle
    ''' Nothing.
    ''' </summary>
    Dim _contexto As BancoContexto

    ''' <summary>
    ''' Despite their prefixes, these two fields are plain String fields, not controls.
    ''' </summary>
    Private txt_Pedido As String
    Private lbl_Pedido As String
    Private X_Pesquisou As Boolean = False

    ''' <summary>
    ''' Starts True, unlike the other Boolean flags in this class, which start False.
    ''' </summary>
    Private X_Validar_Saldo_Importacao As Boolean = True

#End Region

#Region "Eventos"

#End Region

    ''' <summary>
    ''' Any setup added to this constructor belongs after InitializeComponent, so that it sees the
    ''' form's initialized controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if disposing the components throws.
        Try
            ' Components are released only on an explicit Dispose, where disposing is True, and
            ' only when the container exists. On the finalizer path, managed objects are left
            ' alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
