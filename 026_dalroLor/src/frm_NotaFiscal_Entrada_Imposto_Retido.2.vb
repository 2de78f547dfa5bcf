' Declares the form's ADODB recordsets and string-array fields, builds its controls in the
' constructor, and releases its component container on disposal.
Imports ADODB
Partial Public Class frm_NotaFiscal_Entrada_Imposto_Retido
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer

    Dim TbNFEntradaItens As New ADODB.Recordset
    Dim TbNFEntrada_Total As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Upper bound 0 gives each array one element, initially Nothing.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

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
            ' Inside Finally, so the base form is disposed even if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
