Imports System.Globalization
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Threading
Imports dalroLor

''' <summary>
''' The quick order screen (frm_Pedidos_Rapido): the production order it makes from an order, the line total of the
''' item being typed, and the operation nature it looks up for a product. Against a schema of this test in the
''' PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK), @@IDENTITY,
''' CONVERT(DATETIME, ..., 102)). Each message box is answered by closing it.
''' </summary>
Public Class Pedidos_Rapido_Tests

    Private Shared Function Traducao(Sql As String) As String
        Sql = Replace(Tela_Teste.Sem_Dialeto(Sql), "@@IDENTITY", "lastval()")
        Return Regex.Replace(Sql, "CONVERT\(DATETIME, ('[^']*'),\s*102\)", "CAST($1 AS TIMESTAMP)")
    End Function

    ''' <summary>
    ''' Runs Acao on a designer-built quick order screen showing order 9 of customer 5, delivery 17/12/2026, in schema
    ''' Esquema made by Tabelas; the screens it opens find no permission of the user and stay closed.
    ''' </summary>
    Private Shared Function No_Pedido(Esquema As String, Tabelas As String, Acao As Action(Of frm_Pedidos_Rapido)) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema,
            "CREATE FUNCTION GETDATE() RETURNS TIMESTAMP LANGUAGE SQL AS 'SELECT LOCALTIMESTAMP'; " &
            "CREATE TABLE SEL_PESQUISA_PERMISSOES_USUARIOS (DS_NOMEFORM VARCHAR(60), CD_CODUSUARIO INT, X_ACESSO BOOLEAN, X_INCLUIR BOOLEAN, X_ALTERAR BOOLEAN, X_EXCLUIR BOOLEAN); " & Tabelas,
            AddressOf Traducao,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Variaveis.Cod_Grupo_Usuario = ""
                Variaveis.X_Permissoes_Usuario_por_Filial = False
                Using Tela = Tela_Teste.Desenhada(Of frm_Pedidos_Rapido)()
                    Achar(Of Label)(Tela, "lbl_Cod").Text = "9"
                    Achar(Of TextBox)(Tela, "txt_Cliente").Text = "5"
                    Achar(Of TextBox)(Tela, "txt_DtEntrega").Text = "17/12/2026"
                    Acao(Tela)
                End Using
            End Sub)
    End Function

    Private Shared Sub Definir(Tela As frm_Pedidos_Rapido, Campo As String, Valor As Object)
        GetType(frm_Pedidos_Rapido).GetField(Campo, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).SetValue(Tela, Valor)
    End Sub

    Private Shared Sub Chamar(Tela As frm_Pedidos_Rapido, Metodo As String)
        GetType(frm_Pedidos_Rapido).GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
    End Sub

    ''' <summary>
    ''' Item observations go to the production order; order 9 has product 7 without an observation and product 8 with
    ''' one: the production order is made with both products, the first without an observation.
    ''' </summary>
    <Fact>
    Public Sub Item_sem_observacao_entra_na_ordem_de_producao()
        Dim Produzidos As String() = Nothing
        No_Pedido("i85C_rapido_op",
            "CREATE TABLE TBL_EMPRESAS (CD_EMPRESA INT, X_GERA_MSG_CONSUMO_OP BOOLEAN); " &
            "INSERT INTO TBL_EMPRESAS VALUES (1, FALSE); " &
            "CREATE TABLE TBL_ORDEM_PRODUCAO (CD_ENTRADA SERIAL, CD_USUARIO INT, CD_USUARIOAT INT, CD_EMPRESA INT, CD_FILIAL INT, CD_ORIGEM_DADOS INT, CD_STATUS INT, " &
            "CD_CLIENTE INT, CD_OBRA INT, CD_PEDIDO INT, DS_OBS VARCHAR(200), DT_ENTREGA TIMESTAMP, DT_ENTRADA TIMESTAMP, DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP, CD_TRANSPORTADOR INT); " &
            "CREATE TABLE SEL_PEDIDOS_ITENS (CD_PEDIDO INT, CD_ITEM INT, CD_MATERIAL INT, CD_LOTE INT, DS_MATERIAL VARCHAR(40), DS_UNIDADE VARCHAR(6), " &
            "NR_QUANTIDADE NUMERIC(12,2), DS_OBS VARCHAR(100), CD_ALMOXARIFADO INT); " &
            "INSERT INTO SEL_PEDIDOS_ITENS VALUES (9, 1, 7, NULL, 'PORTA', 'UN', 2, NULL, NULL), (9, 2, 8, NULL, 'JANELA', 'UN', 1, 'COR BRANCA', NULL); " &
            "CREATE TABLE TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO (CD_ENTRADA INT, CD_MATERIAL INT, CD_ITEM INT, CD_LOTE INT, CD_USUARIO INT, CD_USUARIOAT INT, " &
            "DS_MATERIAL VARCHAR(40), DS_UNIDADE VARCHAR(6), NR_QUANTIDADE_PRODUZIDA NUMERIC(12,2), NR_QUANTIDADE_SOLICITADA NUMERIC(12,2), " &
            "DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP, DS_OBS VARCHAR(100), CD_ALMOXARIFADO INT)",
            Sub(Tela)
                Tela.X_Gravar_OBS_Item_Ordem_Producao = True
                Chamar(Tela, "Gera_Ordem_Producao")
                Produzidos = Tela_Teste.Linhas("SELECT P.CD_MATERIAL || ' ' || COALESCE(P.DS_OBS, '-') FROM TBL_ORDEM_PRODUCAO O " &
                                               "JOIN TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO P ON P.CD_ENTRADA = O.CD_ENTRADA WHERE O.CD_PEDIDO = 9 ORDER BY P.CD_ITEM")
            End Sub)
        Assert.Equal({"7 -", "8 COR BRANCA"}, Produzidos)
    End Sub

    ''' <summary>
    ''' Unit prices shown with two decimals: a quantity of 3 at 12,345 is shown as 12,35 and its line total is
    ''' 3 × 12,35 = 37,05; clearing quantity and price (then 1 and 0) makes an earlier total of 50,00 zero.
    ''' </summary>
    <Fact>
    Public Sub Total_do_item_segue_quantidade_e_preco_exibidos()
        Dim Arredondado As String = Nothing, Apagado As String = Nothing
        No_Pedido("i85C_rapido_total", "SELECT 1",
            Sub(Tela)
                Definir(Tela, "Numero_Casas_Decimais_Quantidade", 2)
                Definir(Tela, "Numero_Casas_Decimais_Vl_Unitario", 2)
                Achar(Of TextBox)(Tela, "txt_NrQuantidade").Text = "3"
                Achar(Of TextBox)(Tela, "txt_VlUnitario").Text = "12,345"
                Chamar(Tela, "Formata_Campos")
                Arredondado = Achar(Of TextBox)(Tela, "ed_VlTotal").Text
                Achar(Of TextBox)(Tela, "txt_NrQuantidade").Text = ""
                Achar(Of TextBox)(Tela, "txt_VlUnitario").Text = ""
                Achar(Of TextBox)(Tela, "ed_VlTotal").Text = "50,00"
                Chamar(Tela, "Formata_Campos")
                Apagado = Achar(Of TextBox)(Tela, "ed_VlTotal").Text
            End Sub)
        Assert.Equal("37,05", Arredondado)
        Assert.Equal("0,00", Apagado)
    End Sub

    ''' <summary>
    ''' Product 7 has no operation nature of its own and no subgroup; the branch's is 5102: the product gets 5102.
    ''' </summary>
    <Fact>
    Public Sub Produto_sem_subgrupo_recebe_a_natureza_da_filial()
        Dim Natureza As String = Nothing
        No_Pedido("i85C_rapido_natureza",
            "CREATE TABLE SEL_MATERIAIS_CME_EMPRESA (CD_MATERIAL INT, CD_EMPRESA INT, CD_CME_DUF INT, CD_CME_FUF INT, DS_CME_DUF VARCHAR(40), DS_CME_FUF VARCHAR(40)); " &
            "CREATE TABLE SEL_MATERIAIS (CD_MATERIAL INT, CD_CME_DUF INT, CD_CME_FUF INT, DS_CME_DUF VARCHAR(40), DS_CME_FUF VARCHAR(40), CD_SUBGRUPO INT); " &
            "INSERT INTO SEL_MATERIAIS VALUES (7, NULL, NULL, NULL, NULL, NULL); " &
            "CREATE TABLE SEL_MATERIAIS_SUBGRUPO (CD_SUBGRUPO INT, CD_CME_DUF INT, CD_CME_FUF INT, DS_CME_DUF VARCHAR(40), DS_CME_FUF VARCHAR(40)); " &
            "CREATE TABLE SEL_EMPRESAS_FILIAIS (CD_FILIAL INT, CD_CME_DUF INT, CD_CME_FUF INT, DS_CME_DUF VARCHAR(40), DS_CME_FUF VARCHAR(40)); " &
            "INSERT INTO SEL_EMPRESAS_FILIAIS VALUES (1, 5102, 5102, 'VENDA', 'VENDA')",
            Sub(Tela)
                Achar(Of TextBox)(Tela, "txt_Cliente").Text = ""
                Achar(Of TextBox)(Tela, "txt_Produto").Text = "7"
                Chamar(Tela, "Busca_Natureza")
                Natureza = Achar(Of TextBox)(Tela, "txt_CME").Text
            End Sub)
        Assert.Equal("5102", Natureza)
    End Sub

End Class
