Imports System.ComponentModel
Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports dalroLor

''' <summary>
''' The renegotiation screen (frm_Financeiro_Renegociacao) as its designer builds it: the discount check of the grid, the
''' grouping option and the update of the chosen instalments, this last against a schema of this test in the PostgreSQL
''' test database (SQL Server's dialect translated: DBO., GETDATE()).
''' </summary>
Public Class Financeiro_Renegociacao_Tests

    ''' <summary>
    ''' A user whose value limit is blank (no value stored) and whose percentage limit is 10 gives a discount of 50,00 on a
    ''' balance of 400,00 (12,5%): the percentage limit refuses it and the discount goes back to 0.
    ''' </summary>
    <Fact>
    Public Sub Desconto_com_limite_de_valor_em_branco_confere_o_percentual()
        Dim Desconto As Object = Nothing
        Dim Mostradas = Tela_Teste.Executar(
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Renegociacao)()
                    Tela_Teste.Definir(Tela, "Vl_Desconto_Maximo", "")
                    Tela_Teste.Definir(Tela, "Pr_Desconto_Maximo", "10")
                    Tela_Teste.Definir(Tela, "Vl_Desconto_Maximo_Grupo", "0")
                    Tela_Teste.Definir(Tela, "Pr_Desconto_Maximo_Grupo", "0")
                    Tela_Teste.Definir(Tela, "Cd_Grupo_Usuario", "")
                    Tela_Teste.Definir(Tela, "Index", "0")
                    Dim Grade = Tela_Teste.Achar(Of DataGridView)(Tela, "dgv_Pesquisa")
                    Grade.Rows.Add()
                    Grade.Rows(0).Cells("VL_SALDO").Value = 400
                    Grade.Rows(0).Cells("VL_DESCONTO").Value = 50
                    Tela.Grid_Validar_Desconto(Grade, New CancelEventArgs)
                    Desconto = Grade.Rows(0).Cells("VL_DESCONTO").Value
                End Using
            End Sub)
        Assert.Equal({"O Percentual de Desconto Informado não está Autorizado para o Usuário." & vbNewLine & "Percentual Máximo de Desconto Configurado: 10"}, Mostradas.ToArray())
        Assert.Equal("0", Desconto)
    End Sub

    ''' <summary>
    ''' Choosing a grouping with bank slips and then "Não" again enables the account field and its search button again.
    ''' </summary>
    <Fact>
    Public Sub Agrupamento_de_volta_a_nao_habilita_a_pesquisa_da_conta()
        Dim Campo As Boolean, Botao As Boolean
        Tela_Teste.Executar(
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Renegociacao)()
                    Dim Agrupamento = Tela_Teste.Achar(Of ComboBox)(Tela, "cmbAgrupamentoTitulos")
                    Agrupamento.SelectedIndex = 1
                    Agrupamento.SelectedIndex = 0
                    Campo = Tela_Teste.Achar(Of TextBox)(Tela, "txtContaCorrenteRenegociacao").Enabled
                    Botao = Tela_Teste.Achar(Of Button)(Tela, "btnContaCorrenteRenegociacao").Enabled
                End Using
            End Sub)
        Assert.True(Campo)
        Assert.True(Botao)
    End Sub

    ''' <summary>
    ''' The first renegotiation of instalment 1 of title 5 (balance 400,00) with 2% interest and 1% fine stores the interest
    ''' and the fine as amounts of the balance, 8,00 and 4,00, also in the columns the settlement adds.
    ''' </summary>
    <Fact>
    Public Sub Primeira_renegociacao_grava_juros_e_multa_em_valor()
        Dim Gravados As String() = Nothing
        Tela_Teste.Na_Filial("renegociacao", "CREATE TABLE TMP_FINANCEIRO_RENEGOCIACAO (CD_USUARIO INT, X_ATUALIZAR INT, CD_LANCAMENTO INT, NR_PARCELA INT, " &
                  "CD_ID_PARCELA INT, DT_VENCIMENTO TIMESTAMP, VL_PARCELA NUMERIC(12,2), VL_SALDO NUMERIC(12,2), VL_SALDO_JUROS NUMERIC(12,2), " &
                  "VL_DESCONTO NUMERIC(12,2), VL_JUROS_MENSAL NUMERIC(12,2), VL_MULTA_MENSAL NUMERIC(12,2)); " &
                  "INSERT INTO TMP_FINANCEIRO_RENEGOCIACAO VALUES (1, 1, 5, 1, 50, '2026-11-10', 400, 400, 412, 0, 8, 4); " &
                  "CREATE TABLE TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS (CD_LANCAMENTO INT, NR_PARCELA INT, X_GEROU_REMESSA INT, DT_ATUALIZACAO TIMESTAMP, " &
                  "DT_VENCIMENTO TIMESTAMP, VL_PARCELA NUMERIC(12,2), VL_PARCELA_ORIGINAL NUMERIC(12,2), VL_DESCONTO_CALCULADO NUMERIC(12,2), " &
                  "VL_JUROS_CALCULADO NUMERIC(12,2), VL_MULTA_CALCULADO NUMERIC(12,2), VL_PARCELA_ORIGINAL_BAIXA_TITULOS NUMERIC(12,2), " &
                  "VL_SALDO_ORIGINAL_BAIXA_TITULOS NUMERIC(12,2), VL_JUROS_CALCULADO_BAIXA_TITULOS NUMERIC(12,2), VL_MULTA_CALCULADO_BAIXA_TITULOS NUMERIC(12,2), CD_USUARIOAT INT); " &
                  "INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS VALUES (5, 1, 0, NULL, '2026-11-10', 400, 0, 0, 0, 0, 0, 0, 0, 0, 1); " &
                  "CREATE TABLE TBL_FINANCEIRO_TITULOS_ARECEBER (CD_LANCAMENTO INT, DT_ATUALIZACAO TIMESTAMP, VL_TITULO_ORIGINAL NUMERIC(12,2), VL_TITULO NUMERIC(12,2), CD_USUARIOAT INT); " &
                  "INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER VALUES (5, NULL, 0, 400, 1)",
            Function(Sql) Replace(Tela_Teste.Sem_Dialeto(Sql), "GETDATE()", "CURRENT_TIMESTAMP"),
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Renegociacao)()
                    Tela_Teste.Achar(Of TextBox)(Tela, "txtAcrescimoParcela").Text = "0"
                    Tela_Teste.Achar(Of TextBox)(Tela, "txtAcrescimoTotal").Text = "0"
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_PrJuros_Mensal").Text = "2"
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_PrMulta_Mensal").Text = "1"
                    Tela_Teste.Chamar(Tela, "Atualizar_Titulos", False)
                End Using
                Gravados = Tela_Teste.Linhas("SELECT CAST(VL_JUROS_CALCULADO AS VARCHAR) || ' ' || CAST(VL_MULTA_CALCULADO AS VARCHAR) || ' ' || " &
                                             "CAST(VL_JUROS_CALCULADO_BAIXA_TITULOS AS VARCHAR) || ' ' || CAST(VL_MULTA_CALCULADO_BAIXA_TITULOS AS VARCHAR) " &
                                             "FROM TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS")
            End Sub)
        Assert.Equal({"8.00 4.00 8.00 4.00"}, Gravados)
    End Sub

    ''' <summary>
    ''' Searching with 2% interest, 1% fine and 5 days of tolerance on 12/01/2026: instalment 1 of title 5 (1.000,00, of which 400,00
    ''' were paid) falls due on 10/01/2026, still within the tolerance, so its total with interest is its open balance, 600,00.
    ''' </summary>
    <Fact>
    Public Sub Pesquisa_com_juros_dentro_da_tolerancia_totaliza_o_saldo_em_aberto()
        Dim Totais As String() = Nothing
        Tela_Teste.Na_Filial("renegociacao_tolerancia", "CREATE TABLE TBL_USUARIOS (CD_CODUSUARIO INT, X_PESQUISA_TITULOS_CR INT); INSERT INTO TBL_USUARIOS VALUES (1, 1); " &
                  "CREATE TABLE SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA (CD_LANCAMENTO INT, X_BOLETO_AGRUPADO INT, CD_CARTEIRA INT, CD_FORMA_PAGAMENTO INT, CD_ID INT, " &
                  "CD_CLIENTE INT, DS_CLIENTE VARCHAR(60), DT_EMISSAO DATE, DT_VENCIMENTO DATE, NR_PARCELA INT, NR_DOCUMENTO INT, VL_PARCELA NUMERIC(12,2), " &
                  "VL_SALDO NUMERIC(12,2), VL_TITULO NUMERIC(12,2), VL_JUROS_CALCULADO NUMERIC(12,2), VL_MULTA_CALCULADO NUMERIC(12,2)); " &
                  "INSERT INTO SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA VALUES (5, 0, 1, 1, 50, 7, 'CLIENTE', '2025-12-10', '2026-01-10', 1, 5, 1000, 600, 1000, NULL, NULL); " &
                  "CREATE TABLE TMP_FINANCEIRO_RENEGOCIACAO (CD_USUARIO INT, CD_CARTEIRA INT, CD_FORMA_PAGAMENTO INT, CD_ID_PARCELA INT, CD_LANCAMENTO INT, CD_ENTIDADE INT, " &
                  "DS_ENTIDADE VARCHAR(60), DT_EMISSAO DATE, DT_VENCIMENTO DATE, NR_PARCELA INT, NR_DOCUMENTO INT, VL_PARCELA NUMERIC(12,2), VL_DESCONTO NUMERIC(12,2), " &
                  "VL_JUROS_MENSAL NUMERIC(12,2), VL_MULTA_MENSAL NUMERIC(12,2), VL_SALDO_JUROS NUMERIC(12,2), VL_SALDO NUMERIC(12,2), VL_TITULO NUMERIC(12,2), VL_RECEBIDO NUMERIC(12,2)); " &
                  "CREATE FUNCTION DATEDIFF(Parte TEXT, Inicio DATE, Fim DATE) RETURNS INT LANGUAGE SQL AS 'SELECT Fim - Inicio'",
            Function(Sql) Replace(Replace(Replace(Replace(Replace(Replace(Tela_Teste.Sem_Dialeto(Sql), "ISNULL(", "COALESCE("), "DELETE TMP_", "DELETE FROM TMP_"),
                                  "DATEDIFF(DAY,", "DATEDIFF('DAY',"), "CONVERT(DATETIME, '", "CAST('"), "CONVERT(DATETIME,'", "CAST('"), "', 102)", "' AS DATE)"),
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Variaveis.Dt_Servidor_Login = "12/01/2026"
                Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Renegociacao)()
                    ' The list of grouped instalments, which the constructor creates.
                    Dim Lista = GetType(frm_Financeiro_Renegociacao).GetField("listaLancamentosGrid", BindingFlags.Instance Or BindingFlags.NonPublic)
                    Lista.SetValue(Tela, Activator.CreateInstance(Lista.FieldType))
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_PrJuros_Mensal").Text = "2"
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_PrMulta_Mensal").Text = "1"
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_PrDesconto").Text = "0"
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_NrDias_Tolerancia").Text = "5"
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtBase_Juros").Text = "12/01/2026"
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_VlFinal").Text = "0"
                    Tela.Contas_AReceber()
                End Using
                Totais = Tela_Teste.Linhas("SELECT CAST(VL_SALDO_JUROS AS VARCHAR) FROM TMP_FINANCEIRO_RENEGOCIACAO")
            End Sub)
        Assert.Equal({"600.00"}, Totais)
    End Sub

End Class
