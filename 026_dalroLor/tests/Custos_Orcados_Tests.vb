Imports System.Globalization
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Threading
Imports dalroLor

''' <summary>
''' The budgeted costs screen (frm_Custos_Orcados): the check for an entry of the same keys whose period overlaps the
''' typed one, and the classification totals of its cost report, against a schema of this test in the PostgreSQL test
''' database (SQL Server's dialect translated: DBO., and for the report WITH (NOLOCK) and CONVERT(DATETIME, ..., 102)).
''' Each message box is answered by closing it, which is no "Yes".
''' </summary>
Public Class Custos_Orcados_Tests

    ''' <summary>
    ''' Entry 6 of company 1, branch 1, account 7 and cost center 3, without an employee, runs from 01/03/2026 to
    ''' 31/03/2026. A new entry of the same keys from 15/02/2026 to 15/04/2026 contains it: entry 6 is found and
    ''' offered, so no second entry is saved.
    ''' </summary>
    <Fact>
    Public Sub Periodo_que_contem_um_lancamento_existente_e_sobreposto()
        Dim Encontrado As Integer
        Dim Mostradas = Tela_Teste.Na_Filial("custos_periodo",
            "CREATE TABLE SEL_CUSTOS_ORCADOS (CD_ID INT, CD_EMPRESA INT, CD_FILIAL INT, CD_CONTA_GERENCIAL INT, CD_CENTRO_CUSTO INT, " &
            "CD_ENTIDADE INT, DT_INICIO TIMESTAMP, DT_FIM TIMESTAMP, VL_ORCADO NUMERIC(12,2)); " &
            "INSERT INTO SEL_CUSTOS_ORCADOS VALUES (6, 1, 1, 7, 3, NULL, '2026-03-01', '2026-03-31', 1000)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela = Tela_Teste.Desenhada(Of frm_Custos_Orcados)()
                    Achar(Of TextBox)(Tela, "txt_Empresa").Text = "1"
                    Achar(Of TextBox)(Tela, "txt_Filial").Text = "1"
                    Achar(Of TextBox)(Tela, "txtContaGerencial").Text = "7"
                    Achar(Of TextBox)(Tela, "txt_Centro_Custo").Text = "3"
                    Achar(Of TextBox)(Tela, "txt_DtInicio").Text = "15/02/2026"
                    Achar(Of TextBox)(Tela, "txt_DtFim").Text = "15/04/2026"
                    Achar(Of TextBox)(Tela, "txt_VlOrcado").Text = "250,00"
                    Encontrado = CInt(GetType(frm_Custos_Orcados).GetMethod("VerificaLancamentoExistenteNoPeriodo", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing))
                End Using
            End Sub)
        Assert.Equal(6, Encontrado)
        Assert.Single(Mostradas)
        Assert.Contains("Lançamento 6", Mostradas(0))
    End Sub

    ''' <summary>
    ''' The cost report (Custos) under regime 2 of the branch, from daily entries of March 2026: 500 under classification 1,
    ''' 200 under 1.1 and 300 under 10. The totals of 1 take 1 and the level below it, 1.1, but not its sibling 10.
    ''' </summary>
    <Fact>
    Public Sub Totais_da_classificacao_nao_somam_a_classificacao_vizinha()
        Dim Totais As String() = Nothing
        Dim Origem As String = "CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VEICULO, DS_VEICULO, CD_CENTRO_CUSTO, " &
            "DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, " &
            "DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, " &
            "CD_ITEM_PARCELA, DS_OBS, DS_REFERENTE"
        ' The six sources of regime 2; only the daily entries (into VL_ENTRADA) hold rows. The financial settings, read only
        ' by regime 3, are left out: their read is reported as failed and leaves the defaults.
        Dim Fontes As String = String.Concat({"SRE_CUSTOS_COMPRAS_TITULOS_APAGAR_BAIXAS", "SRE_CUSTOS_TITULOS_ARECEBER_BAIXAS", "SRE_CUSTOS_LANCAMENTOS_DIARIOS_SAIDA",
                                              "SRE_CUSTOS_LANCAMENTOS_DIARIOS_ENTRADA", "SRE_CUSTOS_TRANSFERENCIAS", "SRE_CUSTOS_CONTABIL_LANCAMENTOS_CTB"}.Select(Function(Fonte) Tabela_Relatorio(Fonte, Origem)))
        Tela_Teste.Na_Filial("custos_classificacao",
            Tabela_Relatorio("TBL_EMPRESAS_FILIAIS", "CD_EMPRESA, CD_FILIAL, CD_CONTA_CTB_JURO_REC, CD_HISTORICO_JURO_REC, DS_SOFTWARE_NFSE, X_NOME_VENDA_MATERIAIS, " &
                "CD_ALMOXARIFADO_PADRAO, CD_HISTORICO_ADIANTAMENTO_CLIENTE, CD_HISTORICO_ADIANTAMENTO_FORNECEDOR, NR_REGIME_APURACAO_CUSTOS INT, " &
                "NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO, NR_CASAS_DECIMAIS_QUANTIDADES_ENTRADA, NR_CASAS_DECIMAIS_VALOR_UNITARIO_ENTRADA, " &
                "X_VALIDAR_LICENCA_POLICIA_FEDERAL_ENTIDADE, X_USA_CONTROLE_ENTREGA, NR_RENASEM, X_HABILITAR_PERSONALIZACAO_MENU, " &
                "CD_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CR, CD_CONTA_CONTABIL_OUTRAS_DEDUCOES_CR, CD_CONTA_CONTABIL_OUTROS_ACRESCIMOS_CP, " &
                "CD_CONTA_CONTABIL_OUTRAS_DEDUCOES_CP, X_INTEGRA_Q_DRIVE") &
            "INSERT INTO TBL_EMPRESAS_FILIAIS (CD_EMPRESA, CD_FILIAL, NR_REGIME_APURACAO_CUSTOS) VALUES (1, 1, 2); " & Fontes &
            "INSERT INTO SRE_CUSTOS_LANCAMENTOS_DIARIOS_ENTRADA (CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL, DT_LANCAMENTO, VL_CUSTO, DS_CLASSIFICACAO_CENTRO_CUSTO) VALUES " &
            "(1, 1, 1, '2026-03-05', 500, '1'), (2, 1, 1, '2026-03-06', 200, '1.1'), (3, 1, 1, '2026-03-07', 300, '10'); " &
            Tabela_Relatorio("TMP_CUSTOS", "CD_USUARIO, DS_ORIGEM, VL_ENTRADA, VL_SAIDA, VL_SALDO_MOVIMENTO, VL_TOTAL_ENTRADA, VL_TOTAL_SAIDA, " & Origem) &
            Tabela_Relatorio("SEL_CUSTOS_ORCADOS", "CD_ID, CD_EMPRESA, CD_FILIAL, CD_CENTRO_CUSTO, DT_INICIO, DT_FIM, VL_ORCADO, DS_CENTRO_CUSTO") &
            Tabela_Relatorio("TMP_CUSTOS_ORCADO", "CD_ID, CD_EMPRESA, CD_FILIAL, CD_CENTRO_CUSTO, CD_USUARIO, DT_INICIO, DT_FIM, VL_ORCADO, DS_CENTRO_CUSTO, VL_CUSTO_DESDOBRADO") &
            Tabela_Relatorio("TBL_CUSTOS_DESDOBRADOS", "CD_EMPRESA, CD_CENTRO_CUSTO, DT_LANCAMENTO, VL_CUSTO") &
            Tabela_Relatorio("SEL_CONFIGURACOES_REQUISICAO", "CD_EMPRESA, CD_FILIAL, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_FRETE, CD_PRAZO_ENTREGA, CD_CLIENTE_PADRAO, " &
                "CD_VENDEDOR_PADRAO, DS_CLIENTE_PADRAO, DS_VENDEDOR_PADRAO, NR_CONFIGURACAO_VALOR_UNITARIO, X_HABILITAR_DESCONTO_JANELA_GRAVAR_ITENS, " &
                "X_GRAVAR_ITENS_PESQUISA, X_EMITIR_SOM_ALERTA_REQUISICAO_PENDENTE, X_VALIDA_ESTOQUE, X_GERAR_ITEM_ORDEM_SERVICO_VINCULADA, " &
                "X_METODO_CUSTO_OPERACOES_SAIDA, X_GERAR_LANCAMENTO_CONTABIL, X_OBRIGA_CONTA_CONTABIL, X_ABRIR_CUSTO_AUTOMATICAMENTE"),
            Function(Sql) Regex.Replace(Regex.Replace(Tela_Teste.Sem_Dialeto(Sql), " WITH \(NOLOCK\)", "", RegexOptions.IgnoreCase),
                                        "CONVERT\(DATETIME, ('[^']*'), 102\)", "CAST($1 AS TIMESTAMP)"),
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela = Tela_Teste.Desenhada(Of frm_Custos_Orcados)()
                    Achar(Of TextBox)(Tela, "txt_DtInicio").Text = "01/03/2026"
                    Achar(Of TextBox)(Tela, "txt_DtFim").Text = "31/03/2026"
                    Tela_Teste.Chamar(Tela, "Custos")
                End Using
                Totais = Tela_Teste.Linhas("SELECT DS_CLASSIFICACAO_CENTRO_CUSTO || '=' || CAST(CAST(VL_TOTAL_ENTRADA AS INT) AS TEXT) FROM TMP_CUSTOS " &
                                           "WHERE CD_USUARIO = 1 ORDER BY DS_CLASSIFICACAO_CENTRO_CUSTO")
            End Sub)
        Assert.Equal({"1=700", "1.1=200", "10=300"}, Totais)
    End Sub

End Class
