' Part of a Windows form class that holds the form's per-instance state (ADODB recordsets, a
' DataSet with its BindingSource, flags and codes), builds its controls in the constructor and
' releases its component container on disposal.
Imports ADODB
Imports System.ComponentModel

Partial Public Class frm_Custos_Desdobramentos
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    Public Codigo_Lancamento As String = ""
    ''' <summary>
    ''' Public, so callers can set these after construction; both start as empty strings.
    ''' </summary>
    Public Codigo_Entidade As String = ""
    ''' <summary>
    ''' Each form instance creates its own unopened recordset objects when its fields are
    ''' initialized.
    ''' </summary>
    Dim TbDesdobramento As ADODB.Recordset = New ADODB.Recordset
    Dim TbDesdobramentoTotal As ADODB.Recordset = New ADODB.Recordset
    Dim TbPermissoes As ADODB.Recordset = New ADODB.Recordset
    Dim frm_Detalhamento As String = ""
    Dim Cod_Lancamento_Vinculado As String = ""
    Dim X_Deduzir_Desconto_Custo_CR As Boolean = False
    Dim X_Deduzir_Desconto_Custo_CP As Boolean = False
    Dim deduzirDescontoCustoNotaVenda As Boolean = False
    Dim deduzirDescontoCustoOutrasNotas As Boolean = False
    Dim X_Sugerir_Data_Lancamento As Boolean = False
    Dim X_Desdobramento_Custo_Obrigatorio As Boolean = False
    ''' <summary>
    ''' Starts at two decimal places.
    ''' </summary>
    Dim Numero_Casas_Decimais_PrCusto As Integer = 2
    Dim Cod_Veiculo As String = ""
    Dim Desc_Veiculo As String = ""
    Dim Cod_Obra As String = ""
    Dim Desc_Obra As String = ""
    Dim frm_Nome_Anterior As String = ""
    Dim Ds_Desdoramento As New DataSet
    Dim Bs_Desdoramento As New BindingSource
    Dim X_Sugerir_Data_Lancamento_Desdobro_Igual_Lcto_Origem As Boolean = False
    ''' <summary>
    ''' Declared with upper bound 0, so each array holds one element until resized.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String
    Private _isFecharFormulario As Boolean = False
    Private codigoEntrada As Int32 = 0
    Private _percentualCustoArmazenado As Decimal = 0

    ''' <summary>
    ''' InitializeComponent runs first, so designer-built controls exist before any other code
    ''' touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The component container is released only on explicit disposal, not on the finalizer
            ' path.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sitting in Finally, the base disposal still runs if releasing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
