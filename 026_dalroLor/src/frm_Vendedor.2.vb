' Declares this form's fields, constructor and disposal; the recordsets, arrays, browser and
' second form are all created along with the form itself.
Imports ADODB

Partial Public Class frm_Vendedor
    Inherits System.Windows.Forms.Form

#Region "Atributos"
    Private TbClientes As ADODB.Recordset = New ADODB.Recordset
    Private TbPermissoes As ADODB.Recordset = New ADODB.Recordset

    ''' <summary>
    ''' Each array starts with one element, at index 0.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    Private web As New System.Windows.Forms.WebBrowser

    Private frm_PesqInscricoes As New System.Windows.Forms.Form
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form is still disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer

End Class
