Imports System.Globalization
Imports System.Threading
Imports dalroLor

''' <summary>
''' The spread of a document's total over its installments (Procedures.Atualiza_Valor_Parcelas) as the order
''' installments screen asks for it, against a schema of this test in the PostgreSQL test database. The schema has no
''' financial configuration, so the default recalculation method (1) runs; its lookup's error is answered by closing it.
''' </summary>
Public Class Parcelas_Recalculo_Tests

    ''' <summary>
    ''' Order 5 of 100,00 has 3 installments and the user recalculates them all: they are written as 33,34, 33,33 and
    ''' 33,33, which add up to the order's 100,00.
    ''' </summary>
    <Fact>
    Public Sub Recalculo_de_todas_as_parcelas_soma_o_total()
        Dim Valores As String() = Nothing
        Tela_Teste.Na_Filial("parcelas_recalculo",
            "CREATE TABLE TBL_PEDIDOS_PARCELAS (CD_PEDIDO INT, NR_PARCELA INT, VL_PARCELA NUMERIC(15,2)); " &
            "INSERT INTO TBL_PEDIDOS_PARCELAS VALUES (5, 1, 40), (5, 2, 30), (5, 3, 30); " &
            "CREATE TABLE TBL_FINANCEIRO_FORMAS_PAGAMENTO (CD_FORMA_PAGAMENTO INT, VL_ADICIONAL_PARCELAS NUMERIC(15,2), PR_ADICIONAL_PARCELAS NUMERIC(15,2), " &
            "X_CALCULAR_ADICIONAL_PRIMEIRA_PARCELA BOOLEAN, X_ENTRADA_VALOR BOOLEAN, X_ENTRADA_PERCENTUAL BOOLEAN); " &
            "INSERT INTO TBL_FINANCEIRO_FORMAS_PAGAMENTO VALUES (1, 0, 0, TRUE, FALSE, FALSE)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela As New Form With {.Name = "frm_Pedidos_Parcelas"}, Grade As New DataGridView With {.AllowUserToAddRows = False}
                    Grade.Columns.Add("NR_PARCELA", "NR_PARCELA")
                    For Parcela = 1 To 3
                        Grade.Rows.Add(New Object() {Parcela})
                    Next
                    Procedures.Atualiza_Valor_Parcelas(Tela, "5", "0", "100", "0", Grade, New ToolStripStatusLabel, True, "1")
                End Using
                Valores = Tela_Teste.Linhas("SELECT CAST(VL_PARCELA AS VARCHAR) FROM TBL_PEDIDOS_PARCELAS WHERE CD_PEDIDO = 5 ORDER BY NR_PARCELA")
            End Sub)
        Assert.Equal({"33.34", "33.33", "33.33"}, Valores)
    End Sub

End Class
