Imports System.ComponentModel
Imports System.Runtime.CompilerServices

Namespace Global.calviFen.Tools

    ''' <summary>
    ''' Text of an enum value's Description attribute, or its name when it has none. Called on a
    ''' String (texto.GetDescription(valor)); the text it is called on is not read.
    ''' </summary>
    Public Module EnumDescricao

        <Extension()>
        Public Function GetDescription(texto As String, valor As [Enum]) As String
            Dim campo = valor.GetType().GetField(valor.ToString())
            If campo Is Nothing Then Return valor.ToString()
            Dim atributo = CType(Attribute.GetCustomAttribute(campo, GetType(DescriptionAttribute)), DescriptionAttribute)
            Return If(atributo Is Nothing, valor.ToString(), atributo.Description)
        End Function

    End Module

End Namespace
