' Designer-generated partial form that creates two ADODB recordsets with the form, holds four
' string fields and two one-element string arrays, and frees its component container on disposal.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Avaliacao_Mercado
    Inherits System.Windows.Forms.Form

    Private TbAvaliacao As ADODB.Recordset = New ADODB.Recordset
    Private TbPermissoes As ADODB.Recordset = New ADODB.Recordset
    Private Vl_Margem_Custo_Medio As String = String.Empty
    Private Vl_Margem_Maior As String = String.Empty
    Private Vl_Margem_Menor As String = String.Empty
    Private Posicao As String = String.Empty

    ''' <summary>
    ''' Upper bound 0 gives each array one element, Nothing until assigned or resized.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are disposed only on explicit disposal and only if the container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form is disposed even if component disposal throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

End Class
