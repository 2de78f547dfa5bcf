Imports System.Reflection
Imports System.Text.RegularExpressions
Imports dalroLor

''' <summary>
''' The counter quote screen (frm_Orcamentos_Balcao): the service order it generates from a quote, whose service items
''' each get their taxes worked out, and the production order, which is not left without items. Against a schema of this
''' test in the PostgreSQL test database; the program writes SQL Server's dialect, which the test connection translates
''' (DBO., WITH (NOLOCK), @@IDENTITY, GETDATE(), CONVERT(DATETIME, text, 102), EXEC of a procedure, bit flags compared to
''' 0 or 1). Each message box is answered by closing it.
''' </summary>
Public Class Orcamentos_Balcao_Servicos_Producao_Tests

    Private Const Esquema As String = "orcamentos_balcao_servicos_producao_teste"

    Private Shared Function Traducao(Sql As String) As String
        Sql = Regex.Replace(Replace(Sql, " WITH (NOLOCK)", ""), "\bDBO\.", "", RegexOptions.IgnoreCase)
        Sql = Replace(Replace(Sql, "@@IDENTITY", "lastval()"), "GETDATE()", "NOW()")
        Sql = Regex.Replace(Sql, "CONVERT\(DATETIME, ('[^']*'),\s*102\)", "CAST($1 AS TIMESTAMP)", RegexOptions.IgnoreCase)
        Sql = Regex.Replace(Sql, "X_SERVICO = ([01])\b", Function(m) "X_SERVICO = " & If(m.Groups(1).Value = "1", "TRUE", "FALSE"))
        Return Regex.Replace(Sql, "^\s*EXEC\s+(\w+)\s+(.*)$", "SELECT $1($2)", RegexOptions.Singleline)
    End Function

    ''' <summary>Runs Acao on a connection to this test's schema, which Tabelas fills first and which is dropped after.</summary>
    Private Shared Function Com_Banco(Tabelas As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema, Tabelas, AddressOf Traducao, Acao)
    End Function

    Private Shared Function Chamar(Tela As frm_Orcamentos_Balcao, Metodo As String) As Object
        Return GetType(frm_Orcamentos_Balcao).GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
    End Function

    ''' <summary>
    ''' Quote 7 with two services: the service order gets items 1 and 2, and the tax procedure (which marks the item it
    ''' is given) is run for each of them, not for the next, not yet inserted, number.
    ''' </summary>
    <Fact>
    Public Sub Pedido_de_servicos_calcula_os_impostos_de_cada_item_gravado()
        Dim Tributados As String() = Nothing
        Dim Gerado As Object = Nothing
        Com_Banco("CREATE TABLE TMP_IMPORTAR_LANCAMENTOS (CD_ID SERIAL, CD_USUARIO INT, CD_LANCAMENTO INT, CD_ITEM INT, CD_IMPORTACAO INT, CD_TIPO_DOCUMENTO INT, " &
                  "CD_MATERIAL INT, DS_MATERIAL VARCHAR(60), X_SERVICO BOOLEAN, NR_QUANTIDADE NUMERIC, VL_UNITARIO NUMERIC, VL_TOTAL NUMERIC, AL_ISS NUMERIC, " &
                  "AL_ICMS NUMERIC, DS_UNIDADE VARCHAR(6), PR_COMISSAO NUMERIC, DS_OBS VARCHAR(100)); " &
                  "INSERT INTO TMP_IMPORTAR_LANCAMENTOS (CD_USUARIO, CD_LANCAMENTO, CD_ITEM, CD_MATERIAL, DS_MATERIAL, X_SERVICO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_ISS, DS_UNIDADE, PR_COMISSAO) " &
                  "VALUES (1, 7, 1, 40, 'INSTALACAO', TRUE, 1, 100, 100, 5, 'UN', 0), (1, 7, 2, 41, 'MANUTENCAO', TRUE, 2, 50, 100, 5, 'UN', 0); " &
                  "CREATE TABLE TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO (CD_EMPRESA INT, CD_ITEM INT, CD_STATUS INT); " &
                  "CREATE TABLE TBL_STATUS_GLOBAL (CD_STATUS INT); INSERT INTO TBL_STATUS_GLOBAL VALUES (1); " &
                  "CREATE TABLE SEL_ORCAMENTOS (CD_ORCAMENTO INT, CD_EMPRESA INT, CD_FILIAL INT, CD_ENTIDADE INT, CD_FORMA_PAGAMENTO INT, CD_CARTEIRA INT, CD_FRETE INT, " &
                  "CD_TRANSPORTADOR INT, CD_PRAZO_ENTREGA INT, CD_VENDEDOR INT, DS_OBS VARCHAR(100), DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP, DT_EMISSAO TIMESTAMP, " &
                  "DT_ENTREGA TIMESTAMP, DS_ATENCAO VARCHAR(60), VL_TOTAL NUMERIC, NR_ITENS INT, VL_SERVICOS NUMERIC, VL_MATERIAIS NUMERIC); " &
                  "INSERT INTO SEL_ORCAMENTOS (CD_ORCAMENTO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VENDEDOR, DS_OBS, VL_TOTAL, NR_ITENS, VL_SERVICOS, VL_MATERIAIS) " &
                  "VALUES (7, 1, 1, 2, 3, '', 200, 2, 200, 0); " &
                  "CREATE TABLE TBL_PEDIDOS (CD_PEDIDO SERIAL, CD_EMPRESA INT, CD_FILIAL INT, CD_STATUS INT, CD_ORIGEM_DADOS INT, CD_CLIENTE INT, CD_FORMA_PAGAMENTO INT, " &
                  "CD_CARTEIRA INT, CD_FRETE INT, CD_TRANSPORTADOR INT, CD_PRAZO_ENTREGA INT, CD_VENDEDOR INT, CD_USUARIO INT, CD_USUARIOAT INT, DS_IMPOSTOS VARCHAR(20), " &
                  "DS_OBS VARCHAR(100), DS_VALIDADE VARCHAR(20), DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP, DT_EMISSAO TIMESTAMP, DT_ENTREGA TIMESTAMP, " &
                  "DS_ATENCAO VARCHAR(60), VL_TOTAL NUMERIC, NR_ITENS INT, VL_COTACAO NUMERIC, VL_SERVICOS NUMERIC, VL_MATERIAIS NUMERIC, CD_ORCAMENTO INT); " &
                  "CREATE TABLE SEL_CLIENTES (CD_ENTIDADE INT, DS_UF VARCHAR(2)); " &
                  "CREATE TABLE SEL_MATERIAIS (CD_MATERIAL INT, CD_CME_DUF INT, CD_CME_FUF INT, DS_CME_DUF VARCHAR(60), DS_CME_FUF VARCHAR(60)); " &
                  "INSERT INTO SEL_MATERIAIS VALUES (40, 5933, 6933, 'PRESTACAO DE SERVICO', 'PRESTACAO DE SERVICO'), (41, 5933, 6933, 'PRESTACAO DE SERVICO', 'PRESTACAO DE SERVICO'); " &
                  "CREATE TABLE TBL_CME (CD_CME INT, X_CSLL BOOLEAN, X_INSS BOOLEAN, X_IRRF BOOLEAN); " &
                  "CREATE TABLE TBL_IMPOSTOS (CD_EMPRESA INT, PR_INSS_SERVICO NUMERIC, PR_IRRF_SERVICO NUMERIC, PR_CSSL_SERVICO NUMERIC); " &
                  "CREATE TABLE TBL_PEDIDOS_SERVICOS (CD_PEDIDO INT, CD_ITEM INT, CD_VENDEDOR INT, CD_SERVICO INT, CD_USUARIO INT, CD_USUARIOAT INT, CD_CME INT, DS_CME VARCHAR(60), " &
                  "NR_QUANTIDADE NUMERIC, VL_UNITARIO NUMERIC, VL_TOTAL NUMERIC, VL_BASE_ISS NUMERIC, AL_ISS NUMERIC, AL_IRRF NUMERIC, AL_INSS NUMERIC, AL_CSLL NUMERIC, " &
                  "DS_SERVICO VARCHAR(60), DS_UNIDADE VARCHAR(6), PR_COMISSAO NUMERIC, DS_INFO_ADICIONAL_NFE VARCHAR(100), DT_ATUALIZACAO TIMESTAMP, X_IMPOSTOS_CALCULADOS BOOLEAN DEFAULT FALSE); " &
                  "CREATE FUNCTION SP_CALCULA_IMPOSTOS_PEDIDOS_SERVICOS(BIGINT, INT, INT, INT) RETURNS INT LANGUAGE SQL AS " &
                  "$$ UPDATE TBL_PEDIDOS_SERVICOS SET X_IMPOSTOS_CALCULADOS = TRUE WHERE CD_PEDIDO = $1 AND CD_ITEM = $2; SELECT 1 $$",
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Orcamentos_Balcao)()
                    Achar(Of Label)(Tela, "lbl_Cod").Text = "7"
                    Achar(Of TextBox)(Tela, "txt_Cliente").Text = "2"
                    Achar(Of TextBox)(Tela, "txt_Vendedor").Text = "3"
                    Gerado = Chamar(Tela, "Gera_Pedidos_Servicos")
                End Using
                Tributados = Tela_Teste.Linhas("SELECT CD_ITEM FROM TBL_PEDIDOS_SERVICOS WHERE X_IMPOSTOS_CALCULADOS ORDER BY CD_ITEM")
            End Sub)
        Assert.Equal(True, Gerado)
        Assert.Equal({"1", "2"}, Tributados)
    End Sub

    ''' <summary>
    ''' Quote 55 without items: no production order is left behind (a header without items, which a new attempt would
    ''' refuse as already generated), and the user is told why.
    ''' </summary>
    <Fact>
    Public Sub Ordem_de_producao_de_orcamento_sem_itens_nao_fica_gravada()
        Dim Ordens As String() = Nothing
        Dim Mensagens = Com_Banco(
                  "CREATE TABLE TBL_ORDEM_PRODUCAO (CD_ENTRADA SERIAL, CD_USUARIO INT, CD_USUARIOAT INT, CD_EMPRESA INT, CD_FILIAL INT, CD_ORIGEM_DADOS INT, " &
                  "CD_STATUS INT, CD_CLIENTE INT, CD_ORCAMENTO INT, DS_OBS VARCHAR(200), DT_ENTREGA TIMESTAMP, DT_ENTRADA TIMESTAMP, DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP); " &
                  "CREATE TABLE SEL_ORCAMENTOS_ITENS (CD_ORCAMENTO INT, CD_MATERIAL INT, CD_LOTE INT, DS_MATERIAL VARCHAR(60), DS_UNIDADE VARCHAR(6), NR_QUANTIDADE NUMERIC, CD_ALMOXARIFADO INT)",
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Orcamentos_Balcao)()
                    Achar(Of Label)(Tela, "lbl_Cod").Text = "55"
                    Achar(Of TextBox)(Tela, "txt_Cliente").Text = "2"
                    Achar(Of TextBox)(Tela, "txt_DtEntrega").Text = "2026-05-10"
                    Chamar(Tela, "Gera_Ordem_Producao")
                End Using
                Ordens = Tela_Teste.Linhas("SELECT CD_ORCAMENTO FROM TBL_ORDEM_PRODUCAO")
            End Sub)
        Assert.Empty(Ordens)
        Assert.Equal({"Atenção! Orçamento sem Itens. Ordem de Produção não Gerada."}, Mensagens.ToArray())
    End Sub

End Class
