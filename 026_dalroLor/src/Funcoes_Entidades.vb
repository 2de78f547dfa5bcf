Imports System.Collections.Generic
Imports System.Windows.Forms

''' <summary>
''' The entity screens (clients...) open at the moment: each registers itself on Load and leaves the
''' list when it closes, so the open entity records can be managed from one place.
''' </summary>
Public Module Funcoes_Entidades

    Public Lista_Formularios_Entidades As New List(Of Form)

    ''' <summary>Adds the entity screen to the list of open entity screens, once; it is taken out on FormClosed.</summary>
    Public Sub Lista_Gerenciar_Entidades(ByVal Formulario As Form)
        If Lista_Formularios_Entidades.Contains(Formulario) Then Exit Sub
        Lista_Formularios_Entidades.Add(Formulario)
        AddHandler Formulario.FormClosed, Sub(sender As Object, e As FormClosedEventArgs) Lista_Formularios_Entidades.Remove(Formulario)
    End Sub

End Module
