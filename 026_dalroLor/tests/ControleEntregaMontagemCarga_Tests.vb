Imports dalroLor

''' <summary>
''' The load assembly screen of delivery control (frm_ControleEntregaMontagemCarga), designer-built, against a schema of
''' this test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)).
''' </summary>
Public Class ControleEntregaMontagemCarga_Tests

    ''' <summary>
    ''' Deliveries of customers 1, 2 and 12. The user types the customers "1;2" and searches: the deliveries of 1 and 2
    ''' are listed, and not customer 12's.
    ''' </summary>
    <Fact>
    Public Sub Pesquisa_com_lista_de_clientes_lista_as_entregas_de_cada_um()
        Dim Listados As New List(Of String)
        Tela_Teste.Na_Filial("montagem_clientes",
            "CREATE TABLE SEL_ENTREGAS (CD_LANCAMENTO INT, NR_DOCUMENTO INT, DT_EMISSAO TIMESTAMP, CD_CLIENTE INT, DS_OBS VARCHAR(30), DS_ORIGEM VARCHAR(10), CD_FILIAL INT, CD_VENDEDOR INT, CD_SERIE_NF INT); " &
            "INSERT INTO SEL_ENTREGAS (CD_LANCAMENTO, NR_DOCUMENTO, CD_CLIENTE, DS_ORIGEM) VALUES (1, 100, 1, 'Venda'), (2, 200, 2, 'Venda'), (3, 300, 12, 'Venda'); " &
            "CREATE TABLE SEL_ENTREGA_ITENS (CD_LANCAMENTO INT, NR_QUANTIDADE NUMERIC, NR_QUANTIDADE_DISPONIVEL_CARGA NUMERIC, DS_ORIGEM VARCHAR(10)); " &
            "INSERT INTO SEL_ENTREGA_ITENS VALUES (1, 5, 5, 'Venda'), (2, 5, 5, 'Venda'), (3, 5, 5, 'Venda'); " &
            "CREATE TABLE TBL_ENTIDADES (CD_ENTIDADE INT, DS_ENTIDADE VARCHAR(30), DS_ENDERECO VARCHAR(30))",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Variaveis.Codigo_Usuario = 0
                Using Tela = Tela_Teste.Desenhada(Of frm_ControleEntregaMontagemCarga)()
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_Cliente").Text = "1;2"
                    Tela.Pesquisar()
                    For Each Linha As DataGridViewRow In Tela_Teste.Achar(Of DataGridView)(Tela, "dgv_Pesquisa").Rows
                        Listados.Add(CStr(Linha.Cells("colNR_DOCUMENTO").Value))
                    Next
                End Using
            End Sub)
        Assert.Equal({"200", "100"}, Listados)
    End Sub

    ''' <summary>
    ''' Launch 7 has a sale and a PDV document, each with material 10 in the items grid. The user unticks the sale: its
    ''' item leaves the grid, and the PDV document's item stays.
    ''' </summary>
    <Fact>
    Public Sub Desmarcar_uma_venda_deixa_o_item_do_PDV_de_mesmo_lancamento()
        Dim Restantes As New List(Of String)
        Tela_Teste.Na_Filial("montagem_origem",
            "CREATE TABLE SEL_ENTREGA_ITENS (CD_LANCAMENTO INT, DS_ORIGEM VARCHAR(10), CD_MATERIAL INT, CD_ITEM INT); " &
            "INSERT INTO SEL_ENTREGA_ITENS VALUES (7, 'Venda', 10, 1)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_ControleEntregaMontagemCarga)()
                    Dim Itens = Tela_Teste.Achar(Of DataGridView)(Tela, "dgv_Pesquisa_Itens")
                    Itens.Rows.Add(7, 100, 10, "", Nothing, "MATERIAL", "UN", "", 5, 0, 5, 5, 1, 0, "Venda")
                    Itens.Rows.Add(7, 900, 10, "", Nothing, "MATERIAL", "UN", "", 5, 0, 5, 5, 1, 0, "PDV")
                    Tela_Teste.Chamar(Tela, "RemoverItensVenda", 7, "Venda")
                    For Each Linha As DataGridViewRow In Itens.Rows
                        Restantes.Add(CStr(Linha.Cells("colOrigem").Value))
                    Next
                End Using
            End Sub)
        Assert.Equal({"PDV"}, Restantes)
    End Sub

End Class
