Imports dalroLor

''' <summary>The NFS-e helpers that read a city's reply after an NFS-e is issued (Funcoes.ObterNumeroRetornoNfse).</summary>
Public Class Funcoes_Nfse_Tests

    ''' <summary>
    ''' The user issues an NFS-e and the city's reply carries its number in ns2:Numero beside a CODIGO_MUNICIPIO field:
    ''' the number 42 is read from the reply (a field whose name only holds "COD" is not taken for the COD tag).
    ''' </summary>
    <Fact>
    Public Sub Numero_da_nfse_e_lido_com_campo_de_codigo_na_resposta()
        Dim Numero As String = Nothing
        Tela_Teste.Executar(Sub() Numero = Funcoes.ObterNumeroRetornoNfse("<ns2:Nfse><CODIGO_MUNICIPIO>4115200</CODIGO_MUNICIPIO><ns2:Numero>42</ns2:Numero></ns2:Nfse>"))
        Assert.Equal("42", Numero)
    End Sub

End Class
