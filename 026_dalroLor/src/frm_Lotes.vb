' Designer part of the lot form: it disposes the component container and holds form-level state,
' namely two ADO recordsets, a detail string, a company-type code and two string arrays.
Imports ADODB
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Lotes
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so the base form is disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txt_PesoLiquidoUnitario As TextBox

    Dim TbLotes As New ADODB.Recordset
    Dim TbPermissoes As New ADODB.Recordset
    Dim frm_Detalhamento As String

    Dim Cod_Tipo_Empresa As Long

    ''' <summary>
    ''' A bound of 0 gives each array one element, at index 0.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
