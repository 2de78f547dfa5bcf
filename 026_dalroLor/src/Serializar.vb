Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' Saves an object (a screen's settings list) to an XML file and reads it back.
''' </summary>
Public Class Serializar

    Public Sub Serializar_Objeto_Arquivo(Of T)(ByVal Objeto As T, ByVal Arquivo As String)
        Using Fluxo As New StreamWriter(Arquivo, False)
            Dim Serializador As New XmlSerializer(GetType(T))
            Serializador.Serialize(Fluxo, Objeto)
        End Using
    End Sub

    ''' <summary>The object read from the file, of the type of Modelo.</summary>
    Public Function Deserializar_Objeto_Arquivo(Of T)(ByVal Arquivo As String, ByVal Modelo As T) As T
        Using Fluxo As New StreamReader(Arquivo)
            Dim Serializador As New XmlSerializer(GetType(T))
            Return DirectCast(Serializador.Deserialize(Fluxo), T)
        End Using
    End Function
End Class
