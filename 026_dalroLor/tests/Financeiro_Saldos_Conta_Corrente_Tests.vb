Imports dalroLor

''' <summary>The account balances screen (frm_Financeiro_Saldos_Conta_Corrente) as its designer builds it, with the main window built.</summary>
Public Class Financeiro_Saldos_Conta_Corrente_Tests

    ''' <summary>
    ''' The accounts 3 and 7 chosen together ("3;7", as the account search writes a multiple choice) stay in the account
    ''' field when it is left, unmarked, for the balances search.
    ''' </summary>
    <Fact>
    Public Sub Lista_de_contas_fica_no_campo()
        Dim Texto As String = Nothing, Erro As String = Nothing
        Tela_Teste.Executar(
            Sub()
                Dim Erros = Tela_Teste.Principal_Sem_Login()
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Saldos_Conta_Corrente)()
                    Dim Campo = Tela_Teste.Achar(Of TextBox)(Tela, "txt_Conta_Corrente")
                    Tela_Teste.Sair_Do_Campo(Campo, "3;7")
                    Texto = Campo.Text
                    Erro = Erros.GetError(Campo)
                End Using
                Tela_Teste.Definir_Principal(Nothing)
            End Sub)
        Assert.Equal("3;7", Texto)
        Assert.Equal("", Erro)
    End Sub

End Class
