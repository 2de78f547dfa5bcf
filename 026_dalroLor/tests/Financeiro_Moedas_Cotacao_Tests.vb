Imports dalroLor

''' <summary>
''' The currency quote screen (frm_Financeiro_Moedas_Cotacao) as its designer builds it, with the main window built,
''' for company 1, branch 1 and user 1 (Tela_Teste.Na_Filial), on a schema of the test.
''' </summary>
Public Class Financeiro_Moedas_Cotacao_Tests

    ''' <summary>
    ''' After quote 2 of currency 5 is deleted, quotes 3 (stored first) and 1 are left: they are renumbered 1 and 2 in
    ''' item order, each keeping its own number apart.
    ''' </summary>
    <Fact>
    Public Sub Renumera_as_cotacoes_restantes_pela_ordem_dos_itens()
        Dim Itens As String() = Nothing
        Tela_Teste.Na_Filial("moedas_cotacao_itens",
            "CREATE TABLE TBL_FINANCEIRO_MOEDAS_COTACAO (CD_MOEDA INT, CD_ITEM INT, DT_COTACAO TIMESTAMP, VL_COTACAO NUMERIC(14,5)); " &
            "INSERT INTO TBL_FINANCEIRO_MOEDAS_COTACAO VALUES (5, 3, '2026-03-01', 5.3), (5, 1, '2026-01-01', 5.1)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Moedas_Cotacao)()
                    Tela_Teste.Achar(Of TextBox)(Tela, "ed_Moeda").Text = "5"
                    Tela_Teste.Chamar(Tela, "Atualiza_Numero_Item")
                End Using
                Itens = Tela_Teste.Linhas("SELECT CD_ITEM FROM TBL_FINANCEIRO_MOEDAS_COTACAO ORDER BY DT_COTACAO")
            End Sub)
        Assert.Equal({"1", "2"}, Itens)
    End Sub

End Class
