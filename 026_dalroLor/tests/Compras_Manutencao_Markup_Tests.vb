Imports dalroLor

''' <summary>
''' The markup maintenance (frm_Compras_Manutencao_Markup) as it fills a pricing formula with the values of the receipt
''' item chosen in its grid, against a schema of this test in the PostgreSQL test database (SQL Server's dialect
''' translated: DBO., WITH (NOLOCK)). The screen is built by its designer and not shown.
''' </summary>
Public Class Compras_Manutencao_Markup_Tests

    ''' <summary>
    ''' An item without PIS rate, of a material without its own estimated profit: the formula comes back filled with the
    ''' item's operation cost and the subgroup's estimated profit.
    ''' </summary>
    <Fact>
    Public Sub Formula_com_pis_e_lucro_do_material_nulos_usa_lucro_do_subgrupo()
        Dim Formula As Object = Nothing
        Tela_Teste.Na_Filial("markup",
            "CREATE TABLE TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP (CD_EMPRESA INT, CD_FILIAL INT, X_ATUALIZA_CUSTO_PARA_CUSTO_OPERACAO INT, " &
            "X_ATUALIZA_TABELA_PRECO INT, X_CUSTO_ATUALIZA_TABELA_PRECO INT, X_ICMS INT, X_PIS_COFINS INT, NR_FORMA_CALCULO INT, " &
            "DS_REGRA_MARKUP VARCHAR(200), DS_REGRA_MARKUP_MINIMO VARCHAR(200), NR_PR_DESPESAS_FIXAS INT, NR_LUCRO_ESTIMADO INT, NR_LUCRO_MINIMO_ESTIMADO INT); " &
            "CREATE TABLE TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS (CD_ENTRADA INT, CD_ITEM INT, VL_CUSTO_OPERACAO INT, VL_UNITARIO INT); " &
            "INSERT INTO TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS VALUES (5, 1, 10, 8); " &
            "CREATE TABLE SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS (CD_ENTRADA INT, CD_ITEM INT, VL_UNITARIO INT, AL_PIS INT, AL_COFINS INT); " &
            "INSERT INTO SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS VALUES (5, 1, 8, NULL, 3); " &
            "CREATE TABLE TBL_MATERIAIS (CD_MATERIAL INT, AL_ICMS_DENTRO_UF INT, NR_PERCENTUAL_RED_ICMS INT); " &
            "INSERT INTO TBL_MATERIAIS VALUES (30, 18, 0); " &
            "CREATE TABLE SEL_MATERIAIS (CD_MATERIAL INT, NR_LUCRO_ESTIMADO INT, NR_LUCRO_MINIMO_ESTIMADO INT, NR_LUCRO_ESTIMADO_SUBGRUPO INT, " &
            "NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO INT); " &
            "INSERT INTO SEL_MATERIAIS VALUES (30, NULL, NULL, 25, 10)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Compras_Manutencao_Markup)()
                    Tela.CreateControl()
                    Dim Grade = Tela_Teste.Achar(Of DataGridView)(Tela, "dgv_Pesquisa")
                    Dim Linha = Grade.Rows(Grade.Rows.Add())
                    Linha.Cells("CD_ENTRADA").Value = 5
                    Linha.Cells("CD_ITEM").Value = 1
                    Linha.Cells("CD_MATERIAL").Value = 30
                    Grade.CurrentCell = Linha.Cells("CD_MATERIAL")
                    Formula = Tela_Teste.Chamar(Tela, "Busca_Valor_Formula", "Vlr_Custo * Pr_Lucro_Estimado")
                End Using
            End Sub)
        Assert.Equal("10 * 25", Formula)
    End Sub

End Class
