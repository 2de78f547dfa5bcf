Imports dalroLor

''' <summary>
''' The payment method screen (frm_Forma_Pagamento) as its designer builds it, with the main window built, for company 1,
''' branch 1 and user 1, on a schema of this test.
''' </summary>
Public Class Forma_Pagamento_Tests

    ''' <summary>
    ''' After interval 2 of payment method 5 was removed, the items left are 1, 3 and 4, stored in the order 4, 1, 3: they are
    ''' numbered again 1, 2 and 3 by their item order, each day count keeping its place.
    ''' </summary>
    <Fact>
    Public Sub Intervalos_restantes_sao_renumerados_na_ordem_dos_itens()
        Dim Intervalos As String() = Nothing
        Dim Mostradas = Tela_Teste.Na_Filial("forma_pagamento_dias",
            "CREATE TABLE TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS (CD_FORMA_PAGAMENTO INT, CD_ITEM INT, NR_DIAS INT, NR_DIAS_LIMITE INT); " &
            "INSERT INTO TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS VALUES (5, 4, 120, 0), (5, 1, 30, 0), (5, 3, 90, 0)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Forma_Pagamento)()
                    Tela_Teste.Achar(Of Label)(Tela, "lbl_Cod").Text = "5"
                    Tela_Teste.Chamar(Tela, "Atualiza_Numero_Intervalos")
                End Using
                Intervalos = Tela_Teste.Linhas("SELECT CD_ITEM || ':' || NR_DIAS FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS ORDER BY NR_DIAS")
            End Sub)
        Assert.Empty(Mostradas)
        Assert.Equal({"1:30", "2:90", "3:120"}, Intervalos)
    End Sub

End Class
