''' <summary>
''' Holds carrier, vehicle and cargo details as plain public string fields, with no serialization
''' attributes, defaults or checks.
''' </summary>
Public Class TransportadorProdutor

    Public nrCNPJ As String

    Public nome As String

    Public endereco As String

    Public municipio As String

    Public bairro As String

    Public numero As String

    Public ufTransportador As String

    Public placaVeiculo As String

    Public ufVeiculo As String

    Public marca As String

    ''' <summary>
    ''' Weights and volume are kept as text, and nothing here parses or validates them.
    ''' </summary>
    Public pesoLiquido As String

    Public pesoBruto As String

    Public volume As String

    Public especie As String

End Class
