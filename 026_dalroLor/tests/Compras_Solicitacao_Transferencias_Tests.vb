Imports dalroLor

''' <summary>
''' The transfer request screen (frm_Compras_Solicitacao_Transferencias), against a schema of this test in the
''' PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK); SQL Server's ISNULL stands in the
''' schema).
''' </summary>
Public Class Compras_Solicitacao_Transferencias_Tests

    ''' <summary>Request 5 has three items: its total shows 3 items, not its one header row.</summary>
    <Fact>
    Public Sub Total_mostra_o_numero_de_itens_da_solicitacao()
        Dim Itens As String = Nothing
        Tela_Teste.Na_Filial("solicitacao_transferencias",
            "CREATE FUNCTION ISNULL(BIGINT, INT) RETURNS BIGINT LANGUAGE SQL AS 'SELECT COALESCE($1, $2)'; " &
            "CREATE TABLE TBL_COMPRAS_SOLICITACAO (CD_SOLICITACAO INT); INSERT INTO TBL_COMPRAS_SOLICITACAO VALUES (5), (6); " &
            "CREATE TABLE TBL_COMPRAS_SOLICITACAO_ITENS (CD_SOLICITACAO INT, CD_ITEM INT); " &
            "INSERT INTO TBL_COMPRAS_SOLICITACAO_ITENS VALUES (5, 1), (5, 2), (5, 3), (6, 1)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Compras_Solicitacao_Transferencias)()
                    Tela.CreateControl()
                    Dim Total As New ADODB.Recordset With {.ActiveConnection = ConexaoBd.CnBanco, .CursorLocation = ADODB.CursorLocationEnum.adUseClient}
                    Tela_Teste.Definir(Tela, "TbSolicitacao_Total", Total)
                    Achar(Of Label)(Tela, "lbl_Cod").Text = "5"
                    Tela_Teste.Chamar(Tela, "Carrega_Totais_NF")
                    Itens = Achar(Of TextBox)(Tela, "ed_NrItens").Text
                End Using
            End Sub)
        Assert.Equal("3", Itens)
    End Sub

End Class
