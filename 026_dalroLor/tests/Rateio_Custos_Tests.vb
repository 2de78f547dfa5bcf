Imports dalroLor

''' <summary>
''' The cost apportionment screen (frm_Rateio_Custos) as it gathers the invoices to apportion for the filters typed,
''' against a schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)).
''' </summary>
Public Class Rateio_Custos_Tests

    Private Const Colunas As String =
        "CD_ENTRADA INT, CD_EMPRESA INT, CD_FILIAL INT, CD_ENTIDADE INT, CD_TRANSPORTADOR INT, DS_ENTIDADE VARCHAR(40), DS_TRANSPORTADOR VARCHAR(40), " &
        "DT_EMISSAO TIMESTAMP, NR_DOCUMENTO INT, NR_ITENS INT, VL_TOTAL NUMERIC(15,2), DS_ORIGEM VARCHAR(10)"

    ''' <summary>
    ''' Branch 1 exists in companies 1 and 2, and each has a received invoice (entries 100 and 200). The user types
    ''' company 1, branch 1 and 500,00 to apportion, and generates: only company 1's invoice is listed.
    ''' </summary>
    <Fact>
    Public Sub Notas_geradas_sao_so_da_empresa_informada()
        Dim Geradas As String() = Nothing
        Tela_Teste.Na_Filial("rateio_empresa",
            "CREATE TABLE SEL_GERA_RATEIO_FRETE_COMPRAS_NOTAFISCAL_ENTRADA (" & Colunas & "); " &
            "INSERT INTO SEL_GERA_RATEIO_FRETE_COMPRAS_NOTAFISCAL_ENTRADA VALUES " &
            "(100, 1, 1, 40, NULL, 'FORNECEDOR', NULL, '2026-11-10', 501, 2, 1000, 'COMPRAS'), " &
            "(200, 2, 1, 40, NULL, 'FORNECEDOR', NULL, '2026-11-10', 502, 3, 2000, 'COMPRAS'); " &
            "CREATE TABLE SEL_GERA_RATEIO_FRETE_NOTAS_EMITIDAS (" & Colunas & "); " &
            "CREATE TABLE TMP_RATEIO_FRETE (" & Colunas & "); " &
            "CREATE TABLE TMP_RATEIO_FRETE_SELECIONADAS (" & Colunas & ", VL_RATEADO NUMERIC(15,2))",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Variaveis.Codigo_Usuario = 0
                Using Tela = Tela_Teste.Desenhada(Of frm_Rateio_Custos)()
                    Achar(Of TextBox)(Tela, "txt_VlRatear").Text = "500"
                    Achar(Of TextBox)(Tela, "txt_Empresa").Text = "1"
                    Achar(Of TextBox)(Tela, "txt_Filial").Text = "1"
                    Tela.Gera_Notas()
                End Using
                Geradas = Tela_Teste.Linhas("SELECT CD_ENTRADA FROM TMP_RATEIO_FRETE ORDER BY CD_ENTRADA")
            End Sub)
        Assert.Equal({"100"}, Geradas)
    End Sub

End Class
