Imports dalroLor

''' <summary>
''' The payable GNRE screen (frm_Financeiro_GNRE_CP) as it checks the typed payment form, for company 1, branch 1 and
''' user 1, on a schema of the test. Form 3 is shown for purchases only, form 4 for sales and purchases.
''' </summary>
Public Class Financeiro_GNRE_CP_Tests

    ''' <summary>Payment forms 3 and 4, both shown for purchases, are accepted and their names shown.</summary>
    <Fact>
    Public Sub Formas_de_pagamento_de_compra_sao_aceitas()
        Dim Aceitas As New List(Of String)
        Tela_Teste.Na_Filial("gnre_cp_frpagto",
            "CREATE TABLE TBL_FINANCEIRO_FORMAS_PAGAMENTO (CD_FORMA_PAGAMENTO INT, DS_FORMA_PAGAMENTO VARCHAR(60), X_SOMENTE_VENDA INT, X_SOMENTE_COMPRA INT, X_ATIVO INT); " &
            "INSERT INTO TBL_FINANCEIRO_FORMAS_PAGAMENTO VALUES (3, 'BOLETO FORNECEDOR', 0, 1, 1), (4, 'DINHEIRO', 1, 1, 1)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_GNRE_CP)()
                    Dim Campo = Tela_Teste.Achar(Of TextBox)(Tela, "txt_FrPagto")
                    For Each Codigo In {"3", "4"}
                        If Not Tela_Teste.Sair_Do_Campo(Campo, Codigo) Then Aceitas.Add(Tela_Teste.Achar(Of Label)(Tela, "lbl_FrPagto").Text)
                    Next
                End Using
            End Sub)
        Assert.Equal({"BOLETO FORNECEDOR", "DINHEIRO"}, Aceitas.ToArray())
    End Sub

End Class
