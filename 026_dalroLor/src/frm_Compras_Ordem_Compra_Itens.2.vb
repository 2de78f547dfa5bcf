' Declares this form's ADODB recordsets and parameter flags, all starting False, builds the
' designer controls on construction, and releases them on disposal.
Partial Public Class frm_Compras_Ordem_Compra_Itens
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    '
    'Variaveis relacionadas aos Recordsets
    '
    Private TbOrdemCompraItens As New ADODB.Recordset
    Private TbOrdemCompra_Total As New ADODB.Recordset
    Private TbPermissoes As New ADODB.Recordset
    '
    'Parametros
    '
    Private X_Verificar_Permissao_Quantidade As Boolean = False
    Private X_Usa_Grade_Tributaria As Boolean = False
    Private X_Sugerir_Valor_Compra_Fornecedor As Boolean = False
    Private X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    Private X_Obrigatorio_Centro_Custo As Boolean = False
    Private X_Detalhar_Abrir_Custos_Automaticamente_Itens_Ordem_Compra As Boolean = False

    ''' <summary>
    ''' Both arrays start with one slot at index 0 rather than Nothing, so element 0 can be indexed
    ''' before they are reassigned.
    ''' </summary>
    Private Vetor_Dados_Atual() As String = New String(0) {}
    Private Vetor_Dados_Anterior() As String = New String(0) {}

    ''' <summary>
    ''' Starts at -1, below any zero-based index.
    ''' </summary>
    Public indexMaterialAjusteManualImportadoArquivo As Integer = -1
    Public _importarItensArquivo As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures the base form is disposed even if disposing the components
        ' throws.
        Try
            ' Components are released only on an explicit Dispose (disposing True) and only when
            ' the container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
