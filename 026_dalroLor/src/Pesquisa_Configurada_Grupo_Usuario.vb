''' <summary>
''' Pairs a form name with a user group code.
''' </summary>
Public Class Pesquisa_Configurada_Grupo_Usuario
   Public Formulario As String
   Public Grupo As Integer
End Class
