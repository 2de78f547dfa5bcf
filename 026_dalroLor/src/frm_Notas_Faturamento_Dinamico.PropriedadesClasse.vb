Imports System.Reflection

Partial Public Class frm_Notas_Faturamento_Dinamico
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The fields of this screen by name with their current values, handed to the grouped-invoicing
    ''' service so it reads the screen's settings (software, environment, municipality...).
    ''' </summary>
    Private Function ObterPropriedadesClasse() As Dictionary(Of String, Object)
        Dim propriedades As New Dictionary(Of String, Object)
        For Each campo As FieldInfo In Me.GetType().GetFields(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
            propriedades(campo.Name) = campo.GetValue(Me)
        Next
        Return propriedades
    End Function

End Class
