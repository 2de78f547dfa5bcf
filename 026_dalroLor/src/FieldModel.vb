''' <summary>
''' Holds one form field's label, size, lookup links, styling and current value as public fields,
''' which PageDefaulModel fills through object initializers and serializes to JSON. Members left
''' unset keep the defaults declared here. Disabled is a String, so its default True is stored as
''' the text True.
''' </summary>
Public Class FieldModel
    Public Name As String
    Public DisplayLabel As String
    Public NumeroColunasLabel As Integer = 3
    Public MaxLength As Integer
    Public DisplayWidth As Integer = 10
    Public NumeroColunas As Integer
    Public DisplayWidthColHtml As Integer = 30
    <Newtonsoft.Json.JsonProperty("DataType")>
    Public DataType As String
    Public TipoControle As String
    Public LinkLookupDataSetNome As String
    Public LinkLookupKeyFields As String
    Public LinkKeyFields As String
    Public LinkLookupResultField As String
    Public Hint As String
    Public Alignment As String
    Public Visible As Boolean = True
    Public Disabled As String = True
    Public NtcLinkEdit As Boolean = True
    Public Oculto As Boolean = False
    Public InputType As String
    Public BoldStyle As String
    Public AlignTH As String
    Public ControlClass As String
    Public DMClassName As String
    Public Valor As String
    Public ValorLookup As String
    Public Required As Boolean = True
    Public NtcEdit As Boolean?
End Class
