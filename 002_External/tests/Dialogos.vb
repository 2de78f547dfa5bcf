Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Closes every modal window (the error dialog, message boxes) that opens while it is alive,
''' keeping the text each one showed, so the library's dialogs do not wait for a user.
''' </summary>
Friend NotInheritable Class Fecha_Dialogos
    Implements IDisposable

    Private ReadOnly Relogio As New Timer With {.Interval = 30}
    Public ReadOnly Textos As New List(Of String)

    Public Sub New()
        AddHandler Relogio.Tick, AddressOf Relogio_Tick
        Relogio.Start()
    End Sub

    Private Sub Relogio_Tick(sender As Object, e As EventArgs)
        For Each Janela As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Janela.Modal AndAlso Janela.Visible Then
                Textos.Add(Texto_Janela(Janela))
                Janela.Close()
            End If
        Next
    End Sub

    Private Shared Function Texto_Janela(Janela As Form) As String
        ' A message box draws its text itself; the field that holds it is read instead.
        For Each Campo As FieldInfo In Janela.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic)
            If Campo.FieldType Is GetType(String) AndAlso Campo.Name.ToLowerInvariant().Contains("text") Then
                Dim Valor = CStr(Campo.GetValue(Janela))
                If Not String.IsNullOrEmpty(Valor) Then Return Valor
            End If
        Next
        Return String.Join(vbNewLine, Janela.Controls.Cast(Of Control).Select(Function(c) c.Text))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Relogio.Stop()
        Relogio.Dispose()
    End Sub
End Class
