' Tests that drive the NF-e import screens and the XML reader and check what they write or report.
' The database tests share a pattern inside Tela_Teste.Executar. Each sets up a main form and
' opens the shared ADODB connection, then installs a command translator and sets the user, branch
' and company globals. It then rebuilds a PostgreSQL schema, works the form through Achar,
' Levantar and reflection on its private members, and reads the rows back. A Finally block drops
' the schema, closes the connection and clears the main form. The last test reads an XML file with
' the reader alone, without a database.
Imports System.IO
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports dalroLor

''' <summary>
''' The NF-e import screens on the program's connection to a schema of this test: the products of an entry's XML
''' registered from frm_Importar_NFe_NotaFiscal_Entrada (found again by name, each new one with its own barcode), and
''' frm_Importar_NFe's report of the products the suppliers have not configured.
''' The program writes SQL Server's dialect; the test connection drops the NOLOCK hint, takes dbo for the test's
''' schema and COALESCE for ISNULL, and the schema gives GETDATE.
''' </summary>
Public Class Importar_NFe_Tests

    ''' <summary>
    ''' Shared by the first two tests; the third uses its own schema name through
    ''' Tela_Teste.Na_Filial.
    ''' </summary>
    Private Const Esquema As String = "importar_nfe_teste"

    ''' <summary>
    ''' Turns the program's SQL Server text into PostgreSQL text: "SELECT ISNULL(X, 0) FROM
    ''' DBO.TBL_A WITH (NOLOCK)" becomes "SELECT COALESCE(X, 0) FROM TBL_A", and the bare name then
    ''' resolves through the search_path set to the test schema.
    ''' </summary>
    Private Shared Function Traducao(Sql As String) As String
        ' The NOLOCK removal is VB's case-sensitive Replace and needs the leading space, while the
        ' two regexes ignore case; \b keeps a name such as XDBO. untouched.
        Sql = Regex.Replace(Replace(Sql, " WITH (NOLOCK)", ""), "\bDBO\.", "", RegexOptions.IgnoreCase)
        Return Regex.Replace(Sql, "\bISNULL\(", "COALESCE(", RegexOptions.IgnoreCase)
    End Function

    ''' <summary>
    ''' Two products of supplier 5's XML, neither linked: "CAIXA D'AGUA", which an earlier import registered as
    ''' material 1000 without its quote, and "PARAFUSO", new, whose reduction and ICMS rate came empty. The user is
    ''' asked about the product of the same name, and the new ones get codes 1001 and 1002, each with its own barcode
    ''' after the company's nine-digit prefix.
    ''' </summary>
    <Fact>
    Public Sub Cadastro_de_produtos_acha_o_nome_com_apostrofo_e_da_a_cada_produto_novo_o_seu_codigo_de_barras()
        ' Each entry is "code:name:barcode" for a material created by the import.
        Dim Codigos As New List(Of String)
        Dim Xml As String = Path.Combine(Path.GetTempPath(), "importar_nfe.xml")
        ' The emitter's CNPJ and city code match the rows seeded below: entity 5 holds the same
        ' CNPJ in punctuated form, and city 7 has CD_RAIS 4314902.
        File.WriteAllText(Xml, "<nfeProc><NFe><infNFe><emit><CNPJ>12345678000195</CNPJ><xNome>FORNECEDOR TESTE</xNome>" &
                               "<enderEmit><xLgr>RUA A</xLgr><nro>10</nro><xBairro>CENTRO</xBairro><cMun>4314902</cMun><CEP>90000000</CEP></enderEmit>" &
                               "<IE>123</IE></emit></infNFe></NFe></nfeProc>")
        ' Mensagens holds the texts of the message boxes raised while the action runs; the
        ' assertion compares them in order.
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                ' Installed before any command runs, so every statement the screen sends passes
                ' through Traducao.
                Tela_Teste.Traduzir_Comandos(ConexaoBd.CnBanco, AddressOf Traducao)
                Variaveis.Codigo_Usuario = 1
                Variaveis.Codigo_Filial = 1
                Variaveis.Codigo_Empresa = 1
                ' A nine-digit prefix, so the check at the end can cut the barcode at position 9.
                Variaveis.Nr_Prefixo_Codigo_Barras = 789123456
                Try
                    ' Dropping first clears a schema left by a run that stopped before its
                    ' Finally.
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA " & Esquema)
                    ' Unqualified names, including those Traducao strips of DBO., now land in the
                    ' test schema.
                    ConexaoBd.CnBanco.Execute("SET search_path TO " & Esquema)
                    ' The doubled quote in 'CAIXA D''AGUA' stores a single apostrophe, while
                    ' material 1000 is stored as 'CAIXA DAGUA' without it.
                    ' TBL_MATERIAIS_FORNECEDOR starts empty, so no product is tied to the supplier
                    ' yet.
                    ConexaoBd.CnBanco.Execute(
                        "CREATE FUNCTION GETDATE() RETURNS TIMESTAMP LANGUAGE SQL AS 'SELECT LOCALTIMESTAMP'; " &
                        "CREATE TABLE TBL_EMPRESAS_FILIAIS (CD_FILIAL INT, CD_EMPRESA INT, CD_ENTIDADE INT); INSERT INTO TBL_EMPRESAS_FILIAIS VALUES (1, 1, 99); " &
                        "CREATE TABLE TBL_ENDERECO_CIDADES (CD_CIDADE INT, CD_RAIS INT); INSERT INTO TBL_ENDERECO_CIDADES VALUES (7, 4314902); " &
                        "CREATE TABLE TBL_ENTIDADES (CD_ENTIDADE INT, NR_CPFCNPJ VARCHAR(20), X_FORNECEDOR INT); INSERT INTO TBL_ENTIDADES VALUES (5, '12.345.678/0001-95', 0); " &
                        "CREATE TABLE TBL_CONFIGURACOES_PADRAO_SISTEMA (X_PERMITIR_COD_IDENTIFICACAO_IGUAL_DETALHAMENTO BOOLEAN); " &
                        "CREATE TABLE TBL_MATERIAIS_UNIDADE (CD_UNIDADE INT, CD_USUARIO INT, CD_USUARIOAT INT, DS_UNIDADE VARCHAR(30), DS_ABREVIATURA VARCHAR(3), DS_OBS VARCHAR(60)); " &
                        "INSERT INTO TBL_MATERIAIS_UNIDADE (CD_UNIDADE, DS_ABREVIATURA) VALUES (1, 'UN'); " &
                        "CREATE TABLE TMP_NFE_IMPORTAR_ARMAMENTO (DS_CODIGO_MATERIAL_FORNECEDOR VARCHAR(60), CD_USUARIO INT); " &
                        "CREATE TABLE TBL_MATERIAIS_GENERO (CD_GENERO VARCHAR(2)); " &
                        "CREATE TABLE TMP_NFE_IMPORTAR_ITENS (CD_ID INT, CD_USUARIO INT, DS_MATERIAL VARCHAR(200)); INSERT INTO TMP_NFE_IMPORTAR_ITENS VALUES (1, 1, 'CAIXA D''AGUA'), (2, 1, 'PARAFUSO'); " &
                        "CREATE TABLE TBL_MATERIAIS (CD_MATERIAL INT, CD_ORIGEM INT, CD_FORNECEDOR INT, CD_CODBARRA VARCHAR(20), CD_REFERENCIA VARCHAR(20), CD_IDENTIFICACAO VARCHAR(60), " &
                        "CD_USUARIO INT, CD_USUARIOAT INT, CD_CME_DUF INT, CD_CME_FUF INT, CD_GRADE_TRIBUTARIA INT, CD_UNIDADE INT, DS_MATERIAL VARCHAR(200), DS_MATERIAL_NF VARCHAR(200), " &
                        "CD_NCM VARCHAR(10), CD_SUBGRUPO INT, CD_TIPO_ITEM VARCHAR(5), CD_GENERO VARCHAR(5), DT_ATUALIZACAO TIMESTAMP, AL_ICMS_DENTRO_UF NUMERIC(10,2), " &
                        "NR_SITTRIBUTARIA_ECF VARCHAR(2), NR_MARGEM_SITUACAO_TRIBUTARIA NUMERIC(10,2), NR_PERCENTUAL_RED_ICMS NUMERIC(10,2), CD_CONTROLE_ARMAMENTO INT); " &
                        "INSERT INTO TBL_MATERIAIS (CD_MATERIAL, CD_CODBARRA, DS_MATERIAL) VALUES (1000, '7891234560005', 'CAIXA DAGUA'); " &
                        "CREATE TABLE TBL_MATERIAIS_FORNECEDOR (CD_MATERIAL INT, CD_FORNECEDOR INT, CD_UNIDADE_CONVERSAO INT, CD_ITEM INT, CD_MATERIAL_FORNECEDOR VARCHAR(60), CD_USUARIO INT, CD_USUARIOAT INT)")

                    Using Tela As New frm_Importar_NFe_NotaFiscal_Entrada
                        ' Creates the window handles without showing the form, so binding and the
                        ' simulated click work as on a shown screen.
                        Tela.CreateControl()
                        Achar(Of TextBox)(Tela, "ed_ArquivoXML").Text = Xml
                        Achar(Of TextBox)(Tela, "txt_SubGrupo").Text = "3"
                        Achar(Of TextBox)(Tela, "txt_Tipo_Item").Text = "00"
                        ' The screen keeps this switch in a private field, so reflection turns on
                        ' barcode generation for new products.
                        GetType(frm_Importar_NFe_NotaFiscal_Entrada).GetField("X_Gera_Codigo_Barras_Produtos_Novos", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Tela, True)

                        ' Columns added by name only are string columns; the values below are
                        ' stored as text or DBNull.
                        Dim Itens As New DataTable
                        For Each Coluna In {"CD_ID", "CD_MATERIAL", "CD_MATERIAL_VINCULADO", "DS_MATERIAL", "DS_UNIDADE", "CD_NCM", "CD_ORIGEM",
                                            "NR_MARGEM_SITUACAO_TRIBUTARIA", "PR_REDUCAO", "AL_ICMS", "CD_UNIDADE_CONVERSAO"}
                            Itens.Columns.Add(Coluna)
                        Next
                        ' A null CD_MATERIAL_VINCULADO marks the item as not linked to any
                        ' material.
                        Itens.Rows.Add(1, "A1", DBNull.Value, "CAIXA D'AGUA", "UN", "39251000", 0, 0, 0, 12, DBNull.Value)
                        ' PR_REDUCAO and AL_ICMS are DBNull here: the empty reduction and rate the
                        ' summary describes.
                        Itens.Rows.Add(2, "P7", DBNull.Value, "PARAFUSO", "UN", "73181500", 0, 0, DBNull.Value, DBNull.Value, DBNull.Value)
                        Dim Grade = Achar(Of DataGridView)(Tela, "dgv_Produtos")
                        Grade.DataSource = Itens
                        ' Selecting every row makes both items the selection the import button
                        ' works on.
                        Grade.SelectAll()
                        ' Calls the protected OnClick, as a user's click on the button would.
                        Levantar(Achar(Of Button)(Tela, "btn_Importar_Produtos"), "OnClick", EventArgs.Empty)
                    End Using

                    ' Only codes above 1000 are new ones; the || concatenation is PostgreSQL and
                    ' passes through Traducao unchanged.
                    Dim Rs As ADODB.Recordset = ConexaoBd.CnBanco.Execute("SELECT CD_MATERIAL || ':' || DS_MATERIAL || ':' || CD_CODBARRA AS DS FROM TBL_MATERIAIS WHERE CD_MATERIAL > 1000 ORDER BY CD_MATERIAL")
                    Do While Not Rs.EOF
                        Codigos.Add(CStr(Rs.Fields("DS").Value))
                        Rs.MoveNext()
                    Loop
                    Rs.Close()
                Finally
                    ' Resets the shared global so the prefix does not carry over into later tests
                    ' in the same process.
                    Variaveis.Nr_Prefixo_Codigo_Barras = 0
                    ' The schema is dropped while the connection is still open; closing comes
                    ' after.
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Close()
                    ' Undoes the main form set by Principal_Sem_Login.
                    Tela_Teste.Definir_Principal(Nothing)
                    ' Removes the temporary XML even when the import fails.
                    File.Delete(Xml)
                End Try
            End Sub)
        ' The same-name question appears only for CAIXA D'AGUA, although the stored name lacks the
        ' apostrophe; PARAFUSO raises none.
        Assert.Equal({"Confirma Cadastrar Produtos?",
                      "Já Existe um Produto com o Nome: CAIXA D'AGUA" & vbNewLine & vbNewLine & "Confirma Novo Cadastro?" & vbNewLine & vbNewLine &
                      "Sim - Cadastra Novo Produto." & vbNewLine & "Não - Vincular Código do Produto ao Fornecedor.",
                      "Produtos Cadastrados com Sucesso!"}, Mensagens.ToArray())
        ' Two rows above 1000 mean CAIXA D'AGUA got a new code and was not tied to material 1000.
        Assert.Equal(2, Codigos.Count)
        ' Field 2 is the barcode; each new product must have a different one.
        Assert.Equal(2, Codigos.Select(Function(c) c.Split(":"c)(2)).Distinct().Count())
        ' Assert.StartsWith takes the expected start first: for "1001:PARAFUSO:7891234561001..."
        ' the barcode's tail after nine characters must begin with "1001".
        Assert.All(Codigos, Sub(c) Assert.StartsWith(c.Split(":"c)(0), c.Split(":"c)(2).Substring(9)))
    End Sub

    ''' <summary>
    ''' Two notes ticked on frm_Importar_NFe, of suppliers 12 and 1, each with an item its supplier has not configured:
    ''' the report of products not configured lists each item under its own supplier's header.
    ''' </summary>
    <Fact>
    Public Sub Relatorio_de_produtos_nao_configurados_lista_cada_item_sob_o_seu_fornecedor()
        ' Object, because MethodInfo.Invoke returns the Boolean boxed.
        Dim Valido As Object = Nothing
        Dim Relatorio As String = ""
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                Tela_Teste.Traduzir_Comandos(ConexaoBd.CnBanco, AddressOf Traducao)
                Variaveis.Codigo_Usuario = 1
                Variaveis.Codigo_Filial = 1
                Variaveis.Codigo_Empresa = 1
                Try
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA " & Esquema)
                    ConexaoBd.CnBanco.Execute("SET search_path TO " & Esquema)
                    ' Both items have CD_MATERIAL_VINCULADO NULL and the supplier table is empty,
                    ' so neither supplier has any item configured.
                    ConexaoBd.CnBanco.Execute(
                        "CREATE TABLE TBL_EMPRESAS_FILIAIS (CD_FILIAL INT, CD_EMPRESA INT, CD_ENTIDADE INT); INSERT INTO TBL_EMPRESAS_FILIAIS VALUES (1, 1, 99); " &
                        "CREATE TABLE TBL_MATERIAIS_FORNECEDOR (CD_MATERIAL INT, CD_FORNECEDOR INT, CD_MATERIAL_FORNECEDOR VARCHAR(60)); " &
                        "CREATE TABLE TMP_NFE_IMPORTAR_ITENS (CD_ID INT, CD_USUARIO INT, NR_CHAVE_NFE VARCHAR(44), CD_FORNECEDOR INT, CD_MATERIAL_VINCULADO INT, CD_MATERIAL VARCHAR(60), DS_MATERIAL VARCHAR(200)); " &
                        "INSERT INTO TMP_NFE_IMPORTAR_ITENS VALUES (1, 1, 'CHAVE-A', 12, NULL, 'X1', 'TUBO'), (2, 1, 'CHAVE-B', 1, NULL, 'Y1', 'LUVA')")

                    Using Tela As New frm_Importar_NFe
                        Tela.CreateControl()
                        ' The company does not take the suppliers' codes as its own (its setting, read at load).
                        GetType(frm_Importar_NFe).GetField("utilizarCodigoInternoImportacaoXML", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Tela, False)
                        Dim Notas As New DataTable
                        ' Typed Boolean so the grid column holds real ticks for the two notes.
                        Notas.Columns.Add("X_IMPORTAR", GetType(Boolean))
                        Notas.Columns.Add("nChave")
                        Notas.Rows.Add(True, "CHAVE-A")
                        Notas.Rows.Add(True, "CHAVE-B")
                        Achar(Of DataGridView)(Tela, "dgv_Pesquisa").DataSource = Notas
                        ' Validar_Produtos is private and takes no arguments, so it is reached by
                        ' reflection.
                        Valido = GetType(frm_Importar_NFe).GetMethod("Validar_Produtos", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
                        ' The screen leaves the report text in the shared global
                        ' Variaveis.txt_DescCampo, read before the form is disposed.
                        Relatorio = Variaveis.txt_DescCampo
                    End Using
                Finally
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Close()
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        ' False: the report found unconfigured items.
        Assert.Equal(False, Valido)
        ' Lines starting with "*" are dropped and runs of spaces are collapsed, so only headers
        ' and items are compared; supplier 12's note is listed first, ahead of supplier 1's.
        Assert.Equal({"PRODUTOS NÃO CONFIGURADOS PARA O FORNECEDOR: 12", "X1: TUBO", "PRODUTOS NÃO CONFIGURADOS PARA O FORNECEDOR: 1", "Y1: LUVA"},
                     Relatorio.Split({vbNewLine}, StringSplitOptions.RemoveEmptyEntries).Where(Function(l) Not l.StartsWith("*")).Select(Function(l) Regex.Replace(l, " +", " ")).ToArray())
    End Sub

    ''' <summary>
    ''' Note "CHAVE-A" of supplier 5 imported as a sale (Faturamento), the seller box holding "V5", no seller code: the
    ''' sale's header is written, with no seller.
    ''' </summary>
    <Fact>
    Public Sub Vendedor_que_nao_e_codigo_grava_a_nota_sem_vendedor()
        Dim Notas As String() = Nothing
        ' Na_Filial receives the schema name, the setup SQL, a translator and the action. The
        ' translator runs Traducao first, then maps @@IDENTITY to lastval() and CONVERT(VARCHAR,
        ' x) to CAST(x AS VARCHAR). It also turns a + next to a quote into ||, so "'A' + X"
        ' becomes "'A' || X", while "1 + 2" stays an addition.
        Tela_Teste.Na_Filial("importar_nfe_vendedor",
            "CREATE FUNCTION GETDATE() RETURNS TIMESTAMP LANGUAGE SQL AS 'SELECT LOCALTIMESTAMP'; " &
            "CREATE TABLE TBL_EMPRESAS_FILIAIS (CD_FILIAL INT, CD_EMPRESA INT, CD_ENTIDADE INT); INSERT INTO TBL_EMPRESAS_FILIAIS VALUES (1, 1, 99); " &
            "CREATE VIEW SEL_EMPRESAS_FILIAIS AS SELECT * FROM TBL_EMPRESAS_FILIAIS; " &
            Tela_Teste.Tabela_Relatorio("TMP_NFE_IMPORTAR", "CD_ID, CD_USUARIO, NR_CHAVE_NFE VARCHAR(44), CD_FORNECEDOR, CD_CLIENTE, CD_VEICULO, CD_TRANSPORTADOR, " &
                                        "CD_FRETE, DT_EMISSAO, NR_DOCUMENTO INT, DS_OBS, VL_CBS, VL_BASE_IBS_CBS, VL_IBS_MUNICIPAL, VL_IBS_ESTADUAL, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO") &
            "INSERT INTO TMP_NFE_IMPORTAR (CD_ID, CD_USUARIO, NR_CHAVE_NFE, CD_FORNECEDOR, CD_CLIENTE, CD_FRETE, DT_EMISSAO, NR_DOCUMENTO, DS_OBS) VALUES (1, 1, 'CHAVE-A', 5, 8, 1, '2026-12-01', 321, ''); " &
            Tela_Teste.Tabela_Relatorio("TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO SERIAL, CD_FILIAL, CD_EMPRESA, CD_STATUS, CD_CLIENTE, CD_VEICULO, CD_TRANSPORTADOR, CD_CARTEIRA, " &
                                        "CD_FORMA_PAGAMENTO, CD_FRETE, CD_ORIGEM_DADOS, CD_SINTEGRA, CD_USUARIO, CD_USUARIOAT, CD_MENSAGEM, DT_HORA_LCTO, DT_EMISSAO, CD_SERIE_NF, " &
                                        "NR_DOCUMENTO INT, NR_CHAVE_NFE VARCHAR(44), DT_SAIDA, DT_CADASTRO, DT_ATUALIZACAO, DS_ESPECIE, DS_OBS VARCHAR(300), CD_TABELA_CONTABIL, VL_CBS, " &
                                        "VL_BASE_CBS, VL_BASE_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, VL_BASE_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, CD_VENDEDOR"),
            Function(Sql) Regex.Replace(Regex.Replace(Replace(Traducao(Sql), "@@IDENTITY", "lastval()"), "CONVERT\(VARCHAR, (\w+)\)", "CAST($1 AS VARCHAR)"), "'\s*\+\s*'|'\s*\+\s*|\s*\+\s*'", Function(m) m.Value.Replace("+", "||")),
            Sub()
                Using Tela As New frm_Importar_NFe
                    Tela.CreateControl()
                    Achar(Of TextBox)(Tela, "txt_SerieNF").Text = "1"
                    Achar(Of TextBox)(Tela, "txt_Carteira").Text = "1"
                    Achar(Of TextBox)(Tela, "txt_FrPagto").Text = "2"
                    ' "V5" is no numeric seller code.
                    Achar(Of TextBox)(Tela, "txtVendedor").Text = "V5"
                    ' Importar_Nota_Faturamento is private; it is called directly for note CHAVE-A
                    ' instead of through a button.
                    GetType(frm_Importar_NFe).GetMethod("Importar_Nota_Faturamento", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, {"CHAVE-A", 0})
                End Using
                ' COALESCE turns a NULL seller into "-", so a row saved without a seller reads
                ' "321:-".
                Notas = Tela_Teste.Linhas("SELECT NR_DOCUMENTO || ':' || COALESCE(CAST(CD_VENDEDOR AS VARCHAR), '-') FROM TBL_NOTAS_FATURAMENTO")
            End Sub)
        ' 321 is the NR_DOCUMENTO seeded in TMP_NFE_IMPORTAR, so this is that note's header.
        Assert.Equal({"321:-"}, Notas)
    End Sub

    ''' <summary>
    ''' An interstate sale's XML with two items, whose destination-state ICMS is 4.00 on a base of 100.00 and 8.00 on
    ''' 200.00: once read, each item keeps its own values, not those of the last item.
    ''' </summary>
    <Fact>
    Public Sub Leitura_do_xml_da_a_cada_item_o_seu_icms_da_uf_de_destino()
        ' This test needs no database; only the reader runs.
        Dim Xml As String = Path.Combine(Path.GetTempPath(), "importar_nfe_ufdest.xml")
        ' The root carries the NF-e namespace, and each det element has its own ICMSUFDest block
        ' with different values.
        File.WriteAllText(Xml, "<nfeProc xmlns=""http://www.portalfiscal.inf.br/nfe""><NFe><infNFe Id=""NFe43270112345678000195550010000000011000000010"">" &
                               "<ide><nNF>1</nNF><serie>1</serie></ide><emit><CNPJ>12345678000195</CNPJ><xNome>FORNECEDOR TESTE</xNome></emit>" &
                               "<dest><CPF>12345678909</CPF><xNome>CONSUMIDOR</xNome></dest>" &
                               "<det nItem=""1""><prod><cProd>A1</cProd><xProd>TUBO</xProd></prod><imposto>" &
                               "<ICMSUFDest><vBCUFDest>100.00</vBCUFDest><vICMSUFDest>4.00</vICMSUFDest></ICMSUFDest></imposto></det>" &
                               "<det nItem=""2""><prod><cProd>B2</cProd><xProd>LUVA</xProd></prod><imposto>" &
                               "<ICMSUFDest><vBCUFDest>200.00</vBCUFDest><vICMSUFDest>8.00</vICMSUFDest></ICMSUFDest></imposto></det>" &
                               "<total><ICMSTot><vNF>300.00</vNF></ICMSTot></total></infNFe></NFe></nfeProc>")
        Try
            ' The reader is built and loaded directly, with no form involved.
            Dim Leitor As New _Importar_NFe.Importar_NFe
            Leitor.Carregar_XML(Xml)
            ' Items come in det order; if the two items shared one ICMSUFDest object, both would
            ' read "200.00:8.00".
            Assert.Equal({"100.00:4.00", "200.00:8.00"}, Leitor.Produtos_Lista.Select(Function(p) p.IcmsUfDest.vBCUFDest & ":" & p.IcmsUfDest.vICMSUFDest).ToArray())
        Finally
            ' The file is deleted even when the assertion fails.
            File.Delete(Xml)
        End Try
    End Sub

End Class
