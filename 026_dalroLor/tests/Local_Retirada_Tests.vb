Imports dalroLor

''' <summary>
''' The pickup-location code box of the invoice screen (FuncoesGenericasLocalRetirada), as its Validating checks what
''' the user typed.
''' </summary>
Public Class Local_Retirada_Tests

    ''' <summary>
    ''' The user types "1A" in the pickup-location code box and leaves it: the box is cleared and marked
    ''' "Código de Local de Retirada Inexistente", as for an unknown code, and nothing escapes the check.
    ''' </summary>
    <Fact>
    Public Sub Codigo_que_nao_e_numero_e_marcado_como_inexistente()
        Dim Texto As String = Nothing, Erro As String = Nothing
        Dim Mensagens = Tela_Teste.Na_Filial("local_retirada", "SELECT 1", AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Dim Caixa As New TextBox With {.Text = "1A"}
                Dim Rotulo As New Label With {.Text = "DEPÓSITO CENTRAL"}
                Call New FuncoesGenericasLocalRetirada().ValidarEnderecoEntrega(Caixa, Rotulo, 1)
                Texto = Caixa.Text
                Erro = Tela_Teste.Erros_Principal().GetError(Caixa)
                Caixa.Dispose()
                Rotulo.Dispose()
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal("", Texto)
        Assert.Equal("Código de Local de Retirada Inexistente", Erro)
    End Sub

End Class
