' Windows form that creates two ADODB recordsets when constructed, builds its controls through
' InitializeComponent, and releases its designer components before the base form on disposal.
Partial Public Class frm_Tipo_Documentos
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Private TbTipoDoc As New ADODB.Recordset
    Private TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Upper bound 0 gives each array one element until resized.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    Private validarFiliaisCarteiraPagamento As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In Finally, so the base form is disposed even if components.Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
