' Declares the fields, constructor and disposal of a Windows Forms form. The fields are grid
' column controls held WithEvents, plus private state that starts as empty strings, False flags,
' zero, a new DataSet and an OleDbDataAdapter that starts as Nothing. The constructor builds the
' designer layout through InitializeComponent. Dispose releases the designer's component container
' before handing off to the base form.
Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_PesqNotas_Faturamento
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The column fields are Friend and WithEvents, so code in the same assembly can reach them and
    ''' Handles clauses can bind to their events. Because they are WithEvents, reassigning a field
    ''' moves those handlers to the new column object.
    ''' </summary>
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Friend WithEvents DS_STATUS_DEVOLUCAO As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_DEVOLUCAO As DataGridViewTextBoxColumn
    ''' <summary>
    ''' This and X_IMPORTAR_NF are the only check box columns declared here; every other column is a
    ''' text box column.
    ''' </summary>
    Friend WithEvents X_IMPORTAR As DataGridViewCheckBoxColumn
    Friend WithEvents CD_ID_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_ITEM_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_MARCA As DataGridViewTextBoxColumn
    Friend WithEvents CD_IDENTIFICACAO_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_CME As DataGridViewTextBoxColumn
    Friend WithEvents DS_CME As DataGridViewTextBoxColumn
    Friend WithEvents DS_INFO_ADICIONAL_NFE As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_IMPORTAR_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_FATURADA_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_DEVOLVIDA_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_SALDO_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_LANCAMENTO_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents X_IMPORTAR_NF As DataGridViewCheckBoxColumn
    Friend WithEvents CD_LANCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_FILIAL As DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO As DataGridViewTextBoxColumn
    Friend WithEvents NR_NUMERO_NFSE As DataGridViewTextBoxColumn
    Friend WithEvents NR_SERIE_DANFE As DataGridViewTextBoxColumn
    Friend WithEvents CD_STATUS As DataGridViewTextBoxColumn
    Friend WithEvents DS_STATUS As DataGridViewTextBoxColumn
    Friend WithEvents CD_STATUS_INTEGRACAO_MIVORIO As DataGridViewTextBoxColumn
    Friend WithEvents CD_CHAVE_MIVORIO_TRIBUTARIO As DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO As DataGridViewTextBoxColumn
    Friend WithEvents DS_CLIENTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_FANTASIA_CLIENTE As DataGridViewTextBoxColumn
    Friend WithEvents NR_CPFCNPJ_CLIENTE As DataGridViewTextBoxColumn
    Friend WithEvents NR_IE_CLIENTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_CIDADE_CLIENTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_UF_CLIENTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_STATUS_NFE_RETORNO As DataGridViewTextBoxColumn
    Friend WithEvents DS_CLASSIFICACAO_ENTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents NR_PESO_BRUTO As DataGridViewTextBoxColumn
    Friend WithEvents NR_PESO_LIQUIDO As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents CD_SERIE_NF As DataGridViewTextBoxColumn
    Friend WithEvents DS_SERIE_NF As DataGridViewTextBoxColumn
    Friend WithEvents X_ARMAZENOU_QDRIVE As DataGridViewTextBoxColumn
    Friend WithEvents DT_ENTREGA As DataGridViewTextBoxColumn
    Friend WithEvents CD_EMPRESA As DataGridViewTextBoxColumn
    Friend WithEvents CD_CLIENTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_ESPECIE As DataGridViewTextBoxColumn

    ''' <summary>
    ''' This starts as an empty string rather than Nothing, so it can be concatenated or compared
    ''' before anything assigns it.
    ''' </summary>
    Private Filtro_Importacao As String = ""
    ''' <summary>
    ''' The DataSet is created together with the form, so it already exists before any fill.
    ''' Dt_Adapter_Itens, by contrast, stays Nothing until it is assigned, and calling it before
    ''' then would throw.
    ''' </summary>
    Private Ds_Pesquisa_Itens As New DataSet
    Private Dt_Adapter_Itens As OleDbDataAdapter

    Private Filtro_CFOP_Dados_Automatico As String = ""

    ''' <summary>
    ''' Each of these flags starts False for every new instance of the form.
    ''' </summary>
    Private X_Pesquisou As Boolean = False
    Private X_Devolucao As Boolean = False
    Private X_Simples_Remessa As Boolean = False

    Private X_Pesquisa_Nome_Digitado As Boolean = False
    Private X_Entrega_Futura As Boolean = False

    ''' <summary>
    ''' This starts at zero for every new instance of the form.
    ''' </summary>
    Private nrDecimaisQtd As Integer = 0

    ''' <summary>
    ''' InitializeComponent must run before anything touches the controls, because the column fields
    ''' stay Nothing until they are assigned.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure MyBase.Dispose still runs if disposing the container throws, so
        ' the form's own resources are released either way.
        Try
            ' Managed components are released only on an explicit Dispose call, when disposing is
            ' True. The Nothing check is needed because components starts as Nothing and may never
            ' be assigned.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
