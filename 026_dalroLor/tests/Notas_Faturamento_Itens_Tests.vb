Imports System.Reflection
Imports dalroLor

''' <summary>
''' The invoice item's detail screens (serial numbers, commissions, additional data), as a user deletes an entry
''' on them, against a schema of this test in the PostgreSQL test database (SQL Server's dialect translated:
''' DBO., WITH (NOLOCK)). Each message box is answered by closing it, which is no "No".
''' </summary>
Public Class Notas_Faturamento_Itens_Tests

    Private Const Esquema As String = "notas_faturamento_itens_teste"

    ''' <summary>Runs Acao on a connection to this test's schema, which Tabelas fills first and which is dropped after.</summary>
    Private Shared Function Com_Banco(Tabelas As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                System.Configuration.ConfigurationManager.RefreshSection("connectionStrings")
                Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(GetType(Funcoes).TypeHandle)
                Tela_Teste.Em_Esquema(Esquema, Tabelas, AddressOf Tela_Teste.Sem_Dialeto,
                    Sub()
                        Variaveis.Codigo_Filial = 1
                        Variaveis.Codigo_Usuario = 1
                        Acao()
                    End Sub)
            End Sub)
    End Function

    ''' <summary>Presses the screen's Excluir with its delete button enabled, as the toolbar and the shortcut do.</summary>
    Private Shared Sub Excluir(Tela As Form)
        Dim Botao = CType(Tela.GetType().GetProperty("btn_Excluir", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Tela), ToolStripButton)
        Botao.Enabled = True
        Tela.GetType().GetMethod("Excluir", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
    End Sub

    ''' <summary>
    ''' Invoice 5 with serials 1, 2, 3 on its item 1 and serials 1, 2 on its item 2: deleting item 1's serial 1
    ''' renumbers item 1's serials to 1, 2 and leaves item 2's as they were.
    ''' </summary>
    <Fact>
    Public Sub Excluir_serie_renumera_so_as_series_do_item()
        Dim Series As String() = Nothing
        Com_Banco("CREATE TABLE TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE (CD_ID INT, CD_LANCAMENTO INT, CD_ITEM_NF INT, CD_ITEM INT, CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP); " &
                  "INSERT INTO TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE (CD_ID, CD_LANCAMENTO, CD_ITEM_NF, CD_ITEM) VALUES (1, 5, 1, 1), (2, 5, 1, 2), (3, 5, 1, 3), (4, 5, 2, 1), (5, 5, 2, 2)",
            Sub()
                Using Tela As New frm_Notas_Faturamento_Itens_Numero_Serie
                    Achar(Of TextBox)(Tela, "ed_Lancamento").Text = "5"
                    Achar(Of TextBox)(Tela, "ed_Item").Text = "1"
                    Achar(Of Label)(Tela, "lbl_ID").Text = "1"
                    Excluir(Tela)
                End Using
                Series = Tela_Teste.Linhas("SELECT CD_ITEM_NF || ':' || CD_ITEM FROM TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE ORDER BY CD_ITEM_NF, CD_ITEM")
            End Sub)
        Assert.Equal({"1:1", "1:2", "2:1", "2:2"}, Series)
    End Sub

    ''' <summary>
    ''' Invoice 5 with commissions 1, 2, 3 on its sale item 1 and 1, 2 on its sale item 2: deleting sale item 1's
    ''' commission 1 renumbers that item's commissions to 1, 2 and leaves item 2's as they were.
    ''' </summary>
    <Fact>
    Public Sub Excluir_comissao_renumera_so_as_comissoes_do_item_de_venda()
        Dim Comissoes As String() = Nothing
        Com_Banco("CREATE TABLE TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES (CD_LANCAMENTO INT, CD_ITEM_VENDA INT, CD_ITEM INT, CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP); " &
                  "INSERT INTO TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES (CD_LANCAMENTO, CD_ITEM_VENDA, CD_ITEM) VALUES (5, 1, 1), (5, 1, 2), (5, 1, 3), (5, 2, 1), (5, 2, 2)",
            Sub()
                Using Tela As New frm_Notas_Faturamento_Itens_Comissao
                    Achar(Of TextBox)(Tela, "ed_Lancamento").Text = "5"
                    Achar(Of Label)(Tela, "lab_NrItem_Venda").Text = "0000001"
                    Achar(Of TextBox)(Tela, "ed_Item").Text = "1"
                    Achar(Of Label)(Tela, "lbl_ID").Text = "1"
                    Excluir(Tela)
                End Using
                Comissoes = Tela_Teste.Linhas("SELECT CD_ITEM_VENDA || ':' || CD_ITEM FROM TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES ORDER BY CD_ITEM_VENDA, CD_ITEM")
            End Sub)
        Assert.Equal({"1:1", "1:2", "2:1", "2:2"}, Comissoes)
    End Sub

    ''' <summary>
    ''' Product 7 on item 10 of invoice 5 (purchase order PC-1) and on item 11 of invoice 6 (PC-2): deleting the
    ''' additional data of item 10 clears its purchase order and leaves both items and PC-2 in place.
    ''' </summary>
    <Fact>
    Public Sub Excluir_dados_adicionais_limpa_so_o_pedido_do_item()
        Dim Itens As String() = Nothing
        Com_Banco("CREATE TABLE TBL_NOTAS_FATURAMENTO_ITENS (CD_ID INT, CD_LANCAMENTO INT, CD_ITEM INT, CD_MATERIAL INT, DS_PEDIDO_COMPRA_NFE VARCHAR(30), NR_ITEM_ORDEM_COMPRA INT, CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP); " &
                  "INSERT INTO TBL_NOTAS_FATURAMENTO_ITENS (CD_ID, CD_LANCAMENTO, CD_ITEM, CD_MATERIAL, DS_PEDIDO_COMPRA_NFE, NR_ITEM_ORDEM_COMPRA) VALUES (10, 5, 1, 7, 'PC-1', 1), (11, 6, 1, 7, 'PC-2', 2)",
            Sub()
                Using Tela As New frm_Notas_Faturamento_Itens_Dados_Adicionais
                    Achar(Of Label)(Tela, "lbl_Cod").Text = "7"
                    Achar(Of Label)(Tela, "lbl_ID").Text = "10"
                    Excluir(Tela)
                End Using
                Itens = Tela_Teste.Linhas("SELECT CD_ID || ':' || COALESCE(DS_PEDIDO_COMPRA_NFE, '') || ':' || COALESCE(CAST(NR_ITEM_ORDEM_COMPRA AS VARCHAR), '') FROM TBL_NOTAS_FATURAMENTO_ITENS ORDER BY CD_ID")
            End Sub)
        Assert.Equal({"10::", "11:PC-2:2"}, Itens)
    End Sub

End Class
