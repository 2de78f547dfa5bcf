Imports System.Net
Imports System.Text
Imports Newtonsoft.Json

Namespace Global.Mivorio.ViaCep

    ''' <summary>
    ''' An address found by its postal code (CEP). The registration screens copy CEP, street,
    ''' district and complement from it; the CEP look-up reads city and UF.
    ''' </summary>
    Public Class Endereco
        <JsonProperty("cep")> Public Property CEP As String
        <JsonProperty("logradouro")> Public Property Logradouro As String
        <JsonProperty("complemento")> Public Property Complemento As String
        <JsonProperty("bairro")> Public Property Bairro As String
        <JsonProperty("localidade")> Public Property Localidade As String
        <JsonProperty("uf")> Public Property UF As String
        <JsonProperty("ibge")> Public Property IBGE As String
    End Class

    ''' <summary>
    ''' Client of the public ViaCEP service (GET {UrlBase}{cep}/json/). UrlBase is the service's own
    ''' address unless a run points it elsewhere.
    ''' </summary>
    Public NotInheritable Class ApiViaCep

        Public Shared Property UrlBase As String = "https://viacep.com.br/ws/"

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The address of the CEP (digits only are sent), or Nothing when the CEP has not 8 digits
        ''' or the service does not know it. Network failures are thrown to the caller.
        ''' </summary>
        Public Shared Function ConsultarEndereco(ByVal cep As String) As Endereco
            Dim digitos As String = New String((If(cep, "")).Where(Function(c) Char.IsDigit(c)).ToArray())
            If digitos.Length <> 8 Then Return Nothing

            Using cliente As New WebClient()
                cliente.Encoding = Encoding.UTF8
                Dim resposta As String = cliente.DownloadString(UrlBase.TrimEnd("/"c) & "/" & digitos & "/json/")
                If resposta.Contains("""erro""") Then Return Nothing
                Return JsonConvert.DeserializeObject(Of Endereco)(resposta)
            End Using
        End Function

    End Class

End Namespace
