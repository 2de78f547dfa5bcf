Imports System.Reflection
Imports dalroLor

''' <summary>
''' The service order screen (frm_Ordem_Servico): the tax rates its invoices and orders take for a service and for a
''' product, the invoice items it generates and the link to the return invoice, against a schema of this test in the
''' PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)).
''' </summary>
Public Class Ordem_Servico_Impostos_Tests

    Private Const Esquema As String = "os_1"

    ''' <summary>Runs Acao on a connection to this test's schema, which Tabelas fills first and which is dropped after.</summary>
    Private Shared Function Com_Banco(Tabelas As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema, Tabelas, AddressOf Tela_Teste.Sem_Dialeto, Acao)
    End Function

    ''' <summary>Calls the screen's private method Metodo with Argumentos and gives its result.</summary>
    Private Shared Function Chamar(Tela As frm_Ordem_Servico, Metodo As String, ParamArray Argumentos As Object()) As Object
        Return GetType(frm_Ordem_Servico).GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Argumentos)
    End Function

    Private Shared Function Campo(Tela As frm_Ordem_Servico, Nome As String) As String
        Return CStr(GetType(frm_Ordem_Servico).GetField(Nome, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Tela))
    End Function

    ''' <summary>
    ''' Service 7 has no INSS or IRRF rate of its own (both empty) and its nature 5 retains INSS, IRRF and CSLL: the
    ''' company's rates apply, INSS 11, IRRF 2 and CSLL 1.
    ''' </summary>
    <Fact>
    Public Sub Servico_sem_aliquotas_proprias_usa_as_da_empresa()
        Dim INSS As String = Nothing, IRRF As String = Nothing, CSLL As String = Nothing
        Com_Banco("CREATE TABLE TBL_CME (CD_CME INT, X_CSLL INT, X_INSS INT, X_IRRF INT); " &
                  "INSERT INTO TBL_CME VALUES (5, 1, 1, 1); " &
                  "CREATE TABLE TBL_IMPOSTOS (CD_EMPRESA INT, PR_INSS_SERVICO NUMERIC, PR_IRRF_SERVICO NUMERIC, PR_CSSL_SERVICO NUMERIC); " &
                  "INSERT INTO TBL_IMPOSTOS VALUES (1, 11, 2, 1); " &
                  "CREATE TABLE SEL_MATERIAIS (CD_MATERIAL INT, DS_REGRA_OBS_IMPOSTOS_SERVICOS VARCHAR(20), PR_INSS NUMERIC, PR_IRRF NUMERIC); " &
                  "INSERT INTO SEL_MATERIAIS VALUES (7, NULL, NULL, NULL)",
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Ordem_Servico)()
                    Chamar(Tela, "Get_Aliquota_Impostos", "5", "7")
                    INSS = Campo(Tela, "Aliquota_INSS")
                    IRRF = Campo(Tela, "Aliquota_IRRF")
                    CSLL = Campo(Tela, "Aliquota_CSLL")
                End Using
            End Sub)
        Assert.Equal(11D, CDec(INSS))
        Assert.Equal(2D, CDec(IRRF))
        Assert.Equal(1D, CDec(CSLL))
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
                Using Tela = Tela_Teste.Desenhada(Of frm_Ordem_Servico)()
                    Achar(Of TextBox)(Tela, "txt_Cliente").Text = "5"
                    Achar(Of Label)(Tela, "lbl_Cod").Text = "3"
                    Aliquota = Chamar(Tela, "Get_Aliquota_ICMS", "7", "0")
                End Using
            End Sub)
        Assert.Equal("18", CStr(Aliquota))
    End Sub

    ''' <summary>
    ''' An order with no entry document: asking for its return invoice 123, which no order carries, says that no
    ''' launch was found.
    ''' </summary>
    <Fact>
    Public Sub Nota_de_devolucao_e_procurada_sem_documento_de_entrada()
        Dim Mensagens = Com_Banco("CREATE TABLE TBL_ORDEM_SERVICO (CD_ORDEM INT, CD_NOTA_DEVOLUCAO INT, NR_DOCUMENTO_DEVOLUCAO VARCHAR(20)); " &
                                  "INSERT INTO TBL_ORDEM_SERVICO VALUES (3, 40, '456')",
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Ordem_Servico)()
                    Achar(Of TextBox)(Tela, "txt_Documento").Text = ""
                    Achar(Of TextBox)(Tela, "txt_Documento_Devolucao").Text = "123"
                    Chamar(Tela, "lkb_NFDevolucao_LinkClicked", Nothing, Nothing)
                End Using
            End Sub)
        Assert.Equal({"Nenhum Lançamento de Saida Localizado para a NF Informada!"}, Mensagens)
    End Sub

    ''' <summary>
    ''' With the company's configuration sending the item observation to the invoice's additional information, the invoice
    ''' items the order generates take the observation and still the staged item's warehouse.
    ''' </summary>
    <Fact>
    Public Sub Itens_da_nota_levam_o_almoxarifado_com_a_observacao_na_informacao_adicional()
        Dim Sql As String = Nothing
        Com_Banco("CREATE TABLE TBL_CONFIGURACOES_ORDEM_SERVICO (CD_EMPRESA INT, CD_FILIAL INT, X_IMPORTAR_OBS_ITEM_OS_PARA_NF INT); " &
                  "INSERT INTO TBL_CONFIGURACOES_ORDEM_SERVICO VALUES (1, 1, 1); " &
                  "DROP TABLE IF EXISTS public.TBL_MATERIAIS_KARDEX_CUSTO; " &
                  "CREATE TABLE public.TBL_MATERIAIS_KARDEX_CUSTO (CD_EMPRESA INT, CD_FILIAL INT, CD_MATERIAL INT, CD_CONTADOR INT, VL_CUSTO_MEDIO NUMERIC(15,4))",
            Sub()
                ' The average cost is read on the program's connection entry, whose search path is public.
                Try
                    Using Tela = Tela_Teste.Desenhada(Of frm_Ordem_Servico)()
                        Tela_Teste.Definir(Tela, "_materialRepositorio", New Mivorio.Empresarial.Repositorio.Materiais.MaterialRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia))
                        Sql = CStr(Chamar(Tela, "GerarScriptSqlInserirDadosNotasFaturamentoItens", "12", 1, "0", "", "7", Nothing))
                    End Using
                Finally
                    ConexaoBd.CnBanco.Execute("DROP TABLE IF EXISTS public.TBL_MATERIAIS_KARDEX_CUSTO")
                End Try
            End Sub)
        Assert.Contains("DS_INFO_ADICIONAL_NFE", Sql)
        Assert.Contains("CD_ALMOXARIFADO", Sql)
    End Sub

End Class
