''' <summary>
''' Plain record of one fiscal document's fields, all public and mutable, with no logic; its two
''' status codes differ in type, one string and one integer.
''' </summary>
Public Class DadosNotaFiscal
    Public ChaveMivorioTributario As Integer
    Public DataEmissao As Date
    Public CancelamentoNfse As Boolean
    Public NumeroDocumento As String
    Public CodigoFilial As Integer
    Public CodigoStatusNfe As String
    Public ChaveNota As String
    Public TipoNfe As Integer
    Public CodigoCliente As Integer
    Public Protocolo As String
    Public CodigoStatusNfse As Integer
    Public Status As Integer
    Public CodigoSerie As Integer
End Class
