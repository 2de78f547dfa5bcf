Imports dalroLor

''' <summary>The text helpers the screens share for documents (Funcoes.Formata_CNPJ_CPF).</summary>
Public Class Funcoes_Texto_Tests

    ''' <summary>
    ''' A customer's CPF that comes already formatted, "123.456.789-09", is formatted again (as the MFD audit does before
    ''' it looks the customer up): it comes back as it was, not as an empty mask of separators.
    ''' </summary>
    <Fact>
    Public Sub Cpf_ja_formatado_volta_como_veio()
        Dim Formatado As String = Nothing
        Tela_Teste.Executar(Sub() Formatado = Funcoes.Formata_CNPJ_CPF(Nothing, "123.456.789-09"))
        Assert.Equal("123.456.789-09", Formatado)
    End Sub

End Class
