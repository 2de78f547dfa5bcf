Imports dalroLor

''' <summary>
''' The ST unit price worked back to the unit price (ValorUnitarioSt), as the quote, order and invoice item screens
''' call it when their ST unit price box is left.
''' </summary>
Public Class Valor_Unitario_St_Tests

    ''' <summary>
    ''' The user empties the ST unit price box: the breakdown label is cleared and the unit price left as it was,
    ''' instead of the empty text failing to convert.
    ''' </summary>
    <Fact>
    Public Sub Preco_st_apagado_limpa_o_detalhamento()
        Dim Detalhe As String = Nothing
        Dim Unitario As String = Nothing
        Tela_Teste.Executar(
            Sub()
                Dim Rotulo As New Label With {.Text = "Valor Unitário: R$: 100,00 + ICMS ST / IPI R$: 22,8000 + Valor FCP ST: R$: 0,00"}
                Dim Preco As New TextBox With {.Text = "100,00"}
                Dim Preco_St As New TextBox With {.Text = ""}
                Dim Validar As Action = Sub()
                                        End Sub
                Dim Calculo As New ValorUnitarioSt()
                Calculo.callAtualizarValorUnitarioSt(New CamposCalculoValorUnitarioSt, Preco, Rotulo, Validar, Preco_St, 0D, 0D, 0, 0)
                Detalhe = Rotulo.Text
                Unitario = Preco.Text
            End Sub)
        Assert.Equal("", Detalhe)
        Assert.Equal("100,00", Unitario)
    End Sub

End Class
