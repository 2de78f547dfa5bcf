' Form state: two ADODB recordsets, one-element current and previous data arrays and a flag; the
' constructor builds the designer controls and Dispose releases them.
Partial Public Class frm_Orcamentos_Configuracoes
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    Private TbConfiguracao_Pedidos As New ADODB.Recordset
    Private TbPermissoes As New ADODB.Recordset

    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    Private validarFiliaisCarteiraPagamento As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In Finally, so the base form is disposed even if releasing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
