Imports System.Reflection
Imports System.Text.RegularExpressions
Imports dalroLor

''' <summary>
''' The quote screen (frm_Orcamentos) as it works out the taxes of the services it passes on: the order of services
''' it generates from a quote, and the service tax rates it looks up, against a schema of this test in the PostgreSQL
''' test database (SQL Server's dialect translated: DBO., WITH (NOLOCK), @@IDENTITY, X_SERVICO as a flag; the tax
''' procedures are recorded instead of run). Each message box is answered by closing it.
''' </summary>
Public Class Orcamentos_Impostos_Servicos_Tests

    Private Const Esquema As String = "orcamentos_impostos_servicos_teste"

    Private Shared Function Traducao(Sql As String) As String
        Sql = Replace(Tela_Teste.Sem_Dialeto(Sql), "@@IDENTITY", "lastval()")
        Sql = Replace(Replace(Sql, "X_SERVICO = 1", "X_SERVICO"), "X_SERVICO = 0", "NOT X_SERVICO")
        Sql = Regex.Replace(Sql, "^EXEC SP_CALCULA_IMPOSTOS_PEDIDOS_SERVICOS (\d+), (\d+),.*$", "INSERT INTO CALCULOS_IMPOSTOS VALUES ($1, $2)")
        Return Regex.Replace(Sql, "^EXEC SP_RATEIO_CUSTO_PEDIDOS .*$", "SELECT 1")
    End Function

    ''' <summary>Runs Acao on a connection to this test's schema, which Tabelas fills first and which is dropped after.</summary>
    Private Shared Function Com_Banco(Tabelas As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema, Tabelas, AddressOf Traducao, Acao)
    End Function

    Private Const Tabelas_Pedido As String =
        "CREATE FUNCTION GETDATE() RETURNS TIMESTAMP LANGUAGE SQL AS 'SELECT LOCALTIMESTAMP'; " &
        "CREATE TABLE TMP_IMPORTAR_LANCAMENTOS (CD_ID SERIAL, CD_LANCAMENTO INT, CD_ITEM INT, CD_IMPORTACAO INT, CD_TIPO_DOCUMENTO INT, " &
        "DS_MATERIAL VARCHAR(40), CD_MATERIAL INT, X_SERVICO BOOLEAN, CD_USUARIO INT, NR_QUANTIDADE NUMERIC(12,2), VL_UNITARIO NUMERIC(12,2), " &
        "VL_TOTAL NUMERIC(12,2), AL_ISS NUMERIC(6,2), AL_ICMS NUMERIC(6,2), DS_UNIDADE VARCHAR(6), PR_COMISSAO NUMERIC(6,2), DS_OBS VARCHAR(100)); " &
        "INSERT INTO TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO, CD_ITEM, DS_MATERIAL, CD_MATERIAL, X_SERVICO, CD_USUARIO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_ISS, DS_UNIDADE, PR_COMISSAO) " &
        "VALUES (3, 1, 'INSTALACAO', 7, TRUE, 1, 1, 100, 100, 2, 'UN', 0); " &
        "CREATE TABLE TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO (CD_EMPRESA INT, CD_ITEM INT, CD_STATUS INT); " &
        "CREATE TABLE TBL_STATUS_GLOBAL (CD_STATUS INT); " &
        "CREATE TABLE SEL_ORCAMENTOS (CD_ORCAMENTO INT, CD_EMPRESA INT, CD_FILIAL INT, CD_ENTIDADE INT, CD_FORMA_PAGAMENTO INT, CD_CARTEIRA INT, CD_FRETE INT, " &
        "CD_TRANSPORTADOR INT, CD_PRAZO_ENTREGA INT, CD_VENDEDOR INT, DS_OBS VARCHAR(100), DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP, DT_EMISSAO TIMESTAMP, " &
        "DT_ENTREGA TIMESTAMP, DS_ATENCAO VARCHAR(40), VL_TOTAL NUMERIC(12,2), NR_ITENS INT, VL_SERVICOS NUMERIC(12,2), VL_MATERIAIS NUMERIC(12,2)); " &
        "INSERT INTO SEL_ORCAMENTOS (CD_ORCAMENTO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VENDEDOR, VL_TOTAL, NR_ITENS, VL_SERVICOS, VL_MATERIAIS) VALUES (3, 1, 1, 10, 5, 100, 1, 100, 0); " &
        "CREATE TABLE TBL_PEDIDOS (CD_PEDIDO SERIAL, CD_EMPRESA INT, CD_FILIAL INT, CD_STATUS INT, CD_ORIGEM_DADOS INT, CD_CLIENTE INT, CD_FORMA_PAGAMENTO INT, " &
        "CD_CARTEIRA INT, CD_FRETE INT, CD_TRANSPORTADOR INT, CD_PRAZO_ENTREGA INT, CD_VENDEDOR INT, CD_USUARIO INT, CD_USUARIOAT INT, DS_IMPOSTOS VARCHAR(20), " &
        "DS_OBS VARCHAR(200), DS_VALIDADE VARCHAR(20), DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP, DT_EMISSAO TIMESTAMP, DT_ENTREGA TIMESTAMP, " &
        "DS_ATENCAO VARCHAR(40), VL_TOTAL NUMERIC(12,2), NR_ITENS INT, VL_COTACAO NUMERIC(12,2), VL_SERVICOS NUMERIC(12,2), VL_MATERIAIS NUMERIC(12,2), CD_ORCAMENTO INT); " &
        "CREATE TABLE SEL_MATERIAIS (CD_MATERIAL INT, CD_CME_DUF INT, CD_CME_FUF INT, DS_CME_DUF VARCHAR(40), DS_CME_FUF VARCHAR(40)); " &
        "INSERT INTO SEL_MATERIAIS VALUES (7, 5933, 5933, 'PRESTACAO DE SERVICO', 'PRESTACAO DE SERVICO'); " &
        "CREATE TABLE TBL_CME (CD_CME INT, X_CSLL BOOLEAN, X_INSS BOOLEAN, X_IRRF BOOLEAN); " &
        "CREATE TABLE TBL_IMPOSTOS (CD_EMPRESA INT, PR_INSS_SERVICO NUMERIC(6,2), PR_IRRF_SERVICO NUMERIC(6,2), PR_CSSL_SERVICO NUMERIC(6,2)); " &
        "CREATE TABLE TBL_PEDIDOS_SERVICOS (CD_PEDIDO INT, CD_ITEM INT, CD_VENDEDOR INT, CD_SERVICO INT, CD_USUARIO INT, CD_USUARIOAT INT, CD_CME INT, " &
        "DS_CME VARCHAR(40), NR_QUANTIDADE NUMERIC(12,2), VL_UNITARIO NUMERIC(12,2), VL_TOTAL NUMERIC(12,2), VL_BASE_ISS NUMERIC(12,2), AL_ISS NUMERIC(6,2), " &
        "AL_IRRF NUMERIC(6,2), AL_INSS NUMERIC(6,2), AL_CSLL NUMERIC(6,2), DS_SERVICO VARCHAR(40), DS_UNIDADE VARCHAR(6), PR_COMISSAO NUMERIC(6,2), " &
        "DS_INFO_ADICIONAL_NFE VARCHAR(100), DT_ATUALIZACAO TIMESTAMP); " &
        "CREATE TABLE CALCULOS_IMPOSTOS (CD_PEDIDO INT, CD_ITEM INT)"

    ''' <summary>
    ''' A quote with one service, passed on as an order of services: the tax procedure runs for the order's service
    ''' line 1, the line just written, not for a line 2 the order does not have.
    ''' </summary>
    <Fact>
    Public Sub Pedido_de_servicos_calcula_impostos_da_linha_gravada()
        Dim Gerou As Boolean
        Dim Linhas_Pedido As String() = Nothing
        Dim Calculadas As String() = Nothing
        Com_Banco(Tabelas_Pedido,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Orcamentos)()
                    Achar(Of Label)(Tela, "lbl_Cod").Text = "3"
                    Achar(Of Label)(Tela, "lbl_Cliente").Text = "CLIENTE  -  CIDADE/SP"
                    Achar(Of TextBox)(Tela, "txt_Vendedor").Text = "5"
                    Gerou = CBool(GetType(frm_Orcamentos).GetMethod("Gera_Pedidos_Servicos", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing))
                End Using
                Linhas_Pedido = Tela_Teste.Linhas("SELECT CD_ITEM FROM TBL_PEDIDOS_SERVICOS ORDER BY CD_ITEM")
                Calculadas = Tela_Teste.Linhas("SELECT CD_ITEM FROM CALCULOS_IMPOSTOS ORDER BY CD_ITEM")
            End Sub)
        Assert.True(Gerou)
        Assert.Equal({"1"}, Linhas_Pedido)
        Assert.Equal({"1"}, Calculadas)
    End Sub

    ''' <summary>
    ''' A service whose rate lookup fails (here the CME table is missing) after a service that had a CSLL rate: the
    ''' rates are left at zero, CSLL as well as INSS and IRRF.
    ''' </summary>
    <Fact>
    Public Sub Aliquotas_de_servico_com_busca_falha_zeram_tambem_a_CSLL()
        Dim Csll As String = Nothing
        Com_Banco("SELECT 1",
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Orcamentos)()
                    Dim Campo = GetType(frm_Orcamentos).GetField("Aliquota_CSLL", BindingFlags.Instance Or BindingFlags.NonPublic)
                    Campo.SetValue(Tela, "1")
                    GetType(frm_Orcamentos).GetMethod("Get_Aliquota_Impostos", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, {"5933", "7"})
                    Csll = CStr(Campo.GetValue(Tela))
                End Using
            End Sub)
        Assert.Equal(0D, CDec(Csll))
    End Sub

End Class
