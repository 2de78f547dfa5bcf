Imports System.Globalization
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Threading
Imports dalroLor

''' <summary>
''' The service items of an invoice (frm_Notas_Faturamento_Servicos) and its instalments (frm_Notas_Faturamento_Parcelas),
''' as a user drives them, against a schema of this test in the PostgreSQL test database (SQL Server's dialect
''' translated: DBO., WITH (NOLOCK), ISNULL, + joining text, the ABNT rounding function).
''' </summary>
Public Class Notas_Faturamento_Servicos_Parcelas_Tests

    Private Const Esquema As String = "notas_faturamento_servicos_parcelas_teste"

    ''' <summary>Runs Acao on a connection to this test's schema, which Tabelas fills first and which is dropped after.</summary>
    Private Shared Function Com_Banco(Tabelas As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema, Tabelas,
            Function(Sql) Regex.Replace(Regex.Replace(Replace(Replace(Replace(Sql, " WITH (NOLOCK)", ""), "';' + ", "';' || "), " + ';'", " || ';'"),
                                                      "\bDBO\.", "", RegexOptions.IgnoreCase), "\bISNULL\(", "COALESCE(", RegexOptions.IgnoreCase),
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Acao()
            End Sub)
    End Function

    ''' <summary>
    ''' Entry 5 with two services, of 100,00 and 50,00, loaded in the item grid with the second one selected, as after a
    ''' save: the totals shown are those of the entry, two services of 150,00, not of the selected one.
    ''' </summary>
    <Fact>
    Public Sub Totais_dos_servicos_sao_os_do_lancamento_com_uma_linha_selecionada()
        Dim Quantidade As String = Nothing, Total As String = Nothing
        Dim Mensagens = Com_Banco("CREATE FUNCTION ArredondamentoABNT(NUMERIC, INT) RETURNS NUMERIC LANGUAGE SQL AS 'SELECT ROUND($1, $2)'; " &
                  "CREATE TABLE TBL_NOTAS_FATURAMENTO_SERVICOS (CD_LANCAMENTO INT, CD_ITEM INT, VL_BASE_ISS NUMERIC, VL_BASE_INSS NUMERIC, VL_CSLL NUMERIC, " &
                  "VL_PIS NUMERIC, VL_COFINS NUMERIC, VL_ISS NUMERIC, VL_INSS NUMERIC, VL_IRRF NUMERIC, VL_PIS_RETIDO NUMERIC, VL_COFINS_RETIDO NUMERIC, " &
                  "VL_CSLL_RETIDO NUMERIC, VL_IRRF_RETIDO NUMERIC, VL_ISS_RETIDO NUMERIC, VL_INSS_RETIDO NUMERIC, VL_TOTAL NUMERIC, VL_IMPOSTO_SELETIVO NUMERIC, " &
                  "VL_IBS_MUNICIPAL NUMERIC, VL_IBS_ESTADUAL NUMERIC, VL_CBS NUMERIC, VL_BASE_IMPOSTO_SELETIVO NUMERIC, VL_BASE_CBS NUMERIC); " &
                  "INSERT INTO TBL_NOTAS_FATURAMENTO_SERVICOS (CD_LANCAMENTO, CD_ITEM, VL_BASE_ISS, VL_ISS, VL_TOTAL) VALUES (5, 1, 100, 5, 100), (5, 2, 50, 2.5, 50); " &
                  "CREATE VIEW SEL_NOTAS_FATURAMENTO_SERVICOS AS SELECT * FROM TBL_NOTAS_FATURAMENTO_SERVICOS",
            Sub()
                Using Tela As New frm_Notas_Faturamento_Servicos
                    Tela.CreateControl()
                    ' The totals recordset on the open connection, as the screen's Shown leaves it.
                    Dim Totais = CType(GetType(frm_Notas_Faturamento_Servicos).GetField("TbNotaFaturamento_Total", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Tela), ADODB.Recordset)
                    Totais.ActiveConnection = ConexaoBd.CnBanco
                    Totais.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Achar(Of TextBox)(Tela, "ed_Lancamento").Text = "5"
                    Dim Itens As New DataTable
                    Itens.Columns.Add("CD_ITEM", GetType(Integer))
                    Itens.Rows.Add(1)
                    Itens.Rows.Add(2)
                    Dim Grade = Achar(Of DataGridView)(Tela, "dgv_Detalhamento")
                    Grade.DataSource = Itens
                    Grade.CurrentCell = Grade.Rows(1).Cells("CD_ITEM")
                    GetType(frm_Notas_Faturamento_Servicos).GetMethod("Carrega_Totais_Itens", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
                    Quantidade = Achar(Of TextBox)(Tela, "ed_TotalQuantidade").Text
                    Total = Achar(Of TextBox)(Tela, "ed_TotalVl_Servicos").Text
                End Using
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal(2D, Decimal.Parse(Quantidade, New CultureInfo("pt-BR")))
        Assert.Equal(150D, Decimal.Parse(Total, New CultureInfo("pt-BR")))
    End Sub

    ''' <summary>
    ''' A due date picked in the instalment screen's calendar is written into the due date box as day/month/year.
    ''' </summary>
    <Fact>
    Public Sub Vencimento_escolhido_no_calendario_vai_para_a_caixa_como_dia_mes_ano()
        Dim Vencimento As String = Nothing
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Try
                    Using Tela As New frm_Notas_Faturamento_Parcelas
                        Tela.CreateControl()
                        Dim Campo = Function(Nome As String) CType(GetType(frm_Notas_Faturamento_Parcelas).GetProperty(Nome, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Tela), Control)
                        CType(Campo("dtp_Vencimento"), DateTimePicker).Value = New Date(2026, 3, 15)
                        Vencimento = Campo("txt_DtVencimento").Text
                    End Using
                Finally
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Assert.Equal(Format(New Date(2026, 3, 15), "dd/MM/yyyy"), Vencimento)
    End Sub

    ''' <summary>
    ''' A service item not priced yet (total 0,00) whose discount value of 0,00 is confirmed: the discount percentage is 0,
    ''' a number the item can be saved with.
    ''' </summary>
    <Fact>
    Public Sub Desconto_confirmado_com_o_total_zerado_deixa_o_percentual_em_zero()
        Dim Percentual As String = Nothing
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Tela_Teste.Principal_Sem_Login()
                Try
                    Using Tela As New frm_Notas_Faturamento_Servicos
                        Tela.CreateControl()
                        Achar(Of TextBox)(Tela, "ed_VlTotal").Text = "0,00"
                        Dim Desconto = Achar(Of TextBox)(Tela, "txt_VlDesconto")
                        Desconto.Text = "0,00"
                        Levantar(Desconto, "OnValidating", New System.ComponentModel.CancelEventArgs)
                        Percentual = Achar(Of TextBox)(Tela, "txt_PrDesconto").Text
                    End Using
                Finally
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal(0D, Decimal.Parse(Percentual, New CultureInfo("pt-BR")))
    End Sub

    ''' <summary>
    ''' In branch 5, a new service item takes the client's salesperson only where the salesperson's branch list names
    ''' branch 5 as a whole code: the one of branches 3 and 51 is not taken, the one of branches 3 and 5 is.
    ''' </summary>
    <Fact>
    Public Sub Vendedor_do_cliente_so_vem_com_a_filial_inteira_na_lista_de_acesso()
        Dim Vendedores As New List(Of String)
        Dim Mensagens = Com_Banco("CREATE TABLE TBL_ENTIDADES (CD_ENTIDADE INT, CD_VENDEDOR INT, DS_ENTIDADE VARCHAR(60), DS_FILIAIS_ACESSO VARCHAR(60)); " &
                                  "INSERT INTO TBL_ENTIDADES VALUES (200, 7, 'CLIENTE A', NULL), (201, 8, 'CLIENTE B', NULL), " &
                                  "(7, NULL, 'VENDEDOR DAS FILIAIS 3 E 51', '3;51'), (8, NULL, 'VENDEDOR DAS FILIAIS 3 E 5', '3;5')",
            Sub()
                Variaveis.Codigo_Filial = 5
                Using Tela As New frm_Notas_Faturamento_Servicos
                    Tela.CreateControl()
                    Dim Cabecalho = GetType(frm_Notas_Faturamento_Servicos).GetField("Dados_Cabecalho", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Tela)
                    Dim Buscar = GetType(frm_Notas_Faturamento_Servicos).GetMethod("Get_Vendedor_Cliente", BindingFlags.Instance Or BindingFlags.NonPublic)
                    For Each Cliente In {"200", "201"}
                        Achar(Of TextBox)(Tela, "txt_Vendedor").Text = ""
                        CType(Cabecalho, Dados_Cabecalho).Cod_Entidade.Text = Cliente
                        Buscar.Invoke(Tela, Nothing)
                        Vendedores.Add(Achar(Of TextBox)(Tela, "txt_Vendedor").Text)
                    Next
                End Using
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal({"", "8"}, Vendedores.ToArray())
    End Sub

End Class
