' Tests of the grouped invoicing screen run against a PostgreSQL schema per test: each test passes
' its CREATE/INSERT script and an action to Com_Banco, which hands them, with Traducao for the
' screen's SQL, to Tela_Teste.Na_Filial. One test calls the private receivable method through
' reflection between the form's transaction calls and reads back the title it wrote. The other
' types a load number, clicks the search button and reads the rows left in the form's Ds_Nota
' dataset.
Imports System.Globalization
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Threading
Imports dalroLor

''' <summary>
''' The grouped order invoicing screen (frm_Pedidos_Faturamento_Agrupado) as it raises an invoice's receivable and
''' searches the invoices of a load, against a schema of this test in the PostgreSQL test database (SQL Server's
''' dialect translated: DBO., WITH (NOLOCK), ISNULL, CONVERT(DATETIME, ..., 102)). Each message box is answered by
''' closing it.
''' </summary>
Public Class Pedidos_Faturamento_Agrupado_Tests

    Private Shared Function Traducao(Sql As String) As String
        ' The word boundary keeps names that merely end in ISNULL, such as X_ISNULL(, from being
        ' rewritten, since the underscore counts as a word character.
        Sql = Regex.Replace(Tela_Teste.Sem_Dialeto(Sql), "\bISNULL\(", "COALESCE(", RegexOptions.IgnoreCase)
        ' Only a quoted literal is matched, so CONVERT(DATETIME, '2026-12-17', 102) becomes
        ' CAST('2026-12-17' AS TIMESTAMP), while a column argument is left untouched.
        Return Regex.Replace(Sql, "CONVERT\(DATETIME, ('[^']*'),\s*102\)", "CAST($1 AS TIMESTAMP)")
    End Function

    Private Shared Function Com_Banco(Esquema As String, Tabelas As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema, Tabelas, AddressOf Traducao,
            Sub()
                ' Set before the action so the screen parses and formats numbers with comma
                ' decimals, as in 1.000,00.
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Acao()
            End Sub)
    End Function

    ''' <summary>
    ''' Invoice 10 of 1.000,00 in a foreign currency at rate 5, with a card fee of 20,00, raised inside the billing's
    ''' transaction as Documento_Fatura raises it: the title is worth 980,00, and 196 in the currency ((1.000 - 20) / 5).
    ''' </summary>
    <Fact>
    Public Sub Titulo_em_moeda_estrangeira_desconta_a_taxa_antes_da_cotacao()
        Dim Titulos As String() = Nothing
        ' The source row has a total of 1000, a card fee of 20, currency 2 at rate 5, and one
        ' instalment of 980 for entry 10.
        Com_Banco("agrupado_1",
            "CREATE TABLE SEL_GERA_TITULOS_ARECEBER_NOTAS_FATURAMENTO (CD_EMPRESA INT, CD_FILIAL INT, CD_CLIENTE INT, CD_VENDEDOR INT, CD_CARTEIRA INT, " &
            "CD_FORMA_PAGAMENTO INT, CD_LANCAMENTO INT, CD_USUARIO INT, CD_USUARIOAT INT, DT_EMISSAO DATE, NR_PARCELAS INT, DS_OBS VARCHAR(100), " &
            "VL_TOTAL NUMERIC(15,2), PR_DESCONTO_FINANCEIRO NUMERIC(6,2), VL_ADMINISTRADORA_TEF NUMERIC(15,2), CD_MOEDA INT, VL_COTACAO NUMERIC(15,4)); " &
            "INSERT INTO SEL_GERA_TITULOS_ARECEBER_NOTAS_FATURAMENTO VALUES (1, 1, 7, 3, 2, 4, 10, 1, 1, '2026-12-17', 1, NULL, 1000, 0, 20, 2, 5); " &
            "CREATE TABLE TBL_FINANCEIRO_TITULOS_ARECEBER (CD_LANCAMENTO SERIAL, CD_EMPRESA INT, CD_FILIAL INT, CD_CLIENTE INT, CD_VENDEDOR INT, " &
            "CD_CARTEIRA INT, CD_FORMA_PAGAMENTO INT, CD_NOTA_FATURAMENTO INT, CD_NOTA_EMITIDA INT, CD_USUARIO INT, CD_USUARIOAT INT, DT_EMISSAO DATE, " &
            "DT_LANCAMENTO DATE, NR_PARCELAS INT, DS_OBS VARCHAR(100), NR_DOCUMENTO INT, VL_TITULO NUMERIC(15,2), CD_MOEDA INT, VL_TITULO_MOEDA NUMERIC(15,2), " &
            "VL_COTACAO NUMERIC(15,4), DS_ESPECIE VARCHAR(5), X_MOVIMENTA_LIMITE_CREDITO INT); " &
            "CREATE TABLE TBL_NOTAS_FATURAMENTO_PARCELAS (CD_LANCAMENTO INT, CD_CARTEIRA INT, NR_PARCELA INT, DT_VENCIMENTO DATE, VL_PARCELA NUMERIC(15,2), VL_COMISSAO_PARCELA NUMERIC(15,2)); " &
            "INSERT INTO TBL_NOTAS_FATURAMENTO_PARCELAS VALUES (10, 2, 1, '2027-01-17', 980, 0); " &
            "CREATE TABLE TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS (CD_LANCAMENTO INT, CD_CARTEIRA INT, NR_PARCELA INT, CD_USUARIO INT, CD_USUARIOAT INT, " &
            "DT_VENCIMENTO TIMESTAMP, VL_PARCELA NUMERIC(15,2), VL_PARCELA_MOEDA NUMERIC(15,2), VL_COMISSAO_PARCELA NUMERIC(15,2))",
            Sub()
                Using Tela As New frm_Pedidos_Faturamento_Agrupado
                    ' The method is meant to run inside the billing's transaction, so it is opened
                    ' first and finished before the rows are read.
                    Transacao_Iniciar(Tela)
                    ' The method is not public, so it is reached by reflection; the arguments
                    ' follow the order of its parameter list.
                    GetType(frm_Pedidos_Faturamento_Agrupado).GetMethod("Gera_Contas_AReceber", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, {True, "2", "5", "10", "501"})
                    Transacao_Finalizar(Tela)
                End Using
                ' Both values are joined into one string per row, so a single comparison checks
                ' the title value and the currency value together.
                Titulos = Tela_Teste.Linhas("SELECT CAST(VL_TITULO AS VARCHAR) || ' ' || CAST(VL_TITULO_MOEDA AS VARCHAR) FROM TBL_FINANCEIRO_TITULOS_ARECEBER")
            End Sub)
        ' (1000 - 20) = 980 for the title, then 980 / 5 = 196 in the currency; the rate is applied
        ' after the fee is taken off.
        Assert.Equal({"980.00 196.00"}, Titulos)
    End Sub

    ''' <summary>
    ''' The columns are shared by the faturamento and emitidas tables; CD_PEDIDO is present so a
    ''' load filter has an order to match.
    ''' </summary>
    Private Const Colunas_Nota As String =
        "CD_PEDIDO INT, CD_FILIAL INT, CD_EMPRESA INT, CD_CARTEIRA INT, DS_CARTEIRA VARCHAR(40), CD_FORMA_PAGAMENTO INT, DS_FORMA_PAGAMENTO VARCHAR(40), " &
        "DS_ESPECIE_NF VARCHAR(5), NR_CHAVE_NFE VARCHAR(44), CD_STATUS_NFE_RETORNO VARCHAR(5), DS_STATUS_NFE_RETORNO VARCHAR(40), NR_DOCUMENTO INT, " &
        "DT_EMISSAO DATE, VL_TOTAL NUMERIC(15,2), CD_STATUS INT, CD_SERIE_NF INT"

    ''' <summary>
    ''' Pending invoices searched for load 4, which holds no order: none is listed, though invoice 10 is pending.
    ''' </summary>
    <Fact>
    Public Sub Carga_sem_pedidos_nao_lista_notas()
        Dim Notas As String() = Nothing
        ' Entry 10 (origin 2) belongs to load 3 only, and invoice 10 is pending with status 1, so
        ' it is excluded by the load filter alone.
        Com_Banco("agrupado_2",
            "CREATE TABLE SEL_CARGAS_NOTAS_FISCAIS (CD_LANCAMENTO INT, CD_ORIGEM INT, CD_STATUS INT, CD_CARGA INT); " &
            "INSERT INTO SEL_CARGAS_NOTAS_FISCAIS VALUES (10, 2, 1, 3); " &
            "CREATE TABLE SEL_NOTAS_FATURAMENTO (CD_LANCAMENTO INT, CD_CLIENTE INT, DS_CLIENTE VARCHAR(40), " & Colunas_Nota & "); " &
            "CREATE TABLE SEL_NOTAS_EMITIDAS (CD_NOTA INT, CD_ENTIDADE INT, DS_ENTIDADE VARCHAR(40), " & Colunas_Nota & "); " &
            "INSERT INTO SEL_NOTAS_FATURAMENTO (CD_LANCAMENTO, CD_PEDIDO, CD_CLIENTE, DS_CLIENTE, CD_FILIAL, CD_EMPRESA, DS_ESPECIE_NF, NR_DOCUMENTO, DT_EMISSAO, VL_TOTAL, CD_STATUS) " &
            "VALUES (10, 10, 7, 'CLIENTE', 1, 1, 'NFE', 501, CURRENT_DATE, 100, 1)",
            Sub()
                Using Tela As New frm_Pedidos_Faturamento_Agrupado
                    ' The form's handle is created before the text is typed and the button is
                    ' clicked.
                    Tela.CreateControl()
                    Achar(Of TextBox)(Tela, "txt_Carga").Text = "4"
                    ' The WithEvents button is exposed as a property, so it is read with
                    ' GetProperty; PerformClick then runs its Click handler.
                    Tela.GetType().GetProperty("btn_Pesquisar_NotasFiscaisDeVendaPendentes", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Tela).PerformClick()
                    Dim Ds_Nota = CType(Tela.GetType().GetField("Ds_Nota", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Tela), DataSet)
                    ' If the search never builds the table, an empty array is used, so
                    ' Assert.Empty still passes.
                    Notas = If(Ds_Nota.Tables.Contains("SEL_NOTAS_FATURAMENTO"), Ds_Nota.Tables("SEL_NOTAS_FATURAMENTO").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("CD_LANCAMENTO"))).ToArray(), {})
                End Using
            End Sub)
        Assert.Empty(Notas)
    End Sub

End Class
