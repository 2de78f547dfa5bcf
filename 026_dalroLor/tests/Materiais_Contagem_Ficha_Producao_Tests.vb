Imports System.IO
Imports System.Reflection
Imports dalroLor

''' <summary>
''' The items of a stock count (frm_Materiais_Contagem_Estoque_Itens): the collector import and the renumbering of
''' the items after one is removed, against a schema of this test in the PostgreSQL test database (SQL Server's
''' dialect translated: DBO., WITH (NOLOCK), ISNULL). Each message box is answered by closing it, which is no "No".
''' </summary>
Public Class Materiais_Contagem_Ficha_Producao_Tests

    Private Const Esquema As String = "materiais_contagem_ficha_producao_teste"

    ''' <summary>
    ''' Count 7 holds items 1 and 2 when a collector file is imported whose line has no valid quantity: the import
    ''' stops, and the items counted before it stay.
    ''' </summary>
    <Fact>
    Public Sub Importacao_do_coletor_que_falha_mantem_os_itens_ja_contados()
        Dim Arquivo As String = Path.Combine(Path.GetTempPath(), "contagem_coletor.txt")
        File.WriteAllText(Arquivo, "100,DOZE" & vbCrLf)
        Dim Itens As String = ""
        Tela_Teste.Executar(
            Sub()
                Dim Tela = Contagem_Itens(Sub(Cn) Cn.Execute("INSERT INTO TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS VALUES (7, 1, 100), (7, 2, 200)"))
                Try
                    Achar(Of TextBox)(Tela, "ed_Lancamento").Text = "7"
                    GetType(frm_Materiais_Contagem_Estoque_Itens).GetMethod("Importar_Produtos_Coletor", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, {Arquivo})
                    Itens = Itens_Da_Contagem()
                Finally
                    Fim(Tela)
                    File.Delete(Arquivo)
                End Try
            End Sub)
        Assert.Equal("1:100|2:200", Itens)
    End Sub

    ''' <summary>
    ''' A collector file counts 5 of product 100, which has 10 in stock, then 3 of product 200, which has no stock
    ''' row: product 200's item stores no stock and a difference of 3, not product 100's stock.
    ''' </summary>
    <Fact>
    Public Sub Importacao_do_coletor_grava_o_estoque_de_cada_produto()
        Dim Arquivo As String = Path.Combine(Path.GetTempPath(), "contagem_coletor_estoque.txt")
        File.WriteAllText(Arquivo, "100,5" & vbCrLf & "200,3" & vbCrLf)
        Dim Itens As String = ""
        Tela_Teste.Executar(
            Sub()
                Dim Tela = Contagem_Itens(
                    Sub(Cn)
                        Cn.Execute("CREATE TABLE TBL_MATERIAIS (CD_MATERIAL INT, DS_MATERIAL VARCHAR(200), CD_CODBARRA VARCHAR(20), CD_IDENTIFICACAO VARCHAR(20), X_ATIVO INT, CD_FILIAL_MATERIAL VARCHAR(20)); " &
                                   "INSERT INTO TBL_MATERIAIS VALUES (100, 'PARAFUSO', NULL, NULL, 1, NULL), (200, 'ARRUELA', NULL, NULL, 1, NULL)")
                        Cn.Execute("CREATE TABLE TBL_MATERIAIS_CODIGOS_IDENTIFICACAO (CD_MATERIAL INT, CD_IDENTIFICACAO VARCHAR(20))")
                        ' The stock query's columns; only product 100 has a row.
                        Cn.Execute("CREATE TABLE SEL_CONSULTA_ESTOQUE_KARDEX (CD_MATERIAL INT, CD_FILIAL INT, CD_EMPRESA INT, NR_ESTOQUE NUMERIC, " &
                                   String.Join(", ", {"NR_ESTOQUE_RESERVADO", "NR_ESTOQUE_MINIMO", "VL_CUSTO_MEDIO", "VL_ULTIMA_COMPRA", "DS_FILIAL", "DS_MATERIAL", "VL_VENDA",
                                                      "VL_MINIMO_VENDA", "CD_CODBARRA", "CD_IDENTIFICACAO", "NR_QUANTIDADE_ORDEM_COMPRA", "NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO",
                                                      "NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO", "NR_QUANTIDADE_PEDIDOS", "NR_QUANTIDADE_ORCAMENTO", "DS_UNIDADE", "NR_ESTOQUE_DISPONIVEL",
                                                      "X_ESTOQUE", "CD_MARCA", "CD_SUBGRUPO", "CD_GRUPO", "NR_QUANTIDADE_ORDEM_SERVICO", "NR_QUANTIDADE_REQUISICAO", "CD_INTELIGENTE",
                                                      "DS_OBS", "DS_MARCA", "DS_SUBGRUPO", "DS_MATERIAL_NF", "X_ATIVO", "DS_GRUPO", "DT_ULTIMA_COMPRA", "VL_CUSTO_FINAL",
                                                      "VL_CUSTO_REPOSICAO", "VL_VENDA_COM_IPI"}.Select(Function(Coluna) Coluna & " VARCHAR(20)")) & "); " &
                                   "INSERT INTO SEL_CONSULTA_ESTOQUE_KARDEX (CD_MATERIAL, CD_FILIAL, CD_EMPRESA, NR_ESTOQUE) VALUES (100, 1, 1, 10)")
                    End Sub)
                Try
                    Variaveis.Codigo_Filial = 1
                    Variaveis.Codigo_Empresa = 1
                    Variaveis.Codigo_Usuario = 1
                    Achar(Of TextBox)(Tela, "ed_Lancamento").Text = "7"
                    GetType(frm_Materiais_Contagem_Estoque_Itens).GetMethod("Importar_Produtos_Coletor", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, {Arquivo})
                    Itens = Itens_Da_Contagem(" || ':' || CAST(NR_QUANTIDADE_CONTAGEM AS INT) || ':' || CAST(NR_ESTOQUE_ATUAL AS INT) || ':' || CAST(NR_QUANTIDADE_ESTOQUE AS INT)")
                Finally
                    Fim(Tela)
                    File.Delete(Arquivo)
                End Try
            End Sub)
        Assert.Equal("1:100:5:10:-5|2:200:3:0:3", Itens)
    End Sub

    ''' <summary>
    ''' Count 7 keeps items 4, 1 and 3 (stored in that order) after item 2 was removed: they are renumbered 1, 2, 3
    ''' by their old numbers, with no number given twice.
    ''' </summary>
    <Fact>
    Public Sub Renumeracao_dos_itens_segue_o_numero_antigo_sem_repetir()
        Dim Itens As String = ""
        Tela_Teste.Executar(
            Sub()
                Dim Tela = Contagem_Itens(Sub(Cn) Cn.Execute("INSERT INTO TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS VALUES (7, 4, 400), (7, 1, 100), (7, 3, 300)"))
                Try
                    Achar(Of TextBox)(Tela, "ed_Lancamento").Text = "7"
                    GetType(frm_Materiais_Contagem_Estoque_Itens).GetMethod("Atualiza_Item", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
                    Itens = Itens_Da_Contagem()
                Finally
                    Fim(Tela)
                End Try
            End Sub)
        Assert.Equal("1:100|2:300|3:400", Itens)
    End Sub

    ''' <summary>
    ''' The items screen as its designer builds it (its field initialisers ask the IoC kernel for a data context,
    ''' which none of these jobs uses), on the test's schema with the count's items table filled by Dados.
    ''' </summary>
    Private Function Contagem_Itens(Dados As Action(Of ADODB.Connection)) As frm_Materiais_Contagem_Estoque_Itens
        Tela_Teste.Principal_Sem_Login()
        ConexaoBd.CnBanco = New ADODB.Connection
        ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
        Tela_Teste.Traduzir_Comandos(ConexaoBd.CnBanco, Function(Sql) Replace(Replace(Replace(Replace(Replace(Sql, " WITH (NOLOCK)", ""), "DBO.", ""), "ISNULL(", "COALESCE("), "GETDATE()", "NOW()"), "SELECT TOP 1 ", "SELECT "))
        ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
        ConexaoBd.CnBanco.Execute("CREATE SCHEMA " & Esquema)
        ConexaoBd.CnBanco.Execute("SET search_path TO " & Esquema)
        ConexaoBd.CnBanco.Execute("CREATE TABLE TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS (CD_LANCAMENTO INT, CD_ITEM INT, CD_MATERIAL INT, DS_MATERIAL VARCHAR(200), CD_USUARIO INT, " &
                                  "CD_USUARIOAT INT, DS_OBS VARCHAR(200), NR_QUANTIDADE_CONTAGEM NUMERIC, NR_QUANTIDADE_ESTOQUE NUMERIC, NR_ESTOQUE_ATUAL NUMERIC, " &
                                  "DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP)")
        Dados(ConexaoBd.CnBanco)
        Dim Tela = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(frm_Materiais_Contagem_Estoque_Itens)), frm_Materiais_Contagem_Estoque_Itens)
        GetType(Form).GetConstructor(Type.EmptyTypes).Invoke(Tela, Nothing)
        GetType(frm_Materiais_Contagem_Estoque_Itens).GetMethod("InitializeComponent", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
        Return Tela
    End Function

    ''' <summary>The count's items as "item:product", and the columns Mais adds, by item.</summary>
    Private Function Itens_Da_Contagem(Optional Mais As String = "") As String
        Dim Lidos As New List(Of String)
        Dim Rs As ADODB.Recordset = ConexaoBd.CnBanco.Execute("SELECT CD_ITEM || ':' || CD_MATERIAL" & Mais & " AS DS FROM TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS WHERE CD_LANCAMENTO = 7 ORDER BY CD_ITEM, CD_MATERIAL")
        Do While Not Rs.EOF
            Lidos.Add(CStr(Rs.Fields("DS").Value))
            Rs.MoveNext()
        Loop
        Rs.Close()
        Return String.Join("|", Lidos)
    End Function

    Private Sub Fim(Tela As Form)
        Tela.Dispose()
        ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
        ConexaoBd.CnBanco.Close()
        Tela_Teste.Definir_Principal(Nothing)
    End Sub

End Class
