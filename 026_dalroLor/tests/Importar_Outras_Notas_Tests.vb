Imports System.IO
Imports System.Reflection
Imports dalroLor

''' <summary>
''' The import of other notes from an NF-e's XML (frm_Importar_NFe_Outras_Notas) and its link of the XML's items to
''' registered products (frm_Importar_NFe_Produtos_Semelhantes), as a user drives them: the registration of the
''' note's products under the company's own codes, against a schema of this test in the PostgreSQL test database
''' (SQL Server's dialect translated: DBO., WITH (NOLOCK), ISNULL, GETDATE), and the search in the XML's items.
''' Each message box is answered by closing it, which is no "No".
''' </summary>
Public Class Importar_Outras_Notas_Tests

    Private Const Esquema As String = "importar_outras_notas_teste"

    ''' <summary>
    ''' A note of the company's own branch, imported with its internal codes: product 5 of the XML is registered
    ''' already (under another name) and the user confirms a new registration; it gets the next free code, and the
    ''' other selected product (9) is registered after it under its own code.
    ''' </summary>
    <Fact>
    Public Sub Cadastro_de_produtos_com_codigo_interno_ja_usado_ganha_codigo_novo_e_segue_com_os_demais()
        Dim Produtos As New List(Of String)
        Dim Arquivo As String = Path.Combine(Path.GetTempPath(), "outras_notas_nfe.xml")
        File.WriteAllText(Arquivo, "<NFe><infNFe><emit><CNPJ>11222333000181</CNPJ><xNome>FILIAL UM</xNome><enderEmit><xLgr>RUA A</xLgr><nro>1</nro>" &
                                   "<xBairro>CENTRO</xBairro><cMun>4314902</cMun><CEP>90000000</CEP></enderEmit><IE>123</IE></emit></infNFe></NFe>")
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                Tela_Teste.Traduzir_Comandos(ConexaoBd.CnBanco, Function(Sql) Replace(Replace(Replace(Replace(Sql, " WITH (NOLOCK)", ""), "DBO.", ""), "ISNULL(", "COALESCE("), "GETDATE()", "NOW()"))
                Try
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA " & Esquema)
                    ConexaoBd.CnBanco.Execute("SET search_path TO " & Esquema)
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TBL_ENDERECO_CIDADES (CD_CIDADE INT, CD_RAIS INT); INSERT INTO TBL_ENDERECO_CIDADES VALUES (10, 4314902)")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TBL_ENTIDADES (CD_ENTIDADE INT, NR_CPFCNPJ VARCHAR(20), X_FORNECEDOR INT); INSERT INTO TBL_ENTIDADES VALUES (50, '11.222.333/0001-81', 0)")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TBL_EMPRESAS_FILIAIS (CD_FILIAL INT, CD_EMPRESA INT, CD_ENTIDADE INT); INSERT INTO TBL_EMPRESAS_FILIAIS VALUES (1, 1, 50)")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TBL_MATERIAIS_UNIDADE (CD_UNIDADE INT, DS_UNIDADE VARCHAR(30), DS_ABREVIATURA VARCHAR(3)); INSERT INTO TBL_MATERIAIS_UNIDADE VALUES (1, 'UNIDADE', 'UN')")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TBL_MATERIAIS_GENERO (CD_GENERO VARCHAR(2)); INSERT INTO TBL_MATERIAIS_GENERO VALUES ('73')")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TBL_MATERIAIS (CD_MATERIAL INT PRIMARY KEY, CD_ORIGEM INT, AL_IPI NUMERIC, CD_REFERENCIA VARCHAR(20), CD_USUARIO INT, CD_USUARIOAT INT, " &
                                              "CD_CME_DUF INT, CD_CME_FUF INT, CD_GRADE_TRIBUTARIA INT, CD_UNIDADE INT, DS_MATERIAL VARCHAR(200), DS_MATERIAL_NF VARCHAR(200), CD_NCM VARCHAR(10), " &
                                              "CD_SUBGRUPO INT, CD_TIPO_ITEM VARCHAR(2), CD_GENERO VARCHAR(2), DT_ATUALIZACAO TIMESTAMP, NR_SITTRIBUTARIA_ECF VARCHAR(2), " &
                                              "NR_MARGEM_SITUACAO_TRIBUTARIA NUMERIC, CD_CODBARRA VARCHAR(20))")
                    ConexaoBd.CnBanco.Execute("INSERT INTO TBL_MATERIAIS (CD_MATERIAL, DS_MATERIAL) VALUES (5, 'PARAFUSO ANTIGO')")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TBL_MATERIAIS_FORNECEDOR (CD_MATERIAL INT, CD_FORNECEDOR INT, CD_ITEM INT)")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TMP_NFE_IMPORTAR_ITENS (CD_ID INT, CD_USUARIO INT, DS_MATERIAL VARCHAR(200)); INSERT INTO TMP_NFE_IMPORTAR_ITENS VALUES (1, 1, 'PARAFUSO XML'), (2, 1, 'ARRUELA XML')")
                    Variaveis.Codigo_Filial = 1
                    Variaveis.Codigo_Empresa = 1
                    Variaveis.Codigo_Usuario = 1

                    Using Tela As New frm_Importar_NFe_Outras_Notas
                        Achar(Of TextBox)(Tela, "ed_ArquivoXML").Text = Arquivo
                        Achar(Of TextBox)(Tela, "txt_SubGrupo").Text = "3"
                        Achar(Of TextBox)(Tela, "txt_Tipo_Item").Text = "00"
                        ' The XML's items as the grid lists them: code, linked code, bar codes, NCM, nature, description,
                        ' unit, CFOP, quantity, unit value, total, margin, origin, item id, IPI.
                        Dim Grade = Achar(Of DataGridView)(Tela, "dgv_Produtos")
                        Grade.Rows.Add("5", Nothing, Nothing, Nothing, "73181500", Nothing, Nothing, "PARAFUSO XML", "UN", "5102", "1", "1", "1", "0", "0", "1", "0")
                        Grade.Rows.Add("9", Nothing, Nothing, Nothing, "73182200", Nothing, Nothing, "ARRUELA XML", "UN", "5102", "1", "1", "1", "0", "0", "2", "0")
                        Grade.Rows(0).Selected = True
                        Grade.Rows(1).Selected = True
                        Levantar(Achar(Of Button)(Tela, "btn_Importar_Produtos"), "OnClick", EventArgs.Empty)
                    End Using

                    Dim Rs As ADODB.Recordset = ConexaoBd.CnBanco.Execute("SELECT CD_MATERIAL || ':' || DS_MATERIAL AS DS FROM TBL_MATERIAIS ORDER BY CD_MATERIAL")
                    Do While Not Rs.EOF
                        Produtos.Add(CStr(Rs.Fields("DS").Value))
                        Rs.MoveNext()
                    Loop
                    Rs.Close()
                Finally
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Close()
                    Tela_Teste.Definir_Principal(Nothing)
                    File.Delete(Arquivo)
                End Try
            End Sub)
        Assert.Equal({"5:PARAFUSO ANTIGO", "6:PARAFUSO XML", "9:ARRUELA XML"}, Produtos.ToArray())
        Assert.Equal("Produtos Cadastrados com Sucesso!", Mensagens.Last())
    End Sub

    ''' <summary>
    ''' The search in the XML's items by description: beginning with the text, and containing its words, where an
    ''' item holding both words of "cabo usb" is listed once.
    ''' </summary>
    <Fact>
    Public Sub Pesquisa_nos_itens_do_xml_pela_descricao_lista_cada_item_uma_vez()
        Dim Achados As New List(Of String)
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Try
                    Using Tela As New frm_Importar_NFe_Produtos_Semelhantes
                        Dim Itens = CType(GetType(frm_Importar_NFe_Produtos_Semelhantes).GetField("_listaItens", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Tela), List(Of Object))
                        For Each Descricao In {"CABO USB PRETO", "MOUSE USB", "TECLADO"}
                            Itens.Add(New With {.CD_MATERIAL_NFE = "A1", .DS_MATERIAL_NFE = Descricao, .CD_NCM_NFE = "85444200"})
                        Next
                        Dim Texto = Achar(Of TextBox)(Tela, "txtXml")
                        Dim Metodo = Achar(Of ComboBox)(Tela, "cmbMetodoXml")
                        Achar(Of ComboBox)(Tela, "cmbCampoXml").SelectedIndex = 0
                        For Each Busca In {New With {.Metodo = 0, .Texto = "mouse"}, New With {.Metodo = 1, .Texto = "cabo usb"}}
                            Metodo.SelectedIndex = Busca.Metodo
                            Texto.Text = Busca.Texto
                            Levantar(Texto, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                            Dim Lista = TryCast(Achar(Of DataGridView)(Tela, "dgv_NFe").DataSource, List(Of Object))
                            Achados.Add(If(Lista Is Nothing, "(nada)", String.Join("|", Lista.Select(Function(l) CStr(l.GetType().GetProperty("DS_MATERIAL_NFE").GetValue(l))))))
                        Next
                    End Using
                Finally
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Assert.Equal({"MOUSE USB", "CABO USB PRETO|MOUSE USB"}, Achados.ToArray())
    End Sub

    ''' <summary>
    ''' An item linked to product 5 and a nature whose description the temporary table can't hold: saving the links
    ''' fails on that command, so the changes stay unsaved and closing the screen asks to save them.
    ''' </summary>
    <Fact>
    Public Sub Vinculo_que_falha_ao_salvar_fica_por_salvar_e_o_fechamento_pergunta()
        Dim Fechar As New FormClosingEventArgs(CloseReason.UserClosing, False)
        Dim Vinculado As String = ""
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                Tela_Teste.Traduzir_Comandos(ConexaoBd.CnBanco, Function(Sql) Replace(Replace(Sql, " WITH (NOLOCK)", ""), "DBO.", ""))
                Try
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA " & Esquema)
                    ConexaoBd.CnBanco.Execute("SET search_path TO " & Esquema)
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TMP_NFE_IMPORTAR (NR_CHAVE_NFE VARCHAR(44), CD_FORNECEDOR INT); INSERT INTO TMP_NFE_IMPORTAR VALUES ('43260111222333000181550010000001231000001234', 50)")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TMP_NFE_IMPORTAR_ITENS (CD_ID INT, NR_CHAVE_NFE VARCHAR(44), CD_MATERIAL_VINCULADO VARCHAR(20), CD_CME INT, DS_CME VARCHAR(20)); " &
                                              "INSERT INTO TMP_NFE_IMPORTAR_ITENS VALUES (1, '43260111222333000181550010000001231000001234', NULL, NULL, NULL)")

                    Using Tela As New frm_Importar_NFe_Produtos_Semelhantes
                        Dim Grade = Achar(Of DataGridView)(Tela, "dgv_NFe")
                        Dim Linha = Grade.Rows(Grade.Rows.Add())
                        Linha.Cells("CD_ID_NFE").Value = 1
                        Linha.Cells("CD_MATERIAL_NFE").Value = "A1"
                        Linha.Cells("DS_MATERIAL_NFE").Value = "PARAFUSO XML"
                        Linha.Cells("CD_MATERIAL_VINCULADO").Value = "5"
                        Linha.Cells("CD_CME").Value = "7"
                        Linha.Cells("DS_CME").Value = "ENTRADA PARA INDUSTRIALIZACAO"
                        Levantar(Achar(Of Button)(Tela, "btnSalvar"), "OnClick", EventArgs.Empty)
                        Levantar(Tela, "OnFormClosing", Fechar)
                    End Using
                    ' The link itself was written before the nature's command failed.
                    Vinculado = CStr(ConexaoBd.CnBanco.Execute("SELECT CD_MATERIAL_VINCULADO FROM TMP_NFE_IMPORTAR_ITENS WHERE CD_ID = 1").Fields(0).Value)
                Finally
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Close()
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Assert.Equal("5", Vinculado)
        Assert.Contains("Alterações Não Salvas. " & Chr(13) & "Salvar Registro(s)?", Mensagens)
        Assert.True(Fechar.Cancel)
    End Sub

End Class
