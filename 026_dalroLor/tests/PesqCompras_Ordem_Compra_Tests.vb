Imports System.Reflection
Imports dalroLor

''' <summary>
''' The purchase order search (frm_PesqCompras_Ordem_Compra) as it fills the item grid of the chosen order through the
''' user's rows of TMP_COMPRAS_ORDEM_COMPRA_ITENS_PESQUISA, against a schema of this test in the PostgreSQL test
''' database (SQL Server's dialect translated: DBO., WITH (NOLOCK)).
''' </summary>
Public Class PesqCompras_Ordem_Compra_Tests

    ''' <summary>
    ''' User 1 viewed order 7, whose item is in the user's search rows, then chooses order 8, which has no items: the
    ''' user's rows of order 7 are gone, so the item grid shows none of them; user 2's row stays.
    ''' </summary>
    <Fact>
    Public Sub Ordem_sem_itens_nao_mostra_os_itens_da_ordem_anterior()
        Dim Usuarios As String() = Nothing
        Tela_Teste.Na_Filial("ordem_compra",
            "CREATE TABLE TBL_COMPRAS_ORDEM_COMPRA_ITENS (CD_ORDEM_COMPRA INT, CD_ITEM INT, CD_MATERIAL INT); " &
            "INSERT INTO TBL_COMPRAS_ORDEM_COMPRA_ITENS VALUES (7, 1, 30); " &
            "CREATE TABLE TMP_COMPRAS_ORDEM_COMPRA_ITENS_PESQUISA (CD_ITEM INT, CD_MATERIAL INT, CD_USUARIO INT); " &
            "INSERT INTO TMP_COMPRAS_ORDEM_COMPRA_ITENS_PESQUISA VALUES (1, 30, 1), (1, 40, 2)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_PesqCompras_Ordem_Compra)()
                    Tela.CreateControl()
                    Dim Ordens As New DataTable
                    Ordens.Columns.Add("CD_ORDEM_COMPRA")
                    Ordens.Rows.Add("8")
                    Dim Pesquisa = Achar(Of DataGridView)(Tela, "dgv_Pesquisa")
                    Pesquisa.AutoGenerateColumns = False
                    Pesquisa.DataSource = Ordens
                    Pesquisa.CurrentCell = Pesquisa.Rows(0).Cells("CD_ORDEM_COMPRA")
                    GetType(frm_PesqCompras_Ordem_Compra).GetMethod("Pesquisar_Itens", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
                End Using
                Usuarios = Tela_Teste.Linhas("SELECT CD_USUARIO FROM TMP_COMPRAS_ORDEM_COMPRA_ITENS_PESQUISA ORDER BY CD_USUARIO")
            End Sub)
        Assert.Equal({"2"}, Usuarios)
    End Sub

End Class
