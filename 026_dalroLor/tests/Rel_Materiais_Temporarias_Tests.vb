Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Threading
Imports dalroLor

''' <summary>
''' The materials report (frm_Rel_Materiais) as it fills its per-user temporary tables: the markup history, the
''' production orders and the serial stock. Against a schema of this test in the PostgreSQL test database (SQL Server's
''' dialect translated: DBO., WITH (NOLOCK), CONVERT). No report type is chosen, so no report opens; each message box is
''' answered by closing it.
''' </summary>
Public Class Rel_Materiais_Temporarias_Tests

    Private Shared Function Traducao(Sql As String) As String
        Sql = Regex.Replace(Tela_Teste.Sem_Dialeto(Sql), " WITH \(NOLOCK\)", "", RegexOptions.IgnoreCase)
        Sql = Regex.Replace(Sql, "CONVERT\(VARCHAR, (\w+), 112\)", "TO_CHAR($1, 'YYYYMMDD')")
        Return Regex.Replace(Sql, "CONVERT\(DATETIME, ('[^']*'),\s*102\)", "CAST($1 AS TIMESTAMP)")
    End Function

    ''' <summary>Runs Acao on a designer-built materials report, for user 1 in schema Esquema made by Tabelas.</summary>
    Private Shared Sub No_Relatorio(Esquema As String, Tabelas As String, Acao As Action(Of frm_Rel_Materiais))
        Tela_Teste.Na_Filial(Esquema, Tabelas, AddressOf Traducao,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela = Tela_Teste.Desenhada(Of frm_Rel_Materiais)()
                    Acao(Tela)
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' User 2 holds a markup history row of material 7, which has no stock in branch 1. User 1 runs the markup history
    ''' for March 2026 without the materials out of stock: user 2's row is still there.
    ''' </summary>
    <Fact>
    Public Sub Historico_de_markup_sem_estoque_mantem_as_linhas_de_outro_usuario()
        Dim Outro As String() = Nothing
        Dim Colunas = "CD_MATERIAL, DT_ATUALIZACAO, NR_DOCUMENTO, DS_ENTIDADE, VL_ANTERIOR, VL_ATUALIZADO, VL_ULTIMA_COMPRA, VL_ICMS, VL_PIS, " &
            "VL_COFINS, VL_FRETE, VL_OUTRAS, NR_PR_LUCRO, NR_PR_DESPESAS_FIXAS"
        No_Relatorio("rel_mat_markup",
            Tela_Teste.Tabela_Relatorio("SRE_MATERIAIS_HISTORICO_MARKUP", "CD_USUARIO, CD_ORIGEM, CD_FILIAL_MATERIAL VARCHAR(20), " & Colunas) &
            Tela_Teste.Tabela_Relatorio("TMP_MATERIAIS_HISTORICO_MARKUP", "CD_USUARIO, CD_USUARIO_ATUALIZOU, " & Colunas) &
            Tela_Teste.Tabela_Relatorio("TBL_MATERIAIS_ESTOQUE", "CD_MATERIAL, CD_FILIAL, CD_EMPRESA, NR_ESTOQUE_DISPONIVEL") &
            "INSERT INTO TBL_MATERIAIS_ESTOQUE VALUES (7, 1, 1, 0); " &
            "INSERT INTO TMP_MATERIAIS_HISTORICO_MARKUP (CD_USUARIO, CD_MATERIAL, DT_ATUALIZACAO) VALUES (2, 7, '2026-03-10')",
            Sub(Tela)
                Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtInicial").Text = "01/03/2026"
                Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtFinal").Text = "31/03/2026"
                Tela_Teste.Achar(Of ComboBox)(Tela, "cmb_Exibir_Produtos_Sem_Estoque").SelectedIndex = 1
                Tela_Teste.Chamar(Tela, "Historico_Alteracoes_Markupt")
                Outro = Tela_Teste.Linhas("SELECT CAST(CD_MATERIAL AS INT) FROM TMP_MATERIAIS_HISTORICO_MARKUP WHERE CD_USUARIO = 2")
            End Sub)
        Assert.Equal({"7"}, Outro)
    End Sub

    ''' <summary>
    ''' Production orders 1, 2 and 3 belong to companies 1, 2 and 3, all delivered in March 2026. The user types the
    ''' companies "1;2": the production order rows are those of orders 1 and 2.
    ''' </summary>
    <Fact>
    Public Sub Ordem_de_producao_filtra_pela_lista_de_empresas()
        Dim Ordens As String() = Nothing
        Dim Colunas = "CD_ENTRADA, CD_PEDIDO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, DT_ENTRADA, DT_ENTREGA, " &
            "NR_QUANTIDADE, VL_CUSTO, DS_OBS, DS_OBS_ITEM, DS_COMENTARIOS, CD_STATUS, CD_SUBGRUPO, CD_GRUPO, CD_OBRA"
        No_Relatorio("rel_mat_ordem_producao",
            Tela_Teste.Tabela_Relatorio("SRE_REL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO", Colunas) &
            Tela_Teste.Tabela_Relatorio("SRE_REL_ORDEM_PRODUCAO_CONSUMO", Colunas & ", CD_MATERIAL_CONSUMO, DS_MATERIAL_CONSUMO, DS_UNIDADE_CONSUMO") &
            Tela_Teste.Tabela_Relatorio("TMP_ORDEM_PRODUCAO", "CD_USUARIO, " & Colunas & ", CD_MATERIAL_CONSUMO, DS_MATERIAL_CONSUMO, DS_UNIDADE_CONSUMO, " &
                   "NR_QUANTIDADE_CONSUMO, VL_CUSTO_CONSUMO, X_CONSUMO") &
            "INSERT INTO SRE_REL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO (CD_ENTRADA, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DT_ENTREGA) VALUES " &
            "(1, 1, 1, 7, '2026-03-10'), (2, 2, 1, 7, '2026-03-11'), (3, 3, 1, 7, '2026-03-12')",
            Sub(Tela)
                Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtInicial").Text = "01/03/2026"
                Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtFinal").Text = "31/03/2026"
                Tela_Teste.Achar(Of TextBox)(Tela, "ed_Empresa").Text = "1;2"
                Tela_Teste.Chamar(Tela, "Ordem_Producao")
                Ordens = Tela_Teste.Linhas("SELECT CAST(CD_ENTRADA AS INT) FROM TMP_ORDEM_PRODUCAO WHERE CD_USUARIO = 1 ORDER BY 1")
            End Sub)
        Assert.Equal({"1", "2"}, Ordens)
    End Sub

    ''' <summary>
    ''' Serials S1, S2 and S3 of material 7 came in by purchase in March 2026. S1 then left by a requisition, S2 came
    ''' back by a return requisition and S3 was sold. User 2's serial list holds S3 in stock. User 1's serial stock up
    ''' to 31/03/2026 holds S2 only, and user 2's S3 is still in stock.
    ''' </summary>
    <Fact>
    Public Sub Estoque_de_series_tira_as_requisitadas_e_deixa_as_de_outro_usuario()
        Dim Estoque As String() = Nothing
        Dim Outro As String() = Nothing
        No_Relatorio("rel_mat_series",
            Tela_Teste.Tabela_Relatorio("SEL_CONSULTA_ESTOQUE_SERIES_NOTA_FISCAL_ENTRADA", "CD_ENTRADA, CD_NOTA, CD_LANCAMENTO, CD_REQUISICAO, CD_EMPRESA, CD_FILIAL, " &
                   "CD_MATERIAL, DS_NR_SERIE, CD_STATUS, DT_HORA_LCTO, X_ENTRADA") &
            String.Concat({"NOTAS_EMITIDAS", "NOTAS_EMITIDAS_SAIDAS", "NOTAS_FATURAMENTO", "REQUISICAO", "ORDEM_PRODUCAO", "ORDEM_PRODUCAO_PRODUTO_PRODUZIDO"}.
                Select(Function(v) "CREATE TABLE SEL_CONSULTA_ESTOQUE_SERIES_" & v & " (LIKE SEL_CONSULTA_ESTOQUE_SERIES_NOTA_FISCAL_ENTRADA); ")) &
            Tela_Teste.Tabela_Relatorio("TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE", "CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL, CD_USUARIO, DS_ORIGEM, CD_MATERIAL, DS_NR_SERIE, " &
                   "X_SAIU NUMERIC(1) DEFAULT 0") &
            "INSERT INTO SEL_CONSULTA_ESTOQUE_SERIES_NOTA_FISCAL_ENTRADA (CD_ENTRADA, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_NR_SERIE, CD_STATUS, DT_HORA_LCTO) VALUES " &
            "(10, 1, 1, 7, 'S1', 2, '2026-03-01'), (10, 1, 1, 7, 'S2', 2, '2026-03-01'), (10, 1, 1, 7, 'S3', 2, '2026-03-01'); " &
            "INSERT INTO SEL_CONSULTA_ESTOQUE_SERIES_REQUISICAO (CD_REQUISICAO, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_NR_SERIE, CD_STATUS, DT_HORA_LCTO, X_ENTRADA) VALUES " &
            "(20, 1, 1, 7, 'S1', 2, '2026-03-05', 0), (21, 1, 1, 7, 'S2', 2, '2026-03-06', 1); " &
            "INSERT INTO SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_FATURAMENTO (CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_NR_SERIE, CD_STATUS, DT_HORA_LCTO) VALUES " &
            "(30, 1, 1, 7, 'S3', 2, '2026-03-07'); " &
            "INSERT INTO TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE (CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL, CD_USUARIO, DS_ORIGEM, CD_MATERIAL, DS_NR_SERIE) VALUES " &
            "(10, 1, 1, 2, 'NFE', 7, 'S3')",
            Sub(Tela)
                Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtFinal").Text = "2026-03-31"
                Tela_Teste.Chamar(Tela, "Get_Estoque_Series")
                Estoque = Tela_Teste.Linhas("SELECT DISTINCT DS_NR_SERIE FROM TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE WHERE CD_USUARIO = 1 ORDER BY 1")
                Outro = Tela_Teste.Linhas("SELECT DS_NR_SERIE || ' ' || CAST(X_SAIU AS INT) FROM TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE WHERE CD_USUARIO = 2")
            End Sub)
        Assert.Equal({"S2"}, Estoque)
        Assert.Equal({"S3 0"}, Outro)
    End Sub

End Class
