Imports dalroLor

''' <summary>The advance's operation dialog of the settlement (frmAcertoFinanceiroPesquisaOperacaoAdiantamento).</summary>
Public Class Acerto_Financeiro_Operacao_Adiantamento_Tests

    ''' <summary>
    ''' Letters typed in the operation field are no operation of the batch: leaving the field clears the operation's
    ''' name, and no error escapes the field's check.
    ''' </summary>
    <Fact>
    Public Sub Operacao_com_letras_nao_e_do_lote()
        Dim Nome As String = Nothing
        Tela_Teste.Executar(
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frmAcertoFinanceiroPesquisaOperacaoAdiantamento)()
                    Achar(Of Label)(Tela, "lblOperacaoOrigem").Text = "ADIANTAMENTO"
                    Tela_Teste.Sair_Do_Campo(Achar(Of TextBox)(Tela, "txtOperacaoOrigem"), "ABC")
                    Nome = Achar(Of Label)(Tela, "lblOperacaoOrigem").Text
                End Using
            End Sub)
        Assert.Equal("", Nome)
    End Sub

End Class
