Imports System.Reflection
Imports dalroLor

''' <summary>
''' The screen that brings a client's last sales into a new document (frm_Importa_Dados_Ultimos_Lancamentos): the row
''' total worked out when the user leaves a quantity or price cell of its grid.
''' </summary>
Public Class Importa_Dados_Ultimos_Lancamentos_Tests

    ''' <summary>
    ''' The user types a quantity of 3 on a row whose unit price came from the database as null: the row's total is
    ''' 0, the null price counting as 0, and no error escapes the grid's event.
    ''' </summary>
    <Fact>
    Public Sub Quantidade_numa_linha_de_preco_nulo_da_total_zero()
        Dim Total As Object = Nothing
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Try
                    Using Tela As New frm_Importa_Dados_Ultimos_Lancamentos
                        Tela.CreateControl()
                        Dim Grade = Achar(Of DataGridView)(Tela, "dgv_Pesquisa")
                        Dim Linha = Grade.Rows(Grade.Rows.Add())
                        Linha.Cells("NR_QUANTIDADE").Value = 3
                        Linha.Cells("VL_UNITARIO").Value = DBNull.Value
                        Grade.CurrentCell = Linha.Cells("NR_QUANTIDADE")
                        Chamar(Tela, "dgv_Pesquisa_CellEndEdit", Grade, New DataGridViewCellEventArgs(Grade.Columns("NR_QUANTIDADE").Index, Linha.Index))
                        Total = Linha.Cells("VL_TOTAL").Value
                    End Using
                Finally
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal("0", Convert.ToString(Total))
    End Sub

End Class
