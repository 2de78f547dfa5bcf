Imports System.ComponentModel
Imports System.Reflection
Imports dalroLor

''' <summary>
''' The lots screen (frm_Lotes) and its invoice items (frm_Lotes_Notas_Fiscais), as a user drives them, against a
''' schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK),
''' GETDATE). Each message box is answered by closing it, which is no "No".
''' </summary>
Public Class Lotes_Mensagem_Tests

    Private Const Esquema As String = "lotes"

    ''' <summary>Lot 3, its quantity of product 20, and the table and view of its invoice items.</summary>
    Private Const Lote_E_Itens As String =
        "CREATE TABLE TBL_LOTES (CD_LOTE INT, NR_QUANTIDADE_PRODUTO NUMERIC); INSERT INTO TBL_LOTES VALUES (3, 20); " &
        "CREATE TABLE TBL_LOTES_NOTAS_FISCAIS (CD_ID SERIAL, CD_LOTE INT, CD_ITEM INT, NR_DOCUMENTO NUMERIC, DS_MATERIAL VARCHAR(50), " &
        "NR_QUANTIDADE NUMERIC, NR_CAPACIDADE NUMERIC, CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP); " &
        "CREATE VIEW SEL_LOTES_NOTAS_FISCAIS AS SELECT * FROM TBL_LOTES_NOTAS_FISCAIS; "

    ''' <summary>Runs Acao on a connection to this test's schema, which Tabelas fills first and which is dropped after.</summary>
    Private Shared Function Com_Banco(Tabelas As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                Tela_Teste.Traduzir_Comandos(ConexaoBd.CnBanco, Function(Sql) Replace(Replace(Replace(Sql, " WITH (NOLOCK)", ""), "DBO.", "", Compare:=CompareMethod.Text), "GETDATE()", "NOW()"))
                Try
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA " & Esquema)
                    ConexaoBd.CnBanco.Execute("SET search_path TO " & Esquema)
                    ConexaoBd.CnBanco.Execute(Tabelas)
                    Variaveis.Codigo_Filial = 1
                    Variaveis.Codigo_Usuario = 1
                    Acao()
                Finally
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Close()
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
    End Function

    Private Shared Sub Chamar(Tela As Form, Metodo As String)
        Tela.GetType().GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
    End Sub

    ''' <summary>Deletes item Item on the invoice items screen, opened from the lots screen showing lot 3.</summary>
    Private Shared Sub Excluir_Item(Item As Integer)
        Dim Forms = Tela_Teste.Formularios()
        Dim Lotes As PropertyInfo = Forms.GetType().GetProperty("frm_Lotes")
        Achar(Of Label)(CType(Lotes.GetValue(Forms), Form), "lbl_Cod").Text = "3"
        Try
            Using Tela As New frm_Lotes_Notas_Fiscais
                Achar(Of Label)(Tela, "lbl_ID").Text = CStr(Item)
                Achar(Of TextBox)(Tela, "ed_Lote").Text = "3"
                Achar(Of TextBox)(Tela, "ed_Item").Text = CStr(Item)
                Chamar(Tela, "Excluir")
            End Using
        Finally
            Lotes.SetValue(Forms, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A saved lot whose check for movements fails (here the movement tables can't be read): the delete stops as for
    ''' a lot with movements, and the lot stays.
    ''' </summary>
    <Fact>
    Public Sub Lote_cuja_verificacao_de_movimentos_falha_nao_e_excluido()
        Dim Restantes As Object = Nothing
        Dim Mensagens = Com_Banco("CREATE TABLE TBL_LOTES (CD_LOTE INT, DS_LOTE VARCHAR(50), CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP); " &
                                  "INSERT INTO TBL_LOTES VALUES (7, 'LOTE SETE', 1, NULL); " &
                                  "CREATE TABLE TBL_MATERIAIS_ESTOQUE_LOTES (CD_LOTE INT, CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP)",
            Sub()
                Using Tela As New frm_Lotes
                    Achar(Of Label)(Tela, "lbl_Cod").Text = "7"
                    Achar(Of TextBox)(Tela, "txt_Lote").Text = "LOTE SETE"
                    Chamar(Tela, "Excluir")
                End Using
                Restantes = ConexaoBd.CnBanco.Execute("SELECT COUNT(*) FROM TBL_LOTES WHERE CD_LOTE = 7").Fields(0).Value
            End Sub)
        Assert.Equal(1L, CLng(Restantes))
        Assert.Contains(Mensagens, Function(m) m IsNot Nothing AndAlso m.StartsWith("EXISTEM MOVIMENTAÇÕES PARA O LOTE ATUAL!"))
    End Sub

    ''' <summary>
    ''' Items 1, 2 and 3 of lot 3, item 1 saved again after the others (so the database returns it last): deleting item 2
    ''' numbers the rest 1 and 2, each its own.
    ''' </summary>
    <Fact>
    Public Sub Excluir_item_de_nota_renumera_os_demais_sem_repetir_numero()
        Dim Itens As New List(Of String)
        Com_Banco(Lote_E_Itens & "INSERT INTO TBL_LOTES_NOTAS_FISCAIS (CD_LOTE, CD_ITEM, NR_DOCUMENTO, DS_MATERIAL, NR_QUANTIDADE, NR_CAPACIDADE) " &
                  "VALUES (3, 1, 100, 'A', 1, 1), (3, 2, 101, 'B', 1, 1), (3, 3, 102, 'C', 1, 1); " &
                  "UPDATE TBL_LOTES_NOTAS_FISCAIS SET DS_MATERIAL = 'A2' WHERE CD_ITEM = 1",
            Sub()
                Excluir_Item(2)
                Dim Rs As ADODB.Recordset = ConexaoBd.CnBanco.Execute("SELECT CD_ITEM || ':' || DS_MATERIAL AS DS FROM TBL_LOTES_NOTAS_FISCAIS ORDER BY DS_MATERIAL")
                Do While Not Rs.EOF
                    Itens.Add(CStr(Rs.Fields("DS").Value))
                    Rs.MoveNext()
                Loop
                Rs.Close()
            End Sub)
        Assert.Equal({"1:A2", "2:C"}, Itens.ToArray())
    End Sub

    ''' <summary>The only item of lot 3 (10 x 2) deleted: the lot's quantity of product goes from 20 to 0.</summary>
    <Fact>
    Public Sub Excluir_o_unico_item_de_nota_zera_a_quantidade_do_lote()
        Dim Quantidade As Object = Nothing
        Com_Banco(Lote_E_Itens & "INSERT INTO TBL_LOTES_NOTAS_FISCAIS (CD_LOTE, CD_ITEM, NR_DOCUMENTO, DS_MATERIAL, NR_QUANTIDADE, NR_CAPACIDADE) " &
                  "VALUES (3, 1, 100, 'A', 10, 2)",
            Sub()
                Excluir_Item(1)
                Quantidade = ConexaoBd.CnBanco.Execute("SELECT NR_QUANTIDADE_PRODUTO FROM TBL_LOTES WHERE CD_LOTE = 3").Fields(0).Value
            End Sub)
        Assert.Equal(0D, CDec(Quantidade))
    End Sub

    ''' <summary>Product 5 belongs to branch 2 only: typed by its code on branch 1's lots screen, it is refused.</summary>
    <Fact>
    Public Sub Produto_de_outra_filial_e_recusado_pelo_codigo()
        Dim Validacao As New CancelEventArgs
        Dim Descricao As String = Nothing
        Com_Banco("CREATE TABLE SEL_MATERIAIS (CD_MATERIAL INT, CD_CODBARRA VARCHAR(20), CD_SUBGRUPO INT, DS_SUBGRUPO VARCHAR(50), " &
                  "DS_MATERIAL VARCHAR(50), CD_FILIAL_MATERIAL VARCHAR(20)); " &
                  "INSERT INTO SEL_MATERIAIS VALUES (5, '7890000000005', 1, 'SUBGRUPO', 'PRODUTO DA FILIAL 2', '2')",
            Sub()
                Using Tela As New frm_Lotes
                    Dim Produto = Achar(Of TextBox)(Tela, "txt_Produto")
                    Produto.Text = "5"
                    Levantar(Produto, "OnValidating", Validacao)
                    Descricao = Achar(Of Label)(Tela, "lbl_Produto").Text
                End Using
            End Sub)
        Assert.True(Validacao.Cancel)
        Assert.NotEqual("PRODUTO DA FILIAL 2", Descricao)
    End Sub

End Class
