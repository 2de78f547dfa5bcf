Imports System.Linq

Namespace Global.nMivorio.TabOrder

    ''' <summary>
    ''' Sets the Tab key order of a form's (or a container's) fields from where they stand on the
    ''' screen. The screens create one in their Load with Me and call SetTabOrder once.
    ''' </summary>
    Public Class TabOrderManager

        ''' <summary>
        ''' None leaves the designer's order. AcrossFirst goes row by row, left to right; DownFirst
        ''' goes column by column, top to bottom.
        ''' </summary>
        Public Enum TabScheme
            None = 0
            AcrossFirst = 1
            DownFirst = 2
        End Enum

        Private ReadOnly _container As Control

        Public Sub New(ByVal container As Control)
            _container = container
        End Sub

        ''' <summary>
        ''' Numbers the TabIndex of every control, inside each container apart, in the scheme's
        ''' order. A whole form in row order is what Mivorio.FormBase.TabOrder already does.
        ''' </summary>
        Public Sub SetTabOrder(ByVal scheme As TabScheme)
            If scheme = TabScheme.None OrElse _container Is Nothing Then Exit Sub

            If scheme = TabScheme.AcrossFirst AndAlso TypeOf _container Is Form Then
                Dim ordem As New Mivorio.FormBase.TabOrder(DirectCast(_container, Form))
                Exit Sub
            End If

            Ordenar(_container, scheme)
        End Sub

        Private Sub Ordenar(ByVal pai As Control, ByVal scheme As TabScheme)
            Dim filhos = pai.Controls.Cast(Of Control)()
            Dim ordenados As List(Of Control)

            If scheme = TabScheme.DownFirst Then
                ordenados = filhos.OrderBy(Function(c) c.Left).ThenBy(Function(c) c.Top).ToList()
            Else
                ordenados = filhos.OrderBy(Function(c) c.Top).ThenBy(Function(c) c.Left).ToList()
            End If

            For i As Integer = 0 To ordenados.Count - 1
                ordenados(i).TabIndex = i
                If ordenados(i).Controls.Count > 0 Then Ordenar(ordenados(i), scheme)
            Next
        End Sub

    End Class

End Namespace
