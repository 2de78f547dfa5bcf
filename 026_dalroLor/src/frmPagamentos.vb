''' <summary>
''' Builds its controls via InitializeComponent, leaves loading to the base form, and does nothing
''' on close.
''' </summary>
Public Class frmPagamentos

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
    End Sub

    Private Sub FrmPagamentos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
    End Sub
End Class
