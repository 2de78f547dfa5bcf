Imports System.Globalization
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Threading
Imports dalroLor

''' <summary>
''' The sales order screen (frm_Pedidos) as it passes an order on to production orders and to a pre-sale, against a
''' schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK),
''' @@IDENTITY, CONVERT(DATETIME, ..., 102), EXEC of a procedure; the trigger switches run as no-ops). Each message box
''' is answered by closing it, which is no "No".
''' </summary>
Public Class Pedidos_Tests

    Private Shared Function Traducao(Sql As String) As String
        Sql = Replace(Tela_Teste.Sem_Dialeto(Sql), "@@IDENTITY", "lastval()")
        Sql = Regex.Replace(Sql, "CONVERT\(DATETIME, ('[^']*'),\s*102\)", "CAST($1 AS TIMESTAMP)")
        Sql = Regex.Replace(Sql, "^\s*(ALTER TABLE \S+ )?(DISABLE|ENABLE) TRIGGER .*$", "SELECT 1", RegexOptions.IgnoreCase)
        Return Regex.Replace(Sql, "^\s*EXEC (\w+) (\d+)\s*$", "SELECT $1($2)")
    End Function

    ''' <summary>
    ''' Runs Acao on a designer-built order screen showing order 9 of customer 5, delivery 17/12/2026, in schema Esquema
    ''' made by Tabelas; the screens it opens find no permission of the user and stay closed.
    ''' </summary>
    Private Shared Function No_Pedido(Esquema As String, Tabelas As String, Acao As Action(Of frm_Pedidos)) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema,
            "CREATE FUNCTION GETDATE() RETURNS TIMESTAMP LANGUAGE SQL AS 'SELECT LOCALTIMESTAMP'; " &
            "CREATE TABLE SEL_PESQUISA_PERMISSOES_USUARIOS (DS_NOMEFORM VARCHAR(60), CD_CODUSUARIO INT, X_ACESSO BOOLEAN, X_INCLUIR BOOLEAN, X_ALTERAR BOOLEAN, X_EXCLUIR BOOLEAN); " & Tabelas,
            AddressOf Traducao,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Variaveis.Cod_Grupo_Usuario = ""
                Variaveis.X_Permissoes_Usuario_por_Filial = False
                Using Tela = Tela_Teste.Desenhada(Of frm_Pedidos)()
                    Achar(Of Label)(Tela, "lbl_Cod").Text = "9"
                    Achar(Of TextBox)(Tela, "txt_Cliente").Text = "5"
                    Achar(Of TextBox)(Tela, "txt_DtEntrega").Text = "17/12/2026"
                    Acao(Tela)
                End Using
            End Sub)
    End Function

    Private Shared Sub Definir(Tela As frm_Pedidos, Campo As String, Valor As Object)
        GetType(frm_Pedidos).GetField(Campo, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).SetValue(Tela, Valor)
    End Sub

    Private Shared Sub Chamar(Tela As frm_Pedidos, Metodo As String)
        GetType(frm_Pedidos).GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
    End Sub

    ''' <summary>The company without consumption messages, the order's items (SEL_PEDIDOS_ITENS) and the production order tables.</summary>
    Private Const Tabelas_Producao As String =
        "CREATE TABLE TBL_EMPRESAS (CD_EMPRESA INT, X_GERA_MSG_CONSUMO_OP BOOLEAN); " &
        "INSERT INTO TBL_EMPRESAS VALUES (1, FALSE); " &
        "CREATE TABLE SEL_PEDIDOS_ITENS (CD_PEDIDO INT, CD_ITEM INT, CD_TIPO_ITEM VARCHAR(10), CD_MATERIAL INT, CD_LOTE INT, DS_MATERIAL VARCHAR(40), " &
        "DS_UNIDADE VARCHAR(6), NR_QUANTIDADE NUMERIC(12,2), NR_ALTURA_ITEM NUMERIC(12,2), NR_LARGURA_ITEM NUMERIC(12,2), DS_OBS VARCHAR(100), CD_ALMOXARIFADO INT); " &
        "CREATE TABLE TBL_ORDEM_PRODUCAO (CD_ENTRADA SERIAL, CD_USUARIO INT, CD_USUARIOAT INT, CD_EMPRESA INT, CD_FILIAL INT, CD_ORIGEM_DADOS INT, CD_STATUS INT, " &
        "CD_CLIENTE INT, CD_OBRA INT, CD_PEDIDO INT, DS_OBS VARCHAR(200), DT_ENTREGA TIMESTAMP, DT_ENTRADA TIMESTAMP, DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP, CD_TRANSPORTADOR INT); " &
        "CREATE TABLE TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO (CD_ENTRADA INT, CD_MATERIAL INT, CD_ITEM INT, CD_LOTE INT, CD_USUARIO INT, CD_USUARIOAT INT, " &
        "DS_MATERIAL VARCHAR(40), DS_UNIDADE VARCHAR(6), NR_QUANTIDADE_PRODUZIDA NUMERIC(12,2), NR_QUANTIDADE_SOLICITADA NUMERIC(12,2), NR_ALTURA_ITEM NUMERIC(12,2), " &
        "NR_LARGURA_ITEM NUMERIC(12,2), DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP, DS_OBS VARCHAR(100), CD_ALMOXARIFADO INT); "

    ''' <summary>The production orders of order 9 and their produced items ("order material item").</summary>
    Private Shared Function Produzidos() As String()
        Return Tela_Teste.Linhas("SELECT O.CD_PEDIDO || ' ' || COALESCE(P.CD_MATERIAL || ' ' || P.CD_ITEM, '-') FROM TBL_ORDEM_PRODUCAO O " &
                                 "LEFT JOIN TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO P ON P.CD_ENTRADA = O.CD_ENTRADA ORDER BY O.CD_ENTRADA")
    End Function

    ''' <summary>
    ''' The order configuration sends only items of type "P" to production; order 9 has product 7 of type P and
    ''' product 8 of type S: one production order is made, producing product 7.
    ''' </summary>
    <Fact>
    Public Sub Um_so_tipo_de_item_configurado_gera_a_ordem_de_producao()
        Dim Ordens As String() = Nothing
        No_Pedido("pedidos_1",
            Tabelas_Producao &
            "INSERT INTO SEL_PEDIDOS_ITENS VALUES (9, 1, 'P', 7, NULL, 'PORTA', 'UN', 2, 2.1, 0.8, NULL, NULL), (9, 2, 'S', 8, NULL, 'MONTAGEM', 'UN', 1, 0, 0, NULL, NULL)",
            Sub(Tela)
                Definir(Tela, "Ds_Tipo_Item_OP", "P")
                Chamar(Tela, "Gera_Ordem_Producao_Individual")
                Ordens = Produzidos()
            End Sub)
        Assert.Equal({"9 7 1"}, Ordens)
    End Sub

    ''' <summary>
    ''' Order 9 has product 7 without height and width (no measures): its production order is made with the product
    ''' to produce in it, the measures left empty.
    ''' </summary>
    <Fact>
    Public Sub Item_sem_medidas_entra_na_sua_ordem_de_producao()
        Dim Ordens As String() = Nothing, Medidas As String() = Nothing
        No_Pedido("pedidos_2",
            Tabelas_Producao &
            "INSERT INTO SEL_PEDIDOS_ITENS VALUES (9, 1, 'P', 7, NULL, 'PAINEL', 'UN', 3, NULL, NULL, NULL, NULL)",
            Sub(Tela)
                Chamar(Tela, "Gera_Ordem_Producao_Individual")
                Ordens = Produzidos()
                Medidas = Tela_Teste.Linhas("SELECT COALESCE(CAST(NR_ALTURA_ITEM AS VARCHAR), 'NULL') || ' ' || COALESCE(CAST(NR_LARGURA_ITEM AS VARCHAR), 'NULL') FROM TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO")
            End Sub)
        Assert.Equal({"9 7 1"}, Ordens)
        Assert.Equal({"NULL NULL"}, Medidas)
    End Sub

    ''' <summary>
    ''' Order 9 (status 1) is turned into a pre-sale, and the pre-sale totals procedure fails (a lock timeout) after the
    ''' pre-sale and its item were written: no pre-sale is left behind and the order keeps status 1, so generating it
    ''' again makes one pre-sale only.
    ''' </summary>
    <Fact>
    Public Sub Pre_venda_que_falha_no_meio_nao_fica_gravada()
        Dim Pre_Vendas As String() = Nothing, Status As String() = Nothing
        No_Pedido("pedidos_3",
            "CREATE TABLE TBL_STATUS_GLOBAL (CD_STATUS INT, X_FINALIZACAO INT); " &
            "INSERT INTO TBL_STATUS_GLOBAL VALUES (1, 0), (5, 1); " &
            "CREATE TABLE TBL_PEDIDOS (CD_PEDIDO INT, CD_VENDEDOR INT, CD_CLIENTE INT, CD_CARTEIRA INT, CD_FORMA_PAGAMENTO INT, CD_STATUS INT, DT_EMISSAO TIMESTAMP, " &
            "DS_OBS VARCHAR(300), VL_DESCONTO NUMERIC(12,2), NR_ITENS INT, VL_TOTAL NUMERIC(12,2), CD_EMPRESA INT, CD_FILIAL INT, NR_REGISTRO_BLOQUEADO_EDICAO INT, " &
            "CD_USUARIO_EDITANDO_REGISTRO INT, CD_ENTIDADE_AUTORIZADA INT); " &
            "INSERT INTO TBL_PEDIDOS VALUES (9, 3, 5, 1, 2, 1, '2026-12-17', NULL, 0, 1, 100, 1, 1, 0, NULL, NULL); " &
            "CREATE TABLE TBL_PEDIDOS_ITENS (CD_PEDIDO INT, CD_ITEM INT, CD_MATERIAL INT, CD_TABELA_PRECO INT, NR_QUANTIDADE NUMERIC(12,2), VL_UNITARIO NUMERIC(12,2), " &
            "VL_TOTAL NUMERIC(12,2), PR_DESCONTO NUMERIC(6,2), VL_DESCONTO NUMERIC(12,2), DS_MOTIVO_VL_UNITARIO VARCHAR(100), X_PROMOCAO INT, CD_VENDEDOR INT, " &
            "CD_NOME_PROMOCAO INT, DT_INICIO_PROMOCAO TIMESTAMP, DT_FIM_PROMOCAO TIMESTAMP, DS_DESCONTO_CASCATA VARCHAR(100)); " &
            "INSERT INTO TBL_PEDIDOS_ITENS VALUES (9, 1, 7, NULL, 1, 100, 100, 0, 0, NULL, 0, 3, NULL, NULL, NULL, NULL); " &
            "CREATE TABLE TBL_PDV_PRE_VENDA (CD_PRE_VENDA SERIAL, CD_VENDEDOR INT, CD_USUARIO INT, CD_USUARIOAT INT, CD_CLIENTE INT, CD_CARTEIRA INT, " &
            "CD_FORMA_PAGAMENTO INT, CD_STATUS INT, DT_EMISSAO TIMESTAMP, DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP, DS_OBSERVACOES VARCHAR(300), " &
            "VL_DESCONTO NUMERIC(12,2), NR_ITENS INT, VL_TOTAL NUMERIC(12,2), CD_EMPRESA INT, CD_FILIAL INT, VL_DESCONTO_ITEM NUMERIC(12,2), X_PRE_VENDA_MESCLADA INT, " &
            "NR_REGISTRO_BLOQUEADO_EDICAO INT, CD_USUARIO_EDITANDO_REGISTRO INT, CD_ENTIDADE_AUTORIZADA INT, CD_PEDIDO INT); " &
            "CREATE TABLE TBL_PDV_PRE_VENDA_ITENS (CD_PRE_VENDA INT, CD_ITEM INT, CD_PRODUTO INT, CD_TABELA_PRECO INT, CD_USUARIO INT, CD_USUARIOAT INT, " &
            "DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP, NR_QUANTIDADE NUMERIC(12,2), VL_UNITARIO NUMERIC(12,2), VL_TOTAL NUMERIC(12,2), PR_DESCONTO NUMERIC(6,2), " &
            "VL_DESCONTO NUMERIC(12,2), DS_MOTIVO_VL_UNITARIO VARCHAR(100), X_PROMOCAO INT, X_CANCELADO INT, CD_VENDEDOR INT, CD_NOME_PROMOCAO INT, " &
            "DT_INICIO_PROMOCAO TIMESTAMP, DT_FIM_PROMOCAO TIMESTAMP, DS_DESCONTO_CASCATA VARCHAR(100)); " &
            "CREATE FUNCTION SP_TOTAL_PRE_VENDA(INT) RETURNS INT LANGUAGE plpgsql AS 'BEGIN RAISE EXCEPTION ''Lock request time out period exceeded.''; END'",
            Sub(Tela)
                Achar(Of TextBox)(Tela, "txt_Status").Text = "1"
                Achar(Of TextBox)(Tela, "txt_VlDesconto").Text = "0,00"
                Chamar(Tela, "Gera_PreVenda")
                Pre_Vendas = Tela_Teste.Linhas("SELECT CAST(COUNT(*) AS VARCHAR) FROM TBL_PDV_PRE_VENDA")
                Status = Tela_Teste.Linhas("SELECT CD_STATUS FROM TBL_PEDIDOS")
            End Sub)
        Assert.Equal({"0"}, Pre_Vendas)
        Assert.Equal({"1"}, Status)
    End Sub

End Class
