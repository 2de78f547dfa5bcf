' Checks which rows frm_Rel_Faturamento's private report routines write into their TMP_ tables for
' user 1, calling each routine by name through reflection. Each test builds its own tables and
' seed rows as one SQL script and passes it to No_Relatorio, which runs it in the test's schema
' with Traducao as the translator and hands a designer-built screen to the test's action. The
' action fills the filter boxes, calls a routine through Chamar, and reads the TMP_ rows with
' Tela_Teste.Linhas while the screen is still open. The rows go into locals captured by the lambda
' and are asserted after No_Relatorio returns. Ordens_de_Servico gives two tests one seeded
' service-order dataset, and those tests differ only in the filter they type.
Imports System.Globalization
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Threading
Imports dalroLor

''' <summary>
''' The billing report (frm_Rel_Faturamento) as it fills its report tables: the service orders of the portfolio layout,
''' the grouped portfolio rows of the service notes and the loads of the load assembly report. Against a schema of this
''' test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK), ISNULL,
''' CONVERT(DATETIME, ..., 102)). No report family is chosen, so no report opens; each message box is answered by closing it.
''' </summary>
Public Class Rel_Faturamento_Tests

    ''' <summary>
    ''' Takes the SQL after Sem_Dialeto has run on it, so the regexes below only see what that step
    ''' leaves behind.
    ''' </summary>
    Private Shared Function Traducao(Sql As String) As String
        Sql = Regex.Replace(Tela_Teste.Sem_Dialeto(Sql), " WITH \(NOLOCK\)", "", RegexOptions.IgnoreCase)
        ' The word boundary keeps this from matching where ISNULL( follows a letter, digit or
        ' underscore. For example, "ISNULL(VL_TOTAL, 0)" becomes "COALESCE(VL_TOTAL, 0)".
        Sql = Regex.Replace(Sql, "\bISNULL\(", "COALESCE(", RegexOptions.IgnoreCase)
        ' Only a quoted literal with no quote inside it is rewritten. CONVERT(DATETIME,
        ' '2026.03.01', 102) becomes CAST('2026.03.01' AS TIMESTAMP), while a column or expression
        ' argument is left as it is.
        Return Regex.Replace(Sql, "CONVERT\(DATETIME, ('[^']*'),\s*102\)", "CAST($1 AS TIMESTAMP)")
    End Function

    ''' <summary>Runs Acao on a designer-built billing report, for user 1 in schema Esquema made by Tabelas.</summary>
    Private Shared Sub No_Relatorio(Esquema As String, Tabelas As String, Acao As Action(Of frm_Rel_Faturamento))
        ' The result of Na_Filial is discarded here, so these tests never check the message boxes
        ' shown.
        Tela_Teste.Na_Filial(Esquema, Tabelas, AddressOf Traducao,
            Sub()
                ' The date boxes are typed as dd/MM/yyyy, and "31/03/2026" is only a valid date
                ' when the thread culture puts the day first. The culture is set inside the lambda
                ' so it applies where the screen code runs.
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela = Tela_Teste.Desenhada(Of frm_Rel_Faturamento)()
                    ' The form is disposed right after Acao returns, so every routine call and
                    ' every read of a TMP_ table has to happen inside Acao.
                    Acao(Tela)
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' Argumentos is passed to Invoke as given. With no extra arguments it is an empty array, which
    ''' suits the parameterless routines.
    ''' </summary>
    Private Shared Function Chamar(Tela As frm_Rel_Faturamento, Metodo As String, ParamArray Argumentos As Object()) As Object
        ' GetMethod returns Nothing for an unknown or public name, and that fails here with a
        ' NullReferenceException. An exception thrown inside the routine reaches the test wrapped
        ' in a TargetInvocationException.
        Return GetType(frm_Rel_Faturamento).GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Argumentos)
    End Function

    ''' <summary>
    ''' Service order 9 was fully discounted: its total, its item and its payment row are 0. Order 10 is 100, paid with one
    ''' payment row of 100. The portfolio layout's service rows hold both orders, order 9 with an item value of 0.
    ''' </summary>
    <Fact>
    Public Sub Pedido_de_servico_de_total_zero_entra_na_carteira()
        Dim Pedidos As String() = Nothing
        ' These are the service view's columns. TMP_PEDIDOS below is built from the same list,
        ' with the service code and description renamed to the material columns and four extra
        ' columns added.
        Dim Colunas = "CD_PEDIDO, CD_ORCAMENTO, CD_STATUS, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_SERVICO, CD_CLIENTE, CD_GRUPO_ENTIDADE, CD_GRUPO, " &
            "CD_VENDEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_SERVICO, DS_UNIDADE, DT_EMISSAO, DT_ENTREGA, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL_ITEM, " &
            "VL_FRETE, VL_TOTAL, NR_PESO_BRUTO, PR_COMISSAO, AL_ICMS, PR_REDUCAO, PR_REDUCAO_ST, AL_IPI, AL_ICMS_SUBST, AL_MARGEM_SUBST, AL_PIS, " &
            "AL_COFINS, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBST, VL_BASE_IPI, VL_IPI, VL_PIS, VL_COFINS, VL_COMISSAO, PR_DESCONTO, " &
            "VL_DESCONTO, VL_DESCONTO_ITEM, VL_DESCONTO_RATEADO, VL_FRETE_ITEM, VL_SEGURO, VL_OUTRAS, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, " &
            "NR_PESO_LIQUIDO, VL_DESCONTO_AUTOMATICO, PR_DESCONTO_AUTOMATICO, VL_UNITARIO_VENDA, DS_OBS_INTERNA, DS_OBS, DS_OBS_ITENS, CD_CME, DS_CME"
        No_Relatorio("rel_fat_carteira_servico",
            Tela_Teste.Tabela_Relatorio("SRE_REL_PEDIDOS_SERVICOS", Colunas) &
            Tela_Teste.Tabela_Relatorio("TBL_PEDIDOS_FORMAS_PAGAMENTO", "CD_PAGAMENTO, CD_LANCAMENTO, CD_FORMA_PAGAMENTO, NR_TIPO_PAGAMENTO, VL_VALOR") &
            Tela_Teste.Tabela_Relatorio("TBL_PEDIDOS_PARCELAS", "CD_PAGAMENTO, CD_CARTEIRA, VL_PARCELA") &
            Tela_Teste.Tabela_Relatorio("TMP_PEDIDOS", "CD_USUARIO, " & Replace(Replace(Colunas, "CD_SERVICO", "CD_MATERIAL"), "DS_SERVICO", "DS_MATERIAL") &
                   ", VL_M2, NR_ALTURA_ITEM, NR_LARGURA_ITEM, VL_M2_CALCULADO") &
            "INSERT INTO SRE_REL_PEDIDOS_SERVICOS (CD_PEDIDO, CD_ITEM, CD_SERVICO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, VL_TOTAL_ITEM, VL_TOTAL) VALUES " &
            "(9, 1, 7, 1, 1, 0, 0), (10, 1, 7, 1, 1, 100, 100); " &
            "INSERT INTO TBL_PEDIDOS_FORMAS_PAGAMENTO VALUES (1, 9, 1, 1, 0), (2, 10, 1, 1, 100)",
            Sub(Tela)
                ' The argument is the row filter handed to the routine. Both orders have CD_PEDIDO
                ' above 0, so any order that goes missing was dropped by the routine and not by
                ' this filter.
                Chamar(Tela, "InserirDadosTmpRelatorioCarteiraServico", "(CD_PEDIDO > 0)")
                ' Each order becomes one text of code and item value. ORDER BY CD_PEDIDO sorts by
                ' number, so order 9 comes before 10, where a sort on the text would put "10"
                ' first.
                Pedidos = Tela_Teste.Linhas("SELECT CAST(CD_PEDIDO AS INT) || ' ' || CAST(VL_TOTAL_ITEM AS INT) FROM TMP_PEDIDOS WHERE CD_USUARIO = 1 ORDER BY CD_PEDIDO")
            End Sub)
        ' Order 9 must appear even though its total, its item value and its only payment row are
        ' all 0. TBL_PEDIDOS_PARCELAS has no rows, so the result cannot depend on parcels.
        Assert.Equal({"9 0", "10 100"}, Pedidos)
    End Sub

    ''' <summary>
    ''' Service note 1 (300) has two services of seller 3, both of classification 4, and one payment of 300 in parcels of
    ''' 100 and 200, both on portfolio 5. The grouped portfolio layout gives one row: portfolio 5, 300.
    ''' </summary>
    <Fact>
    Public Sub Carteira_agrupada_soma_as_parcelas_da_nota_uma_vez()
        Dim Carteiras As String() = Nothing
        ' Note 1 has status 2, which matches the filter passed below. It joins to two service
        ' rows, both classified 4 through TBL_MATERIALS, and to one payment with two parcels on
        ' portfolio 5.
        No_Relatorio("rel_fat_carteira_agrupada",
            Tela_Teste.Tabela_Relatorio("TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_STATUS, DT_EMISSAO, " &
                   "NR_DOCUMENTO, VL_DESCONTO, VL_DESCONTO_ITENS, CD_FRETE, VL_PRODUTOS, VL_SERVICOS, VL_FRETE, VL_OUTRAS, CD_OBRA, CD_SERIE_NF, VL_TOTAL, " &
                   "VL_IMPOSTO_RETIDO_SERVICOS, CD_TRANSPORTADOR, DT_COMPETENCIA") &
            Tela_Teste.Tabela_Relatorio("TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO", "CD_PAGAMENTO, CD_LANCAMENTO, VL_VALOR") &
            Tela_Teste.Tabela_Relatorio("TBL_NOTAS_FATURAMENTO_PARCELAS", "CD_PAGAMENTO, CD_CARTEIRA, VL_PARCELA") &
            Tela_Teste.Tabela_Relatorio("TBL_NOTAS_FATURAMENTO_SERVICOS", "CD_LANCAMENTO, CD_ITEM, CD_SERVICO, CD_VENDEDOR") &
            Tela_Teste.Tabela_Relatorio("TBL_MATERIAIS", "CD_MATERIAL, CD_CLASSIFICACAO") &
            Tela_Teste.Tabela_Relatorio("TBL_ENTIDADES", "CD_ENTIDADE, CD_GRUPO, CD_CLASSIFICACAO, CD_TIPO, CD_REGIAO, CD_CIDADE") &
            Tela_Teste.Tabela_Relatorio("TBL_ENDERECO_CIDADES", "CD_CIDADE, CD_ESTADO") &
            Tela_Teste.Tabela_Relatorio("TMP_FATURAMENTO_CARTEIRA_FORMA_PAGAMENTO", "CD_USUARIO, CD_STATUS, CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_CARTEIRA, " &
                   "CD_FORMA_PAGAMENTO, DT_EMISSAO, NR_DOCUMENTO, VL_TOTAL, VL_TOTAL_LANCAMENTO, VL_PRODUTOS, VL_SERVICOS, VL_ACRESCIMO, VL_ACRESCIMO_ITEM, " &
                   "VL_DESCONTO, VL_DESCONTO_ITEM, CD_NOME_PROMOCAO, DT_INICIO_PROMOCAO TEXT, DT_FIM_PROMOCAO TEXT, DS_ORIGEM, VL_FRETE, VL_OUTRAS, " &
                   "CD_CLASSIFICACAO, VL_IMPOSTO_RETIDO_SERVICOS, CD_OBRA, CD_ENTIDADE_PDV_FORMAS_PAGAMENTO_MULTIPLAS") &
            "INSERT INTO TBL_NOTAS_FATURAMENTO (CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_STATUS, DT_EMISSAO, " &
            "NR_DOCUMENTO, VL_DESCONTO, VL_DESCONTO_ITENS, VL_PRODUTOS, VL_SERVICOS, VL_TOTAL) VALUES (1, 1, 1, 8, 5, 1, 2, '2026-03-10', 55, 0, 0, 0, 300, 300); " &
            "INSERT INTO TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO VALUES (10, 1, 300); " &
            "INSERT INTO TBL_NOTAS_FATURAMENTO_PARCELAS VALUES (10, 5, 100), (10, 5, 200); " &
            "INSERT INTO TBL_NOTAS_FATURAMENTO_SERVICOS VALUES (1, 1, 7, 3), (1, 2, 8, 3); " &
            "INSERT INTO TBL_MATERIAIS VALUES (7, 4), (8, 4); " &
            "INSERT INTO TBL_ENTIDADES (CD_ENTIDADE, CD_CIDADE) VALUES (8, 20); INSERT INTO TBL_ENDERECO_CIDADES VALUES (20, 35)",
            Sub(Tela)
                ' The routine only returns the SQL text. The test runs that text itself, so this
                ' checks the query being built and not how the screen runs it.
                Dim Comando = CStr(Chamar(Tela, "MontarPesquisaRelatorioFaturamentoCarteiraAgrupada", True, "CD_STATUS = 2", ""))
                ConexaoBd.CnBanco.Execute(Comando)
                ' ORDER BY 1 sorts on the combined text. This is harmless here because exactly one
                ' row is expected.
                Carteiras = Tela_Teste.Linhas("SELECT CAST(CD_CARTEIRA AS INT) || ' ' || CAST(VL_TOTAL AS INT) FROM TMP_FATURAMENTO_CARTEIRA_FORMA_PAGAMENTO WHERE CD_USUARIO = 1 ORDER BY 1")
            End Sub)
        ' The parcels add up to 100 + 200 = 300. Counting them once for each of the two service
        ' rows would give 600, and grouping them wrongly would give more than one row.
        Assert.Equal({"5 300"}, Carteiras)
    End Sub

    ''' <summary>
    ''' Load 1 was driven by employee 6 with employee 5 as first helper; load 2 by employee 6 with employee 7 as first helper,
    ''' both issued in March 2026. The load assembly report for March and employee 5 holds load 1.
    ''' </summary>
    <Fact>
    Public Sub Montagem_de_carga_acha_o_funcionario_em_qualquer_funcao()
        Dim Cargas As String() = Nothing
        ' The EMITIDAS and PEDIDOS views are created empty with the same columns, so every load
        ' comes from the NF_FATURAMENTO view. TMP_MONTAGEM_CARGAS copies those columns and adds
        ' CD_USUARIO.
        No_Relatorio("rel_fat_montagem_carga",
            Tela_Teste.Tabela_Relatorio("SRE_REL_MONTAGEM_CARGAS_NF_FATURAMENTO", "CD_LANCAMENTO, CD_CARGA, CD_ROTA, CD_ORIGEM, CD_VEICULO, CD_ENTIDADE, CD_RESPONSAVEL, " &
                   "CD_AJUDANTE_UM, CD_AJUDANTE_DOIS, CD_AJUDANTE_TRES, CD_CONFERENTE, CD_CARTEIRA, CD_STATUS, CD_FORMA_PAGAMENTO, CD_VENDEDOR, " &
                   "DT_EMISSAO_CARGA, DT_EMISSAO, NR_DOCUMENTO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_DDD_CLIENTE, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, " &
                   "VL_PRODUTOS, VL_TOTAL, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, VL_ICMS, VL_ICMS_SUBST, VL_IPI, DS_RESPONSAVEL, DS_AJUDANTE_UM, " &
                   "DS_AJUDANTE_DOIS, DS_AJUDANTE_TRES, DS_CONFERENTE, DS_STATUS, DS_ORIGEM, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_AJUDANTE_UM, " &
                   "VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_AJUDANTE_DOIS, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_AJUDANTE_TRES, " &
                   "VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_CONFERENTE, VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA_RESPONSAVEL") &
            "CREATE TABLE SRE_REL_MONTAGEM_CARGAS_EMITIDAS (LIKE SRE_REL_MONTAGEM_CARGAS_NF_FATURAMENTO); " &
            "CREATE TABLE SRE_REL_MONTAGEM_CARGAS_PEDIDOS (LIKE SRE_REL_MONTAGEM_CARGAS_NF_FATURAMENTO); " &
            "CREATE TABLE TMP_MONTAGEM_CARGAS (LIKE SRE_REL_MONTAGEM_CARGAS_NF_FATURAMENTO); ALTER TABLE TMP_MONTAGEM_CARGAS ADD CD_USUARIO INT; " &
            "INSERT INTO SRE_REL_MONTAGEM_CARGAS_NF_FATURAMENTO (CD_LANCAMENTO, CD_CARGA, CD_RESPONSAVEL, CD_AJUDANTE_UM, DT_EMISSAO_CARGA) VALUES " &
            "(11, 1, 6, 5, '2026-03-10'), (12, 2, 6, 7, '2026-03-12')",
            Sub(Tela)
                Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtInicial").Text = "01/03/2026"
                Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtFinal").Text = "31/03/2026"
                ' Employee 5 appears only as first helper of load 1, and never as a responsible. A
                ' filter on CD_RESPONSAVEL alone would return nothing.
                Tela_Teste.Achar(Of TextBox)(Tela, "txt_Funcionario").Text = "5"
                Chamar(Tela, "Montagem_Carga")
                Cargas = Tela_Teste.Linhas("SELECT CAST(CD_CARGA AS INT) FROM TMP_MONTAGEM_CARGAS WHERE CD_USUARIO = 1 ORDER BY 1")
            End Sub)
        ' Load 2 has responsible 6 and first helper 7, so employee 5 matches neither and the load
        ' is excluded. Both loads were issued in March, so the date range excludes neither.
        Assert.Equal({"1"}, Cargas)
    End Sub

    ''' <summary>
    ''' Order 1, delivered on 10/03/2026, holds product 7 and service 8. In the default order layout (Produto) for March by
    ''' delivery date, with product 7 filtered the report holds the product alone, and with service 8 filtered the service alone.
    ''' </summary>
    <Fact>
    Public Sub Pedidos_no_layout_padrao_trazem_so_o_produto_ou_o_servico_filtrado()
        Dim ComProduto As String() = Nothing
        Dim ComServico As String() = Nothing
        ' These columns are shared by the product view, the service view and TMP_PEDIDOS. Each
        ' table then adds its own code and description columns.
        Dim Comuns = "CD_PEDIDO, CD_ORCAMENTO, CD_STATUS, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_GRUPO_ENTIDADE, CD_GRUPO, CD_VENDEDOR, " &
            "CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_UNIDADE, DT_EMISSAO, DT_ENTREGA, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL_ITEM, VL_FRETE, NR_PESO_BRUTO, " &
            "PR_COMISSAO, AL_ICMS, PR_REDUCAO, PR_REDUCAO_ST, AL_IPI, AL_ICMS_SUBST, AL_MARGEM_SUBST, AL_PIS, AL_COFINS, VL_BASE_ICMS, " &
            "VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBST, VL_BASE_IPI, VL_IPI, VL_PIS, VL_COFINS, VL_COMISSAO, PR_DESCONTO, VL_DESCONTO, " &
            "VL_DESCONTO_ITEM, VL_DESCONTO_RATEADO, VL_FRETE_ITEM, VL_SEGURO, VL_OUTRAS, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, NR_PESO_LIQUIDO, " &
            "VL_DESCONTO_AUTOMATICO, PR_DESCONTO_AUTOMATICO, VL_UNITARIO_VENDA, DS_OBS_INTERNA, DS_OBS, DS_OBS_ITENS, CD_CME, DS_CME"
        ' Only the product view and TMP_PEDIDOS have these extra columns. The service view has
        ' VL_TOTAL in their place.
        Dim Do_Produto = "DT_ENTREGA_ITEM, VL_M2, NR_ALTURA_ITEM, NR_LARGURA_ITEM, VL_M2_CALCULADO, VL_UNITARIO_FRETE, DS_COMANDO, DS_MODELO, " &
            "VL_MARGEM_CALCULADA, PR_MARGEM_CALCULADA, PR_LUCRO_CALCULADO, VL_UNITARIO_LIQUIDO, VL_TOTAL_LIQUIDO"
        No_Relatorio("rel_fat_pedidos_layout_padrao",
            Tela_Teste.Tabela_Relatorio("SRE_REL_PEDIDOS", Comuns & ", CD_MATERIAL, DS_MATERIAL, " & Do_Produto) &
            Tela_Teste.Tabela_Relatorio("SRE_REL_PEDIDOS_SERVICOS", Comuns & ", CD_SERVICO, DS_SERVICO, VL_TOTAL") &
            Tela_Teste.Tabela_Relatorio("TMP_PEDIDOS", "CD_USUARIO, " & Comuns & ", CD_MATERIAL, DS_MATERIAL, VL_TOTAL, " & Do_Produto) &
            "INSERT INTO SRE_REL_PEDIDOS (CD_PEDIDO, CD_ITEM, CD_MATERIAL, DT_ENTREGA) VALUES (1, 1, 7, '2026-03-10'); " &
            "INSERT INTO SRE_REL_PEDIDOS_SERVICOS (CD_PEDIDO, CD_ITEM, CD_SERVICO, DT_ENTREGA) VALUES (1, 1, 8, '2026-03-10')",
            Sub(Tela)
                Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtInicial").Text = "01/03/2026"
                Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtFinal").Text = "31/03/2026"
                ' Index 0 is the default layout (Produto), and index 1 of the date combo filters
                ' by delivery date. Both rows are delivered on 10/03/2026, so both fall inside
                ' March.
                Tela_Teste.Achar(Of ComboBox)(Tela, "cmb_Layout").SelectedIndex = 0
                Tela_Teste.Achar(Of ComboBox)(Tela, "cmb_Data_Filtrar").SelectedIndex = 1
                Dim Produto = Tela_Teste.Achar(Of TextBox)(Tela, "txt_Produto")
                Dim Servico = Tela_Teste.Achar(Of TextBox)(Tela, "txt_Servico")
                Produto.Text = "7"
                ' Only the product box is filled on this run, so the service row should not be
                ' written.
                Chamar(Tela, "Pedidos")
                ComProduto = Tela_Teste.Linhas("SELECT CAST(CD_PEDIDO AS INT) || ' ' || CAST(CD_MATERIAL AS INT) FROM TMP_PEDIDOS WHERE CD_USUARIO = 1 ORDER BY 1")
                ' The product box is cleared before the service is typed, so the second run
                ' filters by the service alone and not by both codes.
                Produto.Text = ""
                Servico.Text = "8"
                Chamar(Tela, "Pedidos")
                ' TMP_PEDIDOS has no service column, so the service code is expected to land in
                ' CD_MATERIAL and is read from there.
                ComServico = Tela_Teste.Linhas("SELECT CAST(CD_PEDIDO AS INT) || ' ' || CAST(CD_MATERIAL AS INT) FROM TMP_PEDIDOS WHERE CD_USUARIO = 1 ORDER BY 1")
            End Sub)
        Assert.Equal({"1 7"}, ComProduto)
        ' Only the service row is expected, so the second run must not leave behind the product
        ' row from the first run.
        Assert.Equal({"1 8"}, ComServico)
    End Sub

    ''' <summary>
    ''' These columns are shared by both order views and TMP_ORDEM_SERVICO. The item view, the
    ''' service view and TMP each add their own columns to this list.
    ''' </summary>
    Private Shared ReadOnly Colunas_Ordem_Servico As String = "CD_ORDEM, CD_ITEM, CD_ORDEM_AGRUPADA, CD_EMPRESA, CD_FILIAL, CD_STATUS, " &
        "CD_STATUS_SITUACAO, CD_CLIENTE, CD_TECNICO, CD_TIPO_SERVICO, CD_EQUIPAMENTO, CD_MARCA, CD_MODELO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, " &
        "DT_EMISSAO, DT_GARANTIA, DT_ENTREGA, DT_LANCAMENTO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, X_CANCELADO, CD_LANCAMENTO_NF"

    ''' <summary>
    ''' The service order report (no item detail, by issue date, March 2026) over the item rows of orders 1 to 3, issued on
    ''' 10/03/2026, whose equipment has brand 3, 7 and 9, and whose warranty ends on 10/02, 10/03 and 10/05/2026. Filtro
    ''' fills the report's filter boxes; the orders the report holds are given.
    ''' </summary>
    Private Shared Function Ordens_de_Servico(Esquema As String, Filtro As Action(Of frm_Rel_Faturamento)) As String()
        Dim Ordens As String() = Nothing
        ' Only the service view and TMP_ORDEM_SERVICO have these hour and meter columns.
        Dim Horas = "HR_INICIO, HR_FIM, HR_INICIO_MANHA, HR_FIM_MANHA, HR_INICIO_TARDE, HR_FIM_TARDE, NR_HORIMETRO_INICIAL, NR_HORIMETRO_FINAL, DT_SERVICO"
        ' Only the item view gets rows, and the service view stays empty. Brands are stored only
        ' in TBL_ORDEM_SERVICO_EQUIPAMENTOS, since TBL_ORDEM_SERVICO is left empty.
        No_Relatorio(Esquema,
            Tela_Teste.Tabela_Relatorio("SRE_REL_ORDEM_SERVICO_ITENS", Colunas_Ordem_Servico & ", CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO_ITEM, VL_DESCONTO_RATEADO") &
            Tela_Teste.Tabela_Relatorio("SRE_REL_ORDEM_SERVICO_SERVICOS", Colunas_Ordem_Servico & ", CD_SERVICO, DS_SERVICO, " & Horas) &
            Tela_Teste.Tabela_Relatorio("TMP_ORDEM_SERVICO", "CD_USUARIO, " & Colunas_Ordem_Servico & ", CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, VL_DESCONTO_ITEM, " &
                   "VL_DESCONTO_RATEADO, " & Horas) &
            Tela_Teste.Tabela_Relatorio("TBL_ORDEM_SERVICO", "CD_ORDEM, CD_MARCA") &
            Tela_Teste.Tabela_Relatorio("TBL_ORDEM_SERVICO_EQUIPAMENTOS", "CD_ORDEM, CD_MARCA") &
            "INSERT INTO SRE_REL_ORDEM_SERVICO_ITENS (CD_ORDEM, CD_ITEM, CD_MATERIAL, DT_EMISSAO, DT_GARANTIA) VALUES " &
            "(1, 1, 5, '2026-03-10', '2026-02-10'), (2, 1, 5, '2026-03-10', '2026-03-10'), (3, 1, 5, '2026-03-10', '2026-05-10'); " &
            "INSERT INTO TBL_ORDEM_SERVICO_EQUIPAMENTOS VALUES (1, 3), (2, 7), (3, 9)",
            Sub(Tela)
                Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtInicial").Text = "01/03/2026"
                Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtFinal").Text = "31/03/2026"
                ' Index 0 filters by issue date, and index 1 of the detail combo means no item
                ' detail. All three orders were issued on 10/03/2026, so the date filter keeps
                ' every one of them and any exclusion comes from Filtro.
                Tela_Teste.Achar(Of ComboBox)(Tela, "cmb_Data_Filtrar").SelectedIndex = 0
                Tela_Teste.Achar(Of ComboBox)(Tela, "cmb_Detalhar_Itens_Servicos").SelectedIndex = 1
                ' Filtro runs after the fixed fields and before the routine, so it can add filters
                ' or overwrite the fixed ones.
                Filtro(Tela)
                Chamar(Tela, "Ordem_Servico")
                Ordens = Tela_Teste.Linhas("SELECT CAST(CD_ORDEM AS INT) FROM TMP_ORDEM_SERVICO WHERE CD_USUARIO = 1 ORDER BY 1")
            End Sub)
        Return Ordens
    End Function

    ''' <summary>Equipment brands 3 and 7 chosen together ("3;7", as the brand search fills the box): orders 1 and 2.</summary>
    <Fact>
    Public Sub Ordem_de_servico_filtra_varias_marcas_de_equipamento()
        ' The brands are 3, 7 and 9 for orders 1, 2 and 3. The list "3;7" keeps orders 1 and 2,
        ' and brand 9 drops order 3.
        Assert.Equal({"1", "2"}, Ordens_de_Servico("rel_fat_os_marcas",
            Sub(Tela) Tela_Teste.Achar(Of TextBox)(Tela, "txt_Marca_Equipamento").Text = "3;7"))
    End Sub

    ''' <summary>Only the final warranty date, 31/03/2026, with the initial one empty: orders 1 and 2.</summary>
    <Fact>
    Public Sub Ordem_de_servico_filtra_garantia_so_pela_data_final()
        ' The warranties end on 10/02, 10/03 and 10/05/2026. With an end limit of 31/03/2026 and
        ' no start limit, orders 1 and 2 remain, and order 3's May date is excluded.
        Assert.Equal({"1", "2"}, Ordens_de_Servico("rel_fat_os_garantia",
            Sub(Tela) Tela_Teste.Achar(Of TextBox)(Tela, "txt_DataGarantia_Final").Text = "31/03/2026"))
    End Sub

End Class
