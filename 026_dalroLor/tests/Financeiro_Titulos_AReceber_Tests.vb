Imports dalroLor

''' <summary>The receivables title screen (frm_Financeiro_Titulos_AReceber) as its designer builds it, with the main window built.</summary>
Public Class Financeiro_Titulos_AReceber_Tests

    ''' <summary>A competence typed as month 00 of 2026 is marked as an invalid month, not taken as "00/2026".</summary>
    <Fact>
    Public Sub Competencia_com_mes_zero_e_mes_invalido()
        Dim Erro As String = Nothing
        Tela_Teste.Executar(
            Sub()
                Dim Erros = Tela_Teste.Principal_Sem_Login()
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Titulos_AReceber)()
                    Dim Campo = Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtCompetencia")
                    Tela_Teste.Sair_Do_Campo(Campo, "002026")
                    Erro = Erros.GetError(Campo)
                End Using
                Tela_Teste.Definir_Principal(Nothing)
            End Sub)
        Assert.Equal("Mês inválido", Erro)
    End Sub

End Class
