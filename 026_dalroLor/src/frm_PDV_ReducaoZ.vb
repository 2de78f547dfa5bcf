' Designer-side part of a Windows form that declares two ADODB recordsets, an item code and two
' string arrays for the class's other members, and disposes designer components when the form
' closes.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_PDV_ReducaoZ
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private TbRecibo As New ADODB.Recordset
    Private TbPermissoes As New ADODB.Recordset
    Private Cd_Item As Long
    ''' <summary>
    ''' Declared with upper bound 0, so each array starts with exactly one empty slot.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally guarantees the base Dispose still runs even if disposing components throws.
        Try
            ' Components are released only on explicit disposal, and are skipped when the designer
            ' never created the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
