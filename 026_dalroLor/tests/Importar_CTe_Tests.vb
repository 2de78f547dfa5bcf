' Drives the CT-e import screen through its non-public methods and fields to check two things:
' that an incomplete import is refused, and what payables an import leaves behind. Each test runs
' inside Tela_Teste.Executar, which hands back the texts of the message boxes the screen raised,
' after Principal_Sem_Login builds the main window. The database tests build their own tables in
' one schema and route the program's SQL Server commands through Traducao or a variant of it. They
' set the program's company, branch and user globals to match the rows they insert, and read
' results back as "key:value" strings so that one array comparison checks them.
Imports System.Globalization
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Threading
Imports dalroLor

''' <summary>
''' The CT-e import screen (frm_Importar_CTe): the check of its required fields before an import, and the payable that
''' an imported CT-e leaves, from a schema of this test, under the program's comma-decimal culture: the instalments its
''' payment form splits the total into, and the copy of each instalment to the payable title. The program writes SQL
''' Server's dialect; the test connection drops the NOLOCK hint and dbo, and takes CONVERT(DATETIME, text, 102) for a cast.
''' </summary>
Public Class Importar_CTe_Tests

    ''' <summary>
    ''' Shared by the three database tests: the second drops and recreates it by hand, the last two
    ''' through Tela_Teste.Em_Esquema, and the first test uses no schema at all.
    ''' </summary>
    Private Const Esquema As String = "importar_cte_teste"

    Private Shared Function Traducao(Sql As String) As String
        ' The NOLOCK removal is case-sensitive and needs the leading space, while the dbo removal
        ' ignores case; \b keeps a prefix that is merely the end of a longer word, such as XDBO.,
        ' untouched.
        Sql = Regex.Replace(Replace(Sql, " WITH (NOLOCK)", ""), "\bDBO\.", "", RegexOptions.IgnoreCase)
        ' Only a single-quoted literal written as "DATETIME, '...', 102" with one space after each
        ' comma becomes a cast; for example, CONVERT(DATETIME, '2026.03.10', 102) turns into
        ' CAST('2026.03.10' AS TIMESTAMP). Any other spacing passes through unchanged.
        Return Regex.Replace(Sql, "CONVERT\(DATETIME, ('[^']*'), 102\)", "CAST($1 AS TIMESTAMP)", RegexOptions.IgnoreCase)
    End Function

    Private Shared Function Chamar(Tela As frm_Importar_CTe, Metodo As String, ParamArray Argumentos As Object()) As Object
        ' Finds the method by name alone, so the name must not be overloaded among non-public
        ' instance methods, or GetMethod throws. An exception inside the method reaches the caller
        ' wrapped in TargetInvocationException. The result comes back boxed, or Nothing for a Sub.
        Return GetType(frm_Importar_CTe).GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Argumentos)
    End Function

    ''' <summary>
    ''' With the system's settings asking for a managerial account, a ticked CT-e whose other required fields are filled
    ''' and whose account is blank is refused with the screen's message, before any question on the import.
    ''' </summary>
    <Fact>
    Public Sub Importacao_recusada_sem_a_conta_gerencial_que_a_configuracao_exige()
        ' Typed Object because Invoke returns the method's Boolean boxed; the assert compares it
        ' with a boxed False.
        Dim Resultado As Object = Nothing
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Try
                    Using Tela As New frm_Importar_CTe
                        Tela.CreateControl()
                        ' Replaces the settings object with a fresh instance of the field's own
                        ' type, so ContaGerencialObrigatoria is the only setting changed from that
                        ' type's defaults.
                        Dim Campo = GetType(frm_Importar_CTe).GetField("_configuracoesPadraoSistema", BindingFlags.Instance Or BindingFlags.NonPublic)
                        Dim Configuracao = Activator.CreateInstance(Campo.FieldType)
                        Campo.FieldType.GetProperty("ContaGerencialObrigatoria").SetValue(Configuracao, True)
                        Campo.SetValue(Tela, Configuracao)

                        Dim Grade = Achar(Of DataGridView)(Tela, "dgv_Pesquisa")
                        ' One ticked row gives the check something to import. The loop below fills
                        ' five required fields with 1 and leaves the managerial account blank.
                        Grade.Rows(Grade.Rows.Add()).Cells("Importar").Value = True
                        For Each Nome In {"txt_Produto", "txt_Carteira", "txt_FrPagto", "txt_CME", "txt_Almoxarifado"}
                            Achar(Of TextBox)(Tela, Nome).Text = "1"
                        Next
                        Resultado = Chamar(Tela, "ValidarCamposImportacao")
                    End Using
                Finally
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        ' Exactly one message proves the refusal came before any confirmation question about the
        ' import.
        Assert.Equal({"Existem Campos que ainda não Foram Validados. Favor Corrigir!"}, Mensagens.ToArray())
        Assert.Equal(False, Resultado)
    End Sub

    ''' <summary>
    ''' A CT-e of 4.000,00 on a payment form of three terms that gives the remainder to the first: the instalments, cut
    ''' to cents, sum to the total, and the payable title takes each of them, the one whose boleto carries both its
    ''' barcode and its typeable line too.
    ''' </summary>
    <Fact>
    Public Sub Parcelas_do_CTe_somam_o_total_e_vao_todas_ao_titulo_a_pagar()
        Dim Parcelas As New List(Of String), Titulo As New List(Of String)
        Dim Gerou As Object = Nothing
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                ' pt-BR is the comma-decimal culture the program formats and parses amounts under.
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Tela_Teste.Principal_Sem_Login()
                ' A new connection replaces the program's own. Its commands pass through Traducao,
                ' and this test manages the schema itself instead of going through Em_Esquema.
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                Tela_Teste.Traduzir_Comandos(ConexaoBd.CnBanco, AddressOf Traducao)
                Try
                    ' Dropping first means a schema left behind by an earlier failed run cannot
                    ' break CREATE SCHEMA. The search_path then resolves the program's unqualified
                    ' table names inside this schema.
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA " & Esquema)
                    ConexaoBd.CnBanco.Execute("SET search_path TO " & Esquema)
                    ' Lets the program's GETDATE() calls run on PostgreSQL as the local timestamp.
                    ConexaoBd.CnBanco.Execute("CREATE FUNCTION GETDATE() RETURNS TIMESTAMP LANGUAGE SQL AS 'SELECT LOCALTIMESTAMP'")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TMP_CTE_IMPORTAR (CD_ID INT, VL_TOTAL NUMERIC(15,2), DT_EMISSAO TIMESTAMP)")
                    ConexaoBd.CnBanco.Execute("INSERT INTO TMP_CTE_IMPORTAR VALUES (1, 4000, '2026-03-10')")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TBL_FINANCEIRO_FORMAS_PAGAMENTO (CD_FORMA_PAGAMENTO INT, X_ENTRADA_PERCENTUAL BOOLEAN, X_DESCONTA_RETENCAO_PARCELAS BOOLEAN, X_GERAR_DIFERENCA_PRIMEIRA_PARCELA BOOLEAN)")
                    ' Payment form 5 takes no percentage down payment and discounts no retention,
                    ' and its last flag gives any remainder to the first instalment.
                    ConexaoBd.CnBanco.Execute("INSERT INTO TBL_FINANCEIRO_FORMAS_PAGAMENTO VALUES (5, FALSE, FALSE, TRUE)")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS (CD_FORMA_PAGAMENTO INT, CD_ITEM INT, NR_DIAS INT)")
                    ' Three terms at 30, 60 and 90 days, so the total is split into three
                    ' instalments.
                    ConexaoBd.CnBanco.Execute("INSERT INTO TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS VALUES (5, 1, 30), (5, 2, 60), (5, 3, 90)")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS (CD_ENTRADA INT, CD_USUARIO INT, CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP, NR_PARCELA INT, " &
                                              "DT_VENCIMENTO TIMESTAMP, VL_PARCELA NUMERIC(15,2), DT_ACEITE_BOLETO TIMESTAMP, DS_CODIGO_BARRA VARCHAR(60), DS_LINHA_DIGITAVEL VARCHAR(60))")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TBL_CONFIGURACOES_COMPRAS (CD_EMPRESA INT, CD_FILIAL INT, X_DESCONTAR_RETIDOS_CONFORME_CONFIGURACAO_FORMA_PAGAMENTO BOOLEAN)")
                    ConexaoBd.CnBanco.Execute("INSERT INTO TBL_CONFIGURACOES_COMPRAS VALUES (1, 1, FALSE)")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE SEL_GERA_TITULOS_APAGAR_COMPRAS_NOTAFISCAL_ENTRADA (CD_EMPRESA INT, CD_FILIAL INT, CD_FORNECEDOR INT, CD_HISTORICO_CP_AUTOMATICO INT, CD_CARTEIRA INT, " &
                                              "CD_FORMA_PAGAMENTO INT, CD_ENTRADA INT, CD_PORTADOR INT, DT_EMISSAO TIMESTAMP, DT_ENTRADA TIMESTAMP, NR_PARCELAS INT, DS_OBS VARCHAR(60), NR_DOCUMENTO VARCHAR(20), " &
                                              "VL_TOTAL NUMERIC(15,2), DS_ESPECIE VARCHAR(10))")
                    ' The source row of the payable title: supplier 40, entry 77, three
                    ' instalments and a total of 4000.
                    ConexaoBd.CnBanco.Execute("INSERT INTO SEL_GERA_TITULOS_APAGAR_COMPRAS_NOTAFISCAL_ENTRADA VALUES (1, 1, 40, NULL, 1, 5, 77, NULL, '2026-03-10', '2026-03-12', 3, 'IMPORTADO XML CTE', '123', 4000, 'CTE')")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TBL_FINANCEIRO_TITULOS_APAGAR (CD_LANCAMENTO SERIAL, CD_EMPRESA INT, CD_FILIAL INT, CD_FORNECEDOR INT, CD_HISTORICO INT, CD_CARTEIRA INT, " &
                                              "CD_FORMA_PAGAMENTO INT, CD_ENTRADA_COMPRA INT, CD_ORIGEM_DADOS INT, CD_USUARIO INT, CD_USUARIOAT INT, CD_PORTADOR INT, DT_EMISSAO TIMESTAMP, DT_LANCAMENTO TIMESTAMP, " &
                                              "NR_PARCELAS INT, DS_OBS VARCHAR(60), NR_DOCUMENTO VARCHAR(20), VL_TITULO NUMERIC(15,2), DS_ESPECIE VARCHAR(10))")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS (CD_LANCAMENTO INT, NR_PARCELA INT, DT_ACEITE_BOLETO TIMESTAMP, CD_USUARIO INT, CD_USUARIOAT INT, " &
                                              "DT_VENCIMENTO TIMESTAMP, VL_PARCELA NUMERIC(15,2), DS_CODIGO_BARRA VARCHAR(60), DS_LINHA_DIGITAVEL VARCHAR(60))")
                    ' These globals match the company 1, branch 1 rows inserted above.
                    Variaveis.Codigo_Empresa = 1
                    Variaveis.Codigo_Filial = 1
                    Variaveis.Codigo_Usuario = 1

                    Using Tela As New frm_Importar_CTe
                        Tela.CreateControl()
                        Achar(Of TextBox)(Tela, "txt_FrPagto").Text = "5"
                        ' The entry 77 of the CT-e held in the temporary row 1.
                        Chamar(Tela, "GerarParcelasImportacaoCte", 5, 1, 77)
                        ' The supplier's boleto of the first instalment is read in with both its codes, that of the third with its barcode only.
                        ConexaoBd.CnBanco.Execute("UPDATE TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS SET DS_CODIGO_BARRA = '34191790010104351004791020150008291070026000', " &
                                                  "DS_LINHA_DIGITAVEL = '34191.79001 01043.510047 91020.150008 2 91070026000' WHERE NR_PARCELA = 1")
                        ' The third instalment gets only a barcode, unlike the first, which has
                        ' both codes; the assert on the title checks that both still reach it.
                        ConexaoBd.CnBanco.Execute("UPDATE TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS SET DS_CODIGO_BARRA = '34192910700260000179001010435100479102015000' WHERE NR_PARCELA = 3")
                        ' Entry and payment form are passed as text here, whereas
                        ' GerarParcelasImportacaoCte above took integers; True means the title was
                        ' generated.
                        Gerou = Chamar(Tela, "Gera_Contas_APagar", "77", "5")
                    End Using

                    ' PostgreSQL prints numeric values with a decimal point whatever the client
                    ' culture, so the strings read "1333.34", not "1333,34".
                    For Each Lista In {New With {.Linhas = Parcelas, .Sql = "SELECT NR_PARCELA || ':' || VL_PARCELA AS DS FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS ORDER BY NR_PARCELA"},
                                       New With {.Linhas = Titulo, .Sql = "SELECT NR_PARCELA || ':' || VL_PARCELA AS DS FROM TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS ORDER BY NR_PARCELA"}}
                        Dim Rs As ADODB.Recordset = ConexaoBd.CnBanco.Execute(Lista.Sql)
                        Do While Not Rs.EOF
                            Lista.Linhas.Add(CStr(Rs.Fields("DS").Value))
                            Rs.MoveNext()
                        Loop
                        Rs.Close()
                    Next
                Finally
                    ' The schema is dropped while the connection is still open, and only then
                    ' closed, so a failure anywhere above still leaves no tables behind.
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Close()
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal(True, Gerou)
        ' 4000 / 3 = 1333.333..., cut to cents gives 1333.33 three times, which is 3999.99. The
        ' missing 0.01 goes to the first instalment, giving 1333.34.
        Assert.Equal({"1:1333.34", "2:1333.33", "3:1333.33"}, Parcelas.ToArray())
        ' The title's instalments must match the entry's one for one, including the two whose
        ' boleto codes were set.
        Assert.Equal({"1:1333.34", "2:1333.33", "3:1333.33"}, Titulo.ToArray())
    End Sub

    ''' <summary>
    ''' An entry of 199,93 on a payment form of twenty terms: each term is 10,00 and the seven cents too many are
    ''' taken off the first seven, so the instalments sum to the total.
    ''' </summary>
    <Fact>
    Public Sub Parcelas_da_entrada_com_sobra_de_sete_centavos_somam_o_total()
        Dim Soma As String = ""
        Dim Gerou As Object = Nothing
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Tela_Teste.Principal_Sem_Login()
                ' RunClassConstructor runs Funcoes' shared constructor if it has not run yet,
                ' after the connection strings section has been reloaded from configuration; it
                ' does nothing if the constructor already ran.
                System.Configuration.ConfigurationManager.RefreshSection("connectionStrings")
                Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(GetType(Funcoes).TypeHandle)
                ' The extra Replace turns "',102)" into "', 102)" so the program's CONVERT form
                ' matches the spacing that Traducao's pattern requires.
                Tela_Teste.Em_Esquema(Esquema,
                    "CREATE TABLE TBL_COMPRAS_NOTAFISCAL_ENTRADA (CD_ENTRADA INT, NR_DOCUMENTO VARCHAR(20), CD_MOEDA INT, VL_COTACAO NUMERIC(15,4)); " &
                    "INSERT INTO TBL_COMPRAS_NOTAFISCAL_ENTRADA VALUES (77, '123', NULL, 0); " &
                    "CREATE TABLE TBL_FINANCEIRO_FORMAS_PAGAMENTO (CD_FORMA_PAGAMENTO INT, NR_METODO_TITULOS_VENCIDO_FIM_SEMANA INT, X_ENTRADA_PERCENTUAL BOOLEAN, X_DESCONTA_RETENCAO_PARCELAS BOOLEAN); " &
                    "INSERT INTO TBL_FINANCEIRO_FORMAS_PAGAMENTO VALUES (5, 0, FALSE, FALSE); " &
                    "CREATE TABLE TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS (CD_FORMA_PAGAMENTO INT, CD_ITEM INT, NR_DIAS INT); " &
                    "INSERT INTO TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS SELECT 5, G, G * 30 FROM GENERATE_SERIES(1, 20) G; " &
                    "CREATE TABLE TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS (CD_ENTRADA INT, CD_USUARIO INT, CD_USUARIOAT INT, NR_PARCELA INT, DT_ATUALIZACAO TIMESTAMP, " &
                    "DT_VENCIMENTO TIMESTAMP, VL_PARCELA NUMERIC(15,2), VL_PARCELA_MOEDA NUMERIC(15,2), DS_CODIGO_BARRA VARCHAR(60), DS_LINHA_DIGITAVEL VARCHAR(60))",
                    Function(Sql) Traducao(Replace(Sql, "',102)", "', 102)")),
                    Sub()
                        ' These globals match the company and branch the program's queries use,
                        ' and the user recorded on each instalment.
                        Variaveis.Codigo_Empresa = 1
                        Variaveis.Codigo_Filial = 1
                        Variaveis.Codigo_Usuario = 1
                        ' The server's date is read on the program's connection entry, whose search path is public.
                        ConexaoBd.CnBanco.Execute("CREATE OR REPLACE FUNCTION public.GETDATE () RETURNS TIMESTAMP LANGUAGE SQL AS 'SELECT LOCALTIMESTAMP'")
                        Try
                            Using Tela As New frm_Importar_CTe
                                Tela.CreateControl()
                                Achar(Of TextBox)(Tela, "txt_FrPagto").Text = "5"
                                ' The total "199,93" and the date "10/03/2026" are
                                ' culture-formatted text, so the pt-BR culture set above is what
                                ' lets them be read as 199.93 and 10 March.
                                Gerou = Chamar(Tela, "Documento_Gera_Parcelas", "77", "199,93", "5", "10/03/2026")
                            End Using
                        Finally
                            ' public lies outside the test schema that Em_Esquema drops, so the
                            ' function is removed here, even when the screen throws.
                            ConexaoBd.CnBanco.Execute("DROP FUNCTION IF EXISTS public.GETDATE ()")
                        End Try
                        ' 199.93 / 20 = 9.9965, and twenty terms of 10.00 come to 200.00, 0.07 too
                        ' many. Taking one cent off each of the first seven gives 7 × 9.99 + 13 ×
                        ' 10.00 = 69.93 + 130.00 = 199.93, hence "20:199.93:7".
                        Soma = Tela_Teste.Linhas("SELECT COUNT(*) || ':' || COALESCE(SUM(VL_PARCELA), 0) || ':' || COUNT(CASE WHEN VL_PARCELA = 9.99 THEN 1 END) FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS")(0)
                    End Sub)
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal(True, Gerou)
        Assert.Equal("20:199.93:7", Soma)
    End Sub

    ''' <summary>
    ''' Supplier 40 has advances on two accounts: account 1, paid out 100,00 and all used, and account 2, paid out
    ''' 300,00 and not used. The open balance offered is that of account 2, 300,00, not the sums of whichever account
    ''' each of the two queries gave first.
    ''' </summary>
    <Fact>
    Public Sub Saldo_de_adiantamento_do_fornecedor_e_o_da_conta_com_saldo_em_aberto()
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Tela_Teste.Principal_Sem_Login()
                Tela_Teste.Em_Esquema(Esquema,
                    "CREATE TABLE TBL_ENTIDADES_ADIANTAMENTOS (CD_EMPRESA INT, CD_FILIAL INT, CD_ENTIDADE INT, CD_CONTA_CORRENTE_ENTRADA INT, VL_SAIDA NUMERIC(15,2), VL_ENTRADA NUMERIC(15,2), X_ADTO_FORNECEDOR INT); " &
                    "INSERT INTO TBL_ENTIDADES_ADIANTAMENTOS VALUES (1, 1, 40, 1, 100, NULL, 1), (1, 1, 40, 1, NULL, 100, 1), (1, 1, 40, 2, 300, NULL, 1); " &
                    "CREATE TABLE TBL_FINANCEIRO_TITULOS_APAGAR (CD_LANCAMENTO INT, CD_ENTRADA_COMPRA INT); INSERT INTO TBL_FINANCEIRO_TITULOS_APAGAR VALUES (9, 77)",
                    Function(Sql) Regex.Replace(Traducao(Sql), "\bISNULL\(", "COALESCE(", RegexOptions.IgnoreCase),
                    Sub()
                        Variaveis.Codigo_Empresa = 1
                        Variaveis.Codigo_Filial = 1
                        ' Only this branch's advances count, and settling advances is allowed,
                        ' which is why the screen offers the balance at all.
                        Variaveis.X_Exibir_Adiantamentos_Todas_Filiais = False
                        Variaveis.X_Permitir_Baixar_Adto = True
                        Try
                            Using Tela As New frm_Importar_CTe
                                Tela.CreateControl()
                                ' The arguments are supplier 40, entry 77, the date and document
                                ' 123.
                                Chamar(Tela, "Documento_Baixa_Adiantamento", "40", "77", "10/03/2026", "123")
                            End Using
                        Finally
                            ' Reset in Finally so later tests in the same process do not inherit
                            ' the permission.
                            Variaveis.X_Permitir_Baixar_Adto = False
                        End Try
                    End Sub)
            End Sub)
        ' The question is the only message, and its balance is formatted under pt-BR as 300,00.
        Assert.Equal({"Atenção! O Fornecedor Atual Possui Adiantamento em Aberto." & vbCrLf & "Saldo de Adiantamentos em Aberto: 300,00" & vbCrLf & "Deseja usar o Saldo de Adiantamento?"}, Mensagens.ToArray())
    End Sub

End Class
