Imports dalroLor
Imports Xunit

''' <summary>
''' The index history screen (frm_Contratos_Gestao_Indices_Historicos), built by its designer and not shown, against a
''' schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)).
''' </summary>
Public Class Contratos_Gestao_Indices_Tests

    ''' <summary>
    ''' Index 4 keeps entries 1 and 3 after entry 2 was deleted, stored so that the table returns entry 3 first: the
    ''' renumbering gives 1 and 2, each keeping its order.
    ''' </summary>
    <Fact>
    Public Sub Renumeracao_apos_exclusao_mantem_a_ordem_sem_repetir_numero()
        Dim Itens As String() = Nothing
        Dim Mensagens = Tela_Teste.Na_Filial("indices_hist",
            "CREATE TABLE TBL_CONTRATOS_GESTAO_INDICES_HISTORICOS (CD_ID SERIAL, CD_INDICE INT, CD_ITEM INT, VL_INDICE NUMERIC(14,2)); " &
            "INSERT INTO TBL_CONTRATOS_GESTAO_INDICES_HISTORICOS (CD_INDICE, CD_ITEM, VL_INDICE) VALUES (4, 3, 30), (4, 1, 10)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Contratos_Gestao_Indices_Historicos)()
                    Tela_Teste.Achar(Of TextBox)(Tela, "ed_Indice").Text = "4"
                    Tela_Teste.Chamar(Tela, "Atualiza_Numero_Item")
                End Using
                Itens = Tela_Teste.Linhas("SELECT CAST(VL_INDICE AS INT) || ':' || CD_ITEM FROM TBL_CONTRATOS_GESTAO_INDICES_HISTORICOS ORDER BY VL_INDICE")
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal({"10:1", "30:2"}, Itens)
    End Sub

End Class
