''' <summary>
''' Customer data that frm_Importar_NFSe hands to frm_Clientes_Simplificado (ObterDadosCliente) to
''' register the customer of an imported service invoice.
''' </summary>
Public Class DadosClienteSimplificado
    Public Property Nome As String
    Public Property CnpjCpf As String
    Public Property InscricaoMunicipal As String
    Public Property Endereco As String
    Public Property EnderecoNumero As String
    Public Property Complemento As String
    Public Property Bairro As String
    Public Property Cep As String
    Public Property Email As String
End Class
