' Plain holder for one party's identification and address text. Every property is an unguarded
' auto-property that stays Nothing until assigned. Nothing here checks that only one of CNPJ and
' CPF is filled.
Namespace _Importar_NFe
    ''' <summary>
    ''' A party of the document (emit, dest) with its address (enderEmit, enderDest).
    ''' </summary>
    Public Class nEmitente
        Public Property CNPJ As String
        Public Property CPF As String
        Public Property IE As String
        Public Property xNome As String
        Public Property xFant As String
        Public Property xLgr As String
        Public Property nro As String
        Public Property xCpl As String
        Public Property xBairro As String
        Public Property cMun As String
        Public Property xMun As String
        Public Property UF As String
        Public Property CEP As String
        Public Property fone As String
        Public Property email As String
    End Class
End Namespace
