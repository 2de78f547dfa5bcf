Imports dalroLor

''' <summary>
''' The ECF audit's daily cash entry of a sale's services, posted on a schema of this test in the
''' PostgreSQL test database (SQL Server's dialect translated: NOLOCK, DBO., @@IDENTITY), and the market
''' evaluation's competitor and margin labels when a price or the average cost goes back to zero, and the average cost it
''' reads for a product.
''' </summary>
Public Class Auditoria_MFD_Avaliacao_Mercado_Tests

    Private Shared Function Traducao(Sql As String) As String
        Return Replace(Tela_Teste.Sem_Dialeto(Sql), "@@IDENTITY", "lastval()")
    End Function

    ''' <summary>
    ''' A sale of 100.00 whose service items net 94.00, paid by a form that posts daily cash, with a service account
    ''' set: the service entry is 94.00 (not 100 × 94).
    ''' </summary>
    <Fact>
    Public Sub Caixa_diario_da_auditoria_lanca_o_total_dos_servicos()
        Dim Valores As String() = Nothing
        Tela_Teste.Na_Filial("auditoria_mfd",
            "CREATE TABLE TBL_FINANCEIRO_FORMAS_PAGAMENTO (CD_FORMA_PAGAMENTO INT, CD_CARTEIRA_PDV INT); INSERT INTO TBL_FINANCEIRO_FORMAS_PAGAMENTO VALUES (1, 5); " &
            "CREATE TABLE SEL_FINANCEIRO_FORMAS_PAGAMENTO (CD_FORMA_PAGAMENTO INT, CD_ENTIDADE_TEF INT, DS_ENTIDADE_TEF VARCHAR(30), NR_DIA_PADRAO_VENCIMENTO INT, " &
            "NR_DIA_PADRAO_DA_VIRADA INT, X_CAIXA_DIARIO INT, X_CONTAS_ARECEBER INT, PR_ADMINISTRADORA_TEF NUMERIC(5,2), X_TEF INT, X_TEF_POS INT, NR_PADRAO_GERAR_FINANCEIRO_TEF INT); " &
            "INSERT INTO SEL_FINANCEIRO_FORMAS_PAGAMENTO VALUES (1, NULL, NULL, 0, 0, -1, 0, 0, 0, 0, 0); " &
            "CREATE TABLE TBL_PDV (CD_PDV INT, CD_CARTEIRA INT); INSERT INTO TBL_PDV VALUES (7, NULL); " &
            "CREATE TABLE TBL_PDV_FORMAS_PAGAMENTO_MULTIPLAS (CD_PDV INT, CD_CARTEIRA INT, CD_FORMA_PAGAMENTO INT, VL_PAGAMENTO NUMERIC(14,2)); " &
            Tela_Teste.Tabela_Relatorio("TBL_PDV_ITENS", "CD_PDV, X_SERVICO, X_CANCELADO, VL_TOTAL, VL_ACRESCIMO_ITEM, VL_ACRESCIMO_RATEADO, VL_DESCONTO_ITEM, VL_DESCONTO_RATEADO") &
            "INSERT INTO TBL_PDV_ITENS VALUES (7, -1, 0, 100, 0, 0, 6, 0); " &
            Tela_Teste.Tabela_Relatorio("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS", "CD_LANCAMENTO SERIAL, CD_ENTIDADE, CD_PDV, CD_CONTA_ENTRADA, CD_EMPRESA, CD_FILIAL, " &
                                       "CD_CONTA_CORRENTE, CD_USUARIO, CD_USUARIOAT, CD_HISTORICO, DT_LANCAMENTO, DT_CONTABIL, DT_CADASTRO, DT_ATUALIZACAO, DS_REFERENTE, NR_DOCUMENTO, VL_ENTRADA, CD_ORIGEM_DADOS") &
            Tela_Teste.Tabela_Relatorio("SEL_GERA_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS_PDV", "CD_PDV, CD_EMPRESA, CD_FILIAL, DT_LANCAMENTO, NR_DOCUMENTO") &
            "INSERT INTO SEL_GERA_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS_PDV VALUES (7, 1, 1, '2026-03-02', 123)",
            AddressOf Traducao,
            Sub()
                Variaveis.X_Contabilizar = False
                Using Tela = Tela_Teste.Desenhada(Of frm_Auditoria_MFD)()
                    For Each Campo In {"Codigo_Conta_CTB|10", "Codigo_Conta_CTB_Material|12", "Codigo_Conta_CTB_Servico|11", "Codigo_Hitorico|4", "Codigo_Conta_Corrente|3"}
                        Tela_Teste.Definir(Tela, Campo.Split("|"c)(0), Campo.Split("|"c)(1))
                    Next
                    Dim Venda As New Dictionary(Of String, String) From {
                        {"CD_FORMA_PGTO", "1"}, {"CD_CLIENTE", "2"}, {"VL_TOTAL", "100"}, {"CD_EMPRESA", "1"}, {"CD_FILIAL", "1"}, {"CD_VENDEDOR", "0"}}
                    Tela_Teste.Chamar(Tela, "Gerar_Financeiro", "7", Venda)
                End Using
                Valores = Tela_Teste.Linhas("SELECT CAST(VL_ENTRADA AS VARCHAR(20)) FROM TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE CD_CONTA_ENTRADA = 11")
            End Sub)
        Assert.Equal({"94.00"}, Valores)
    End Sub

    ''' <summary>
    ''' Competitor 1 at 120.00 against our 100.00 with an average cost of 80.00, then competitor 1 and the cost set back
    ''' to zero and the costs worked out again: the competitor's percentage and the three margins are no longer shown.
    ''' </summary>
    <Fact>
    Public Sub Avaliacao_sem_preco_do_concorrente_nem_custo_apaga_os_percentuais()
        Dim Antes As String = Nothing, Depois As String = Nothing
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Using Tela As New frm_Avaliacao_Mercado
                    Dim Campo = Function(Nome As String) Tela_Teste.Achar(Of Control)(Tela, Nome)
                    Campo("lbl_Cod").Text = "1"
                    Campo("txt_VlUnitario").Text = "100"
                    For I = 1 To 5
                        Campo("txt_VlUnit_Concorrente" & I).Text = "0"
                    Next
                    Campo("txt_VlUnit_Concorrente1").Text = "120"
                    Campo("txt_VlCustoMedio").Text = "80"
                    Tela_Teste.Chamar(Tela, "Calcula_Custos")
                    Antes = Campo("lbl_Result_Conc_1").Text & "|" & Campo("lbl_Vl_Custo_Medio_Menor").Text & "|" & Campo("lbl_Vl_Custo_Medio_Maior").Text & "|" & Campo("lbl_Vl_Custo_Medio_Medio").Text
                    Campo("txt_VlUnit_Concorrente1").Text = "0"
                    Campo("txt_VlCustoMedio").Text = "0"
                    Tela_Teste.Chamar(Tela, "Calcula_Custos")
                    Depois = Campo("lbl_Result_Conc_1").Text & "|" & Campo("lbl_Vl_Custo_Medio_Menor").Text & "|" & Campo("lbl_Vl_Custo_Medio_Maior").Text & "|" & Campo("lbl_Vl_Custo_Medio_Medio").Text
                End Using
                Tela_Teste.Definir_Principal(Nothing)
            End Sub)
        Assert.DoesNotContain("||", Antes)
        Assert.Equal("|||", Depois)
    End Sub

    ''' <summary>
    ''' Evaluation 1 of our 100.00 against competitors at 120.00 and 90.00, average cost 80.00, put in the report's
    ''' table: its market average is 105.00, the competitors' mean, not the average cost.
    ''' </summary>
    <Fact>
    Public Sub Relatorio_da_avaliacao_leva_o_valor_medio_de_mercado()
        Dim Valores As String() = Nothing
        Dim Colunas As String = "CD_MATERIAL, DS_MATERIAL, VL_VENDA, VL_MINIMO_VENDA, VL_CUSTO_MEDIO, VL_CUSTO_REPOSICAO, DT_AVALIACAO, CD_AVALIADOR, DS_AVALIADOR, DS_OBS, CD_CONCORRENTE, DS_CONCORRENTE, VL_VENDA_CONCORRENTE"
        Tela_Teste.Na_Filial("avaliacao_mercado",
            Tela_Teste.Tabela_Relatorio("SEL_AVALIACAO_MERCADO_TMP", "CD_ID, " & Colunas) &
            "INSERT INTO SEL_AVALIACAO_MERCADO_TMP (CD_ID, CD_MATERIAL, VL_VENDA, VL_CUSTO_MEDIO, CD_CONCORRENTE, VL_VENDA_CONCORRENTE) VALUES (1, 50, 100, 80, 1, 120), (1, 50, 100, 80, 2, 90); " &
            Tela_Teste.Tabela_Relatorio("TMP_AVALIACAO_MERCADO", "CD_USUARIO, CD_AVALIACAO, " & Colunas & ", VL_MEDIO_MERCADO, PC_CUSTO_MEDIO_MENOR, PC_CUSTO_MEDIO_MAIOR, PC_CUSTO_MEDIO_CUSTO_MEDIO, NR_POSICAO"),
            AddressOf Traducao,
            Sub()
                Using Tela As New frm_Avaliacao_Mercado
                    Dim Campo = Function(Nome As String) Tela_Teste.Achar(Of Control)(Tela, Nome)
                    Campo("lbl_Cod").Text = "1"
                    Campo("txt_VlUnitario").Text = "100"
                    For I = 1 To 5
                        Campo("txt_VlUnit_Concorrente" & I).Text = "0"
                    Next
                    Campo("txt_VlUnit_Concorrente1").Text = "120"
                    Campo("txt_VlUnit_Concorrente2").Text = "90"
                    Campo("txt_VlCustoMedio").Text = "80"
                    Tela_Teste.Chamar(Tela, "Calcula_Custos")
                    Tela.Carrega_Temporaria()
                End Using
                Valores = Tela_Teste.Linhas("SELECT DISTINCT CAST(VL_MEDIO_MERCADO AS VARCHAR(20)) FROM TMP_AVALIACAO_MERCADO WHERE CD_USUARIO = 1")
            End Sub)
        Assert.Equal({"105.00"}, Valores)
    End Sub

    ''' <summary>
    ''' Product 50 looked up on branch 2 of company 1, whose stock cost ledger has average cost 80.00 on branch 2 and 55.00
    ''' on branch 1: the evaluation shows the branch's 80.00.
    ''' </summary>
    <Fact>
    Public Sub Custo_medio_do_produto_vem_da_filial_logada()
        Dim Custo As String = Nothing
        Tela_Teste.Na_Filial("avaliacao_custo_filial",
            "CREATE TABLE TBL_MATERIAIS (CD_MATERIAL INT, DS_MATERIAL VARCHAR(60), VL_VENDA NUMERIC(14,2), VL_MINIMO_VENDA NUMERIC(14,2), VL_CUSTO_REPOSICAO NUMERIC(14,2)); " &
            "INSERT INTO TBL_MATERIAIS VALUES (50, 'PARAFUSO', 100, 90, 70); " &
            Tela_Teste.Tabela_Relatorio("TBL_MATERIAIS_KARDEX_CUSTO", "CD_EMPRESA, CD_FILIAL, CD_ORIGEM, CD_MATERIAL, CD_CONTADOR, DT_LANCAMENTO, VL_CUSTO_MEDIO") &
            "INSERT INTO TBL_MATERIAIS_KARDEX_CUSTO VALUES (1, 1, 1, 50, 1, '2026-03-01', 55), (1, 2, 1, 50, 1, '2026-03-01', 80)",
            Function(Sql) Replace(Traducao(Sql), "TOP 1 ", ""),
            Sub()
                Variaveis.Codigo_Filial = 2
                Using Tela As New frm_Avaliacao_Mercado
                    Tela_Teste.Sair_Do_Campo(Tela_Teste.Achar(Of TextBox)(Tela, "txt_Produto"), "50")
                    Custo = Tela_Teste.Achar(Of Control)(Tela, "txt_VlCustoMedio").Text
                End Using
            End Sub)
        Assert.Equal(80.0, CDbl(Custo))
    End Sub

    ''' <summary>
    ''' Back from the evaluator registration opened by its link with evaluator 3 (employee ANA) typed in the box: the
    ''' evaluator's name is looked up and shown.
    ''' </summary>
    <Fact>
    Public Sub Avaliador_digitado_ao_voltar_do_cadastro_e_validado()
        Dim Nome As String = Nothing
        Tela_Teste.Na_Filial("avaliacao_avaliador",
            "CREATE TABLE TBL_ENTIDADES (CD_ENTIDADE INT, DS_ENTIDADE VARCHAR(60), X_FUNCIONARIO INT); INSERT INTO TBL_ENTIDADES VALUES (3, 'ANA', 1)",
            AddressOf Traducao,
            Sub()
                Using Tela As New frm_Avaliacao_Mercado
                    Variaveis.txt_DescCampo = ""
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_Cd_Avaliador").Text = "3"
                    Tela_Teste.Chamar(Tela, "lkb_Avaliador_LinkClicked", Tela, Nothing)
                    Nome = Tela_Teste.Achar(Of Control)(Tela, "lbl_Avaliador").Text
                End Using
            End Sub)
        Assert.Equal("ANA", Nome)
    End Sub

End Class
