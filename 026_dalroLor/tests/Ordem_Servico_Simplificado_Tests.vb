Imports System.Globalization
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Threading
Imports dalroLor

''' <summary>
''' The simplified service order screen (frm_Ordem_Servico_Simplificado) as it passes its services on to an order of
''' services and looks up the service and product tax rates, against a schema of this test in the PostgreSQL test database
''' (SQL Server's dialect translated: DBO., WITH (NOLOCK), @@IDENTITY, GETDATE() as a date text, X_SERVICO as a flag;
''' the tax procedure is recorded instead of run). Each message box is answered by closing it.
''' </summary>
Public Class Ordem_Servico_Simplificado_Tests

    Private Const Esquema As String = "simplificado_1"

    Private Shared Function Traducao(Sql As String) As String
        Sql = Replace(Tela_Teste.Sem_Dialeto(Sql), "@@IDENTITY", "lastval()")
        Sql = Replace(Sql, "SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10)", "'20261217'")
        Sql = Replace(Replace(Sql, "X_SERVICO = 1", "X_SERVICO"), "X_SERVICO = 0", "NOT X_SERVICO")
        Return Regex.Replace(Sql, "^EXEC SP_CALCULA_IMPOSTOS_PEDIDOS_SERVICOS (\d+), (\d+),.*$", "INSERT INTO CALCULOS_IMPOSTOS VALUES ($1, $2)")
    End Function

    ''' <summary>Runs Acao on a connection to this test's schema, which Tabelas fills first and which is dropped after.</summary>
    Private Shared Function Com_Banco(Tabelas As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema, Tabelas, AddressOf Traducao,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Acao()
            End Sub)
    End Function

    Private Shared Function Campo(Nome As String) As FieldInfo
        Return GetType(frm_Ordem_Servico_Simplificado).GetField(Nome, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
    End Function

    Private Shared Function Chamar(Tela As frm_Ordem_Servico_Simplificado, Metodo As String, ParamArray Argumentos As Object()) As Object
        Return GetType(frm_Ordem_Servico_Simplificado).GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Argumentos)
    End Function

    Private Const Tabelas_Pedido As String =
        "CREATE FUNCTION GETDATE() RETURNS TIMESTAMP LANGUAGE SQL AS 'SELECT LOCALTIMESTAMP'; " &
        "CREATE TABLE TMP_IMPORTAR_LANCAMENTOS (CD_ID SERIAL, CD_LANCAMENTO INT, CD_ITEM INT, CD_IMPORTACAO INT, CD_TIPO_DOCUMENTO INT, " &
        "DS_MATERIAL VARCHAR(40), CD_MATERIAL INT, X_SERVICO BOOLEAN, CD_USUARIO INT, NR_QUANTIDADE NUMERIC(12,2), VL_UNITARIO NUMERIC(12,2), " &
        "VL_TOTAL NUMERIC(12,2), AL_ISS NUMERIC(6,2), AL_ICMS NUMERIC(6,2), DS_UNIDADE VARCHAR(6), PR_COMISSAO NUMERIC(6,2), DS_OBS VARCHAR(100), " &
        "VL_UNITARIO_MOEDA NUMERIC(12,2), VL_TOTAL_MOEDA NUMERIC(12,2)); " &
        "INSERT INTO TMP_IMPORTAR_LANCAMENTOS (CD_LANCAMENTO, CD_ITEM, DS_MATERIAL, CD_MATERIAL, X_SERVICO, CD_USUARIO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_ISS, DS_UNIDADE, PR_COMISSAO) " &
        "VALUES (8, 1, 'INSTALACAO', 7, TRUE, 1, 1, 100, 100, 2, 'UN', 0); " &
        "CREATE TABLE TBL_PEDIDOS (CD_PEDIDO SERIAL, CD_EMPRESA INT, CD_FILIAL INT, CD_CLIENTE INT, CD_STATUS INT, CD_ORDEM_SERVICO INT, CD_CARTEIRA INT, " &
        "CD_FORMA_PAGAMENTO INT, CD_FRETE INT, CD_VENDEDOR INT, CD_USUARIO INT, CD_USUARIOAT INT, DT_EMISSAO VARCHAR(10), DT_ENTREGA VARCHAR(10), " &
        "DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP, DS_OBS VARCHAR(200), CD_MOEDA INT, VL_COTACAO NUMERIC(12,4)); " &
        "CREATE TABLE SEL_PESQUISA_UF_CLIENTE_PEDIDOS (CD_PEDIDO INT, DS_UF VARCHAR(2)); " &
        "INSERT INTO SEL_PESQUISA_UF_CLIENTE_PEDIDOS VALUES (1, 'SP'); " &
        "CREATE TABLE SEL_PESQUISA_UF_FILIAL_PEDIDOS (CD_PEDIDO INT, DS_UF VARCHAR(2)); " &
        "INSERT INTO SEL_PESQUISA_UF_FILIAL_PEDIDOS VALUES (1, 'SP'); " &
        "CREATE TABLE SEL_MATERIAIS (CD_MATERIAL INT, CD_CME_DUF INT, CD_CME_FUF INT, DS_CME_DUF VARCHAR(40), DS_CME_FUF VARCHAR(40)); " &
        "INSERT INTO SEL_MATERIAIS VALUES (7, 5933, 6933, 'PRESTACAO DE SERVICO', 'PRESTACAO DE SERVICO'); " &
        "CREATE TABLE TBL_CME (CD_CME INT, X_CSLL BOOLEAN, X_INSS BOOLEAN, X_IRRF BOOLEAN); " &
        "CREATE TABLE TBL_IMPOSTOS (CD_EMPRESA INT, PR_INSS_SERVICO NUMERIC(6,2), PR_IRRF_SERVICO NUMERIC(6,2), PR_CSSL_SERVICO NUMERIC(6,2)); " &
        "CREATE TABLE TBL_PEDIDOS_SERVICOS (CD_PEDIDO INT, CD_ITEM INT, CD_VENDEDOR INT, CD_SERVICO INT, CD_USUARIO INT, CD_USUARIOAT INT, CD_CME INT, " &
        "DS_CME VARCHAR(40), NR_QUANTIDADE NUMERIC(12,2), VL_UNITARIO NUMERIC(12,2), VL_TOTAL NUMERIC(12,2), VL_BASE_ISS NUMERIC(12,2), AL_ISS NUMERIC(6,2), " &
        "AL_IRRF NUMERIC(6,2), AL_INSS NUMERIC(6,2), AL_CSLL NUMERIC(6,2), DS_SERVICO VARCHAR(40), DS_UNIDADE VARCHAR(6), PR_COMISSAO NUMERIC(6,2), " &
        "DS_INFO_ADICIONAL_NFE VARCHAR(100), DT_ATUALIZACAO TIMESTAMP, VL_UNITARIO_MOEDA NUMERIC(12,2), VL_TOTAL_MOEDA NUMERIC(12,2)); " &
        "CREATE TABLE CALCULOS_IMPOSTOS (CD_PEDIDO INT, CD_ITEM INT)"

    ''' <summary>
    ''' Service order 8, of a customer without a currency, with one service, passed on as an order of services: the
    ''' order is written, its currency empty (NULL), and its service line with it.
    ''' </summary>
    <Fact>
    Public Sub Pedido_de_servicos_sem_moeda_e_gravado_com_moeda_nula()
        Dim Gerou As Boolean
        Dim Moedas As String() = Nothing
        Dim Servicos As String() = Nothing
        Com_Banco(Tabelas_Pedido,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Ordem_Servico_Simplificado)()
                    Achar(Of Label)(Tela, "lbl_Cod").Text = "8"
                    Achar(Of TextBox)(Tela, "txt_Cliente").Text = "10"
                    Achar(Of TextBox)(Tela, "txt_Carteira").Text = "1"
                    Achar(Of TextBox)(Tela, "txt_FrPagto").Text = "1"
                    Achar(Of TextBox)(Tela, "txt_Vendedor").Text = "5"
                    Achar(Of TextBox)(Tela, "txt_DtEntrega").Text = "17/12/2026"
                    Achar(Of TextBox)(Tela, "txt_Moeda").Text = ""
                    Campo("Cod_Status_Pedido").SetValue(Tela, "1")
                    Campo("MoedaCliente").SetValue(Tela, New Financeiro.Moedas.Moeda())
                    Gerou = CBool(Chamar(Tela, "Gera_Pedidos_Servicos"))
                End Using
                Moedas = Tela_Teste.Linhas("SELECT COALESCE(CAST(CD_MOEDA AS VARCHAR), 'NULL') FROM TBL_PEDIDOS")
                Servicos = Tela_Teste.Linhas("SELECT CD_PEDIDO || ' ' || CD_ITEM FROM TBL_PEDIDOS_SERVICOS")
            End Sub)
        Assert.True(Gerou)
        Assert.Equal({"NULL"}, Moedas)
        Assert.Equal({"1 1"}, Servicos)
    End Sub

    ''' <summary>
    ''' A service whose own INSS rate is empty and own IRRF rate is 2, under a CME that retains both: INSS keeps the
    ''' company's 11 and IRRF takes the service's 2.
    ''' </summary>
    <Fact>
    Public Sub Aliquota_de_servico_vazia_mantem_a_da_empresa_e_a_seguinte_e_lida()
        Dim Inss As Decimal, Irrf As Decimal
        Com_Banco("CREATE TABLE TBL_CME (CD_CME INT, X_CSLL BOOLEAN, X_INSS BOOLEAN, X_IRRF BOOLEAN); " &
                  "INSERT INTO TBL_CME VALUES (5933, FALSE, TRUE, TRUE); " &
                  "CREATE TABLE TBL_IMPOSTOS (CD_EMPRESA INT, PR_INSS_SERVICO NUMERIC(6,2), PR_IRRF_SERVICO NUMERIC(6,2), PR_CSSL_SERVICO NUMERIC(6,2)); " &
                  "INSERT INTO TBL_IMPOSTOS VALUES (1, 11, 1.5, 1); " &
                  "CREATE TABLE SEL_MATERIAIS (CD_MATERIAL INT, DS_REGRA_OBS_IMPOSTOS_SERVICOS VARCHAR(40), PR_INSS NUMERIC(6,2), PR_IRRF NUMERIC(6,2)); " &
                  "INSERT INTO SEL_MATERIAIS VALUES (7, NULL, NULL, 2)",
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Ordem_Servico_Simplificado)()
                    Chamar(Tela, "Get_Aliquota_Impostos", "5933", "7")
                    Inss = CDec(Campo("Aliquota_INSS").GetValue(Tela))
                    Irrf = CDec(Campo("Aliquota_IRRF").GetValue(Tela))
                End Using
            End Sub)
        Assert.Equal(11D, Inss)
        Assert.Equal(2D, Irrf)
    End Sub

    ''' <summary>
    ''' Customer 5 is in the branch's state and product 7 has no in-state ICMS rate of its own: order 3 takes the
    ''' in-state rate of the branch's state, 18.
    ''' </summary>
    <Fact>
    Public Sub Produto_sem_aliquota_de_ICMS_usa_a_do_estado_da_filial()
        Dim Aliquota As Object = Nothing
        Com_Banco("CREATE TABLE TBL_ENDERECO_CIDADES (CD_CIDADE INT, DS_UF VARCHAR(2)); " &
                  "INSERT INTO TBL_ENDERECO_CIDADES VALUES (1, 'PR'); " &
                  "CREATE TABLE TBL_ENTIDADES (CD_ENTIDADE INT, NR_IE VARCHAR(20), CD_CIDADE INT); " &
                  "INSERT INTO TBL_ENTIDADES VALUES (5, '9012345678', 1); " &
                  "INSERT INTO TBL_ENTIDADES VALUES (9, '9087654321', 1); " &
                  "CREATE TABLE TBL_EMPRESAS_FILIAIS (CD_FILIAL INT, CD_ENTIDADE INT); " &
                  "INSERT INTO TBL_EMPRESAS_FILIAIS VALUES (1, 9); " &
                  "CREATE TABLE TBL_MATERIAIS (CD_MATERIAL INT, AL_ICMS_DENTRO_UF NUMERIC); " &
                  "INSERT INTO TBL_MATERIAIS VALUES (7, NULL); " &
                  "CREATE TABLE SEL_PESQUISA_UF_FILIAL_ORDEM_SERVICO (CD_ORDEM INT, AL_ICMS_DENTRO NUMERIC); " &
                  "INSERT INTO SEL_PESQUISA_UF_FILIAL_ORDEM_SERVICO VALUES (3, 18)",
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Ordem_Servico_Simplificado)()
                    Achar(Of TextBox)(Tela, "txt_Cliente").Text = "5"
                    Achar(Of Label)(Tela, "lbl_Cod").Text = "3"
                    Aliquota = Chamar(Tela, "Get_Aliquota_ICMS", "7", "0")
                End Using
            End Sub)
        Assert.Equal("18", CStr(Aliquota))
    End Sub

    ''' <summary>
    ''' With the company's configuration sending the item observation to the invoice's additional information, the invoice
    ''' items the order generates take the observation and still the staged item's warehouse.
    ''' </summary>
    <Fact>
    Public Sub Itens_da_nota_levam_o_almoxarifado_com_a_observacao_na_informacao_adicional()
        Dim Sql As String = Nothing
        Tela_Teste.Na_Filial("os_simplificado_almoxarifado",
            "CREATE TABLE TBL_CONFIGURACOES_ORDEM_SERVICO (CD_EMPRESA INT, CD_FILIAL INT, X_IMPORTAR_OBS_ITEM_OS_PARA_NF INT); " &
            "INSERT INTO TBL_CONFIGURACOES_ORDEM_SERVICO VALUES (1, 1, 1)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Ordem_Servico_Simplificado)()
                    Sql = CStr(Chamar(Tela, "GerarScriptSqlInserirDadosNotasFaturamentoItens", "12", 1, "0", "", Nothing))
                End Using
            End Sub)
        Assert.Contains("DS_INFO_ADICIONAL_NFE", Sql)
        Assert.Contains("CD_ALMOXARIFADO", Sql)
    End Sub

End Class
