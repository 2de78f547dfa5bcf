Imports System.ComponentModel
Imports System.Globalization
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

End Class
