Imports dalroLor

''' <summary>
''' The final cost of a product as an issued note's cost rule sets it (Procedures.Atualiza_Custo_Final), against a
''' schema of this test in the PostgreSQL test database.
''' </summary>
Public Class Custo_Final_Tests

    ''' <summary>
    ''' Item 1 of issued note 8 sells product 7 at 50,00 under the cost rule "@VL_UNITARIO * (1 + @AL_FCP_ST / 100)",
    ''' whose ST FCP rate counts as zero for an issued note: the product's and the item's final cost become 50,00.
    ''' </summary>
    <Fact>
    Public Sub Regra_com_aliquota_FCP_ST_de_nota_emitida_atualiza_o_custo()
        Dim Custos As String() = Nothing
        Tela_Teste.Na_Filial("custo_final_fcp_st",
            "CREATE TABLE TBL_MATERIAIS (CD_MATERIAL INT, VL_CUSTO_FINAL NUMERIC(15,2)); " &
            "INSERT INTO TBL_MATERIAIS VALUES (7, 0); " &
            "CREATE TABLE TBL_NOTAS_EMITIDAS_ITENS (CD_NOTA INT, CD_ID INT, CD_MATERIAL INT, VL_UNITARIO NUMERIC(15,2), VL_CUSTO_FINAL NUMERIC(15,2)); " &
            "INSERT INTO TBL_NOTAS_EMITIDAS_ITENS VALUES (8, 1, 7, 50, 0); " &
            "CREATE VIEW SEL_NOTAS_EMITIDAS_ITENS AS SELECT * FROM TBL_NOTAS_EMITIDAS_ITENS",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Procedures.Atualiza_Custo_Final("@VL_UNITARIO * (1 + @AL_FCP_ST / 100)", "8", "7", "1", "0", 2)
                Custos = Tela_Teste.Linhas("SELECT CAST(VL_CUSTO_FINAL AS VARCHAR) FROM TBL_MATERIAIS UNION ALL SELECT CAST(VL_CUSTO_FINAL AS VARCHAR) FROM TBL_NOTAS_EMITIDAS_ITENS")
            End Sub)
        Assert.Equal({"50.00", "50.00"}, Custos)
    End Sub

End Class
