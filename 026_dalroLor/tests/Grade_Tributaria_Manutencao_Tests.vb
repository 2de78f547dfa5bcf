Imports dalroLor

''' <summary>
''' The tax grid bulk update (frm_Grade_Tributaria_Manutencao) against a schema of this test in the PostgreSQL test
''' database (SQL Server's dialect translated: DBO.); each message box is answered by closing it, which is no "No".
''' </summary>
Public Class Grade_Tributaria_Manutencao_Tests

    ''' <summary>
    ''' Items 1 and 2 have outgoing nature 5102 in a smallint column; item 1 is ticked and 5405 typed: item 1 gets 5405
    ''' and item 2 keeps 5102.
    ''' </summary>
    <Fact>
    Public Sub Coluna_smallint_recebe_o_valor_nos_itens_marcados()
        Dim Naturezas As String() = Nothing
        Tela_Teste.Na_Filial("grade_manutencao",
            "CREATE FUNCTION GETDATE() RETURNS TIMESTAMP LANGUAGE SQL AS 'SELECT LOCALTIMESTAMP'; " &
            "CREATE TABLE TBL_GRADE_TRIBUTARIA_ITENS (CD_ID INT, CD_CME_SAIDA SMALLINT, CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP); " &
            "INSERT INTO TBL_GRADE_TRIBUTARIA_ITENS VALUES (1, 5102, 0, NULL), (2, 5102, 0, NULL)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela As New frm_Grade_Tributaria_Manutencao
                    Tela_Teste.Definir(Tela, "Grade_Atual", New Grade_Tributaria_Manutencao(12, "NATUREZA DE ESTOQUE SAÍDAS", "CD_CME_SAIDA", "smallint"))
                    Dim Grade = Tela_Teste.Achar(Of DataGridView)(Tela, "dgv_Pesquisa")
                    For Each Item In {1, 2}
                        Dim Linha = Grade.Rows(Grade.Rows.Add())
                        Linha.Cells("X_ATUALIZAR").Value = If(Item = 1, 1, 0)
                        Linha.Cells("CD_ID").Value = Item
                    Next
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_Para").Text = "5405"
                    Tela_Teste.Chamar(Tela, "Atualizar_Grade_Tributaria")
                End Using
                Naturezas = Tela_Teste.Linhas("SELECT CD_ID || ':' || CD_CME_SAIDA FROM TBL_GRADE_TRIBUTARIA_ITENS ORDER BY CD_ID")
            End Sub)
        Assert.Equal({"1:5405", "2:5102"}, Naturezas)
    End Sub

End Class
