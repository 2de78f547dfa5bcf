Imports dalroLor

''' <summary>
''' The settlement template (Modelo_Baixa_Titulos) as it splits a title's balance across its items.
''' </summary>
Public Class Modelo_Baixa_Titulos_Tests

    ''' <summary>
    ''' A template whose items take 60%, 50% and 20% settles a balance of 100: the second item is cut to the 40 that
    ''' is left and the third takes nothing, so no item is settled with a negative amount.
    ''' </summary>
    <Fact>
    Public Sub Itens_acima_de_100_por_cento_nao_baixam_valor_negativo()
        Dim Modelo As New Modelo_Baixa_Titulos With {
            .Itens = New List(Of Modelo_Baixa_Titulo_Itens) From {
                New Modelo_Baixa_Titulo_Itens With {.Nr_Percentual = 60},
                New Modelo_Baixa_Titulo_Itens With {.Nr_Percentual = 50},
                New Modelo_Baixa_Titulo_Itens With {.Nr_Percentual = 20}}}

        Modelo.calcularPrBaixa(100)

        Assert.Equal({60.0, 40.0, 0.0}, Modelo.Itens.Select(Function(Item) Item.Vl_ABaixar).ToArray())
    End Sub

End Class
