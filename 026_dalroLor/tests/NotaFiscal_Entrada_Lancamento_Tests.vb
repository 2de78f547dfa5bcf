Imports System.Reflection
Imports System.Text.RegularExpressions
Imports dalroLor

''' <summary>
''' The inbound invoice screen (frm_NotaFiscal_Entrada) checking an entry against its purchase order and taking the
''' currency rate, against a schema of this test in the PostgreSQL test database (SQL Server's dialect translated:
''' DBO., WITH (NOLOCK), TOP 1). Each message box is closed as it shows, and its text is kept.
''' </summary>
Public Class NotaFiscal_Entrada_Lancamento_Tests

    Private Const Esquema As String = "notafiscal_entrada_lancamento_teste"

    Private Shared Function Traducao(Sql As String) As String
        Sql = Regex.Replace(Replace(Sql, " WITH (NOLOCK)", ""), "\bDBO\.", "", RegexOptions.IgnoreCase)
        Return Regex.Replace(Sql, "\bTOP 1 ", "", RegexOptions.IgnoreCase)
    End Function

    ''' <summary>Runs Acao on the screen, with the connection on this test's schema, which Tabelas fills first and which is dropped after.</summary>
    Private Shared Function Na_Tela(Tabelas As String, Acao As Action(Of frm_NotaFiscal_Entrada)) As List(Of String)
        Return Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Tela_Teste.Em_Esquema(Esquema, Tabelas, AddressOf Traducao,
                    Sub()
                        Using Tela As New frm_NotaFiscal_Entrada
                            Acao(Tela)
                        End Using
                    End Sub)
            End Sub)
    End Function

    Private Shared Function Chamar(Tela As Form, Metodo As String) As Object
        Return GetType(frm_NotaFiscal_Entrada).GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
    End Function

    ''' <summary>
    ''' Order 5 asks for 10 of product 20; entry 9 receives it on two lines, 4 and then Segunda. The entry matches the
    ''' order only when the lines add up to the 10 ordered.
    ''' </summary>
    <Theory>
    <InlineData(6, True)>
    <InlineData(5, False)>
    Public Sub Produto_recebido_em_duas_linhas_confere_com_a_ordem_pela_soma(Segunda As Integer, Confere As Boolean)
        Dim Resultado As Object = Nothing
        Dim Mensagens = Na_Tela("CREATE TABLE TBL_COMPRAS_ORDEM_COMPRA_ITENS (CD_ORDEM_COMPRA INT, CD_MATERIAL INT, DS_MATERIAL VARCHAR(40), NR_QUANTIDADE NUMERIC); " &
                                "INSERT INTO TBL_COMPRAS_ORDEM_COMPRA_ITENS VALUES (5, 20, 'PARAFUSO', 10); " &
                                "CREATE TABLE TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS (CD_ENTRADA INT, CD_MATERIAL INT, DS_MATERIAL VARCHAR(40), NR_QUANTIDADE NUMERIC); " &
                                "INSERT INTO TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS VALUES (9, 20, 'PARAFUSO', 4), (9, 20, 'PARAFUSO', " & Segunda & ")",
            Sub(Tela)
                GetType(frm_NotaFiscal_Entrada).GetField("X_Verificar_Qtde_OC", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Tela, True)
                Tela_Teste.Achar(Of TextBox)(Tela, "txt_Ordem_Compra").Text = "5"
                Tela_Teste.Achar(Of Label)(Tela, "lbl_Cod").Text = "9"
                Resultado = Chamar(Tela, "Verifica_Qtde_OC")
            End Sub)
        Assert.Equal(Confere, CBool(Resultado))
        Assert.Equal(Not Confere, Mensagens.Any(Function(m) m IsNot Nothing AndAlso m.StartsWith("LANÇAMENTO NÃO CONFERE COM A ORDEM DE COMPRA")))
    End Sub

    ''' <summary>Currency 2 has only a rate of zero on file: the entry takes the rate 1, as a currency with no rate does.</summary>
    <Fact>
    Public Sub Moeda_so_com_cotacao_zero_fica_com_cotacao_um()
        Dim Cotacao As String = Nothing
        Na_Tela("CREATE TABLE TBL_FINANCEIRO_MOEDAS_COTACAO (CD_MOEDA INT, DT_COTACAO DATE, VL_COTACAO NUMERIC); " &
                "INSERT INTO TBL_FINANCEIRO_MOEDAS_COTACAO VALUES (2, '2026-12-01', 0)",
            Sub(Tela)
                Tela_Teste.Achar(Of TextBox)(Tela, "txt_Moeda").Text = "2"
                Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtEmissao").Text = "2026-12-01"
                Tela_Teste.Achar(Of TextBox)(Tela, "txt_VlCotacao").Text = ""
                Chamar(Tela, "Get_Cotacao_Moeda")
                Cotacao = Tela_Teste.Achar(Of TextBox)(Tela, "txt_VlCotacao").Text
            End Sub)
        Assert.Equal("1", Cotacao)
    End Sub

End Class
