Imports System.Reflection
Imports dalroLor

''' <summary>
''' Promotions (select-all in the date adjustment, import of a Valtra list), the quantity-discount tiers of a product
''' and of a subgroup, the list of products with a zero minimum sale value and the price-list import of product
''' maintenance, against a schema of this test in the PostgreSQL test database (SQL Server's dialect translated).
''' Each message box is answered by closing it, which is no "No".
''' </summary>
Public Class Materiais_Promocao_Manutencao_Tests

    Private Const Esquema As String = "materiais_promocao_manutencao_teste"

    Private Shared Sub Abrir_Banco()
        Tela_Teste.Principal_Sem_Login()
        ConexaoBd.CnBanco = New ADODB.Connection
        ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
        Tela_Teste.Traduzir_Comandos(ConexaoBd.CnBanco, Function(Sql) Replace(Replace(Sql, " WITH (NOLOCK)", ""), "DBO.", ""))
        ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
        ConexaoBd.CnBanco.Execute("CREATE SCHEMA " & Esquema)
        ConexaoBd.CnBanco.Execute("SET search_path TO " & Esquema)
    End Sub

    Private Shared Sub Fechar_Banco()
        ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
        ConexaoBd.CnBanco.Close()
        Tela_Teste.Definir_Principal(Nothing)
    End Sub

    ''' <summary>
    ''' Tier 3 of product (or subgroup) 5 was deleted; the table gives the other tiers back as they were written, not
    ''' by item. Excluir's renumbering makes them 1, 2, 3 in item order, each tier keeping its own quantity.
    ''' </summary>
    <Theory>
    <InlineData(GetType(frm_Materiais_Desconto_Quantidade), "TBL_MATERIAIS_DESCONTO_QUANTIDADE", "CD_MATERIAL", "ed_Material")>
    <InlineData(GetType(frm_Materiais_SubGrupo_Desconto_Quantidade), "TBL_MATERIAIS_SUBGRUPO_DESCONTO_QUANTIDADE", "CD_SUBGRUPO", "ed_Subgrupo")>
    Public Sub Faixas_de_desconto_sao_renumeradas_na_ordem_dos_itens(Tipo As Type, Tabela As String, Chave As String, Campo As String)
        Dim Faixas As String() = Nothing
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                Abrir_Banco()
                Try
                    ConexaoBd.CnBanco.Execute("CREATE TABLE " & Tabela & " (" & Chave & " INT, CD_ITEM INT, NR_QUANTIDADE NUMERIC)")
                    ConexaoBd.CnBanco.Execute("INSERT INTO " & Tabela & " VALUES (5, 4, 40), (5, 1, 10), (6, 1, 60), (5, 2, 20)")
                    Using Tela = CType(Activator.CreateInstance(Tipo), Form)
                        Achar(Of TextBox)(Tela, Campo).Text = "5"
                        Tipo.GetMethod("Atualiza_Item", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
                    End Using
                    Faixas = Tela_Teste.Linhas("SELECT " & Chave & " || ':' || CD_ITEM || ':' || NR_QUANTIDADE FROM " & Tabela & " ORDER BY " & Chave & ", NR_QUANTIDADE")
                Finally
                    Fechar_Banco()
                End Try
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal({"5:1:10", "5:2:20", "5:3:40", "6:1:60"}, Faixas)
    End Sub

    ''' <summary>
    ''' In the promotions' date adjustment the first of three promotions is ticked already: "Marcar Todos" ticks all
    ''' three, and is then offered as "Desmarcar Todos".
    ''' </summary>
    <Fact>
    Public Sub Marcar_todos_marca_tambem_as_promocoes_ja_marcadas()
        Dim Marcas As New List(Of Integer)
        Dim Legenda As String = ""
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Try
                    Using Tela As New frm_Materiais_Promocao
                        Dim Grade = Achar(Of DataGridView)(Tela, "dgv_Detalhamento")
                        For Each Marcada In {1, 0, 0}
                            Grade.Rows(Grade.Rows.Add()).Cells("Selecionado").Value = Marcada
                        Next
                        Dim Botao = Achar(Of Button)(Tela, "btnMarcarTodos")
                        Levantar(Botao, "OnClick", EventArgs.Empty)
                        Legenda = Botao.Text
                        Marcas.AddRange(Grade.Rows.Cast(Of DataGridViewRow)().Select(Function(Linha) CInt(Linha.Cells("Selecionado").Value)))
                    End Using
                Finally
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Assert.Equal({1, 1, 1}, Marcas.ToArray())
        Assert.Equal("Desmarcar Todos", Legenda)
    End Sub

    ''' <summary>
    ''' A Valtra list ("?AGCONET" header) whose conversion fails (its fixed output folder C:\Exp does not exist here):
    ''' the import stops with the error and does not report an import of the raw list as done.
    ''' </summary>
    <Fact>
    Public Sub Lista_valtra_que_nao_converte_nao_e_dada_como_importada()
        Dim Arquivo As String = IO.Path.Combine(IO.Path.GetTempPath(), "promocao_valtra.txt")
        IO.File.WriteAllText(Arquivo, "?AGCONET" & vbCrLf)
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Try
                    Using Tela As New frm_Materiais_Promocao
                        GetType(frm_Materiais_Promocao).GetMethod("Importar_Produtos", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, {Arquivo})
                    End Using
                Finally
                    Tela_Teste.Definir_Principal(Nothing)
                    IO.File.Delete(Arquivo)
                End Try
            End Sub)
        Assert.NotEmpty(Mensagens)
        Assert.DoesNotContain("Importação Executada com Sucesso!", Mensagens)
    End Sub

    ''' <summary>
    ''' Three products with a zero minimum value: the user types 5 for the first, types and clears a value for the
    ''' second (the grid keeps a null there) and types 7 for the third. Saving sets the first and the third and leaves
    ''' the second at zero.
    ''' </summary>
    <Fact>
    Public Sub Valor_minimo_apagado_fica_zero_e_os_demais_sao_gravados()
        Dim Valores As String() = Nothing
        Tela_Teste.Executar(
            Sub()
                Abrir_Banco()
                Try
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TBL_MATERIAIS (CD_MATERIAL INT, VL_MINIMO_VENDA NUMERIC)")
                    ConexaoBd.CnBanco.Execute("INSERT INTO TBL_MATERIAIS VALUES (1, 0), (2, 0), (3, 0)")
                    Using Tela As New frm_Materiais_Valor_Minimo_Venda_Zerado
                        Dim Grade = Achar(Of DataGridView)(Tela, "dgv_Materiais")
                        Grade.Rows.Add(1, 0, 5)
                        Grade.Rows.Add(2, 0, DBNull.Value)
                        Grade.Rows.Add(3, 0, 7)
                        Achar(Of ToolStrip)(Tela, "bar_Menu").Items("btn_Salvar").PerformClick()
                    End Using
                    Valores = Tela_Teste.Linhas("SELECT CD_MATERIAL || ':' || VL_MINIMO_VENDA FROM TBL_MATERIAIS ORDER BY CD_MATERIAL")
                Finally
                    Fechar_Banco()
                End Try
            End Sub)
        Assert.Equal({"1:5", "2:0", "3:7"}, Valores)
    End Sub

    ''' <summary>
    ''' A price list imported in product maintenance with only the final product code (10) filled in: the list's
    ''' product (identification 123, code 5) is taken with the list's price, as if the range started at 0.
    ''' </summary>
    <Fact>
    Public Sub Importacao_da_tabela_de_preco_so_com_codigo_final_pega_os_produtos_ate_ele()
        Dim Importados As String() = Nothing
        Dim Arquivo As String = IO.Path.Combine(IO.Path.GetTempPath(), "promocao_precos.txt")
        IO.File.WriteAllText(Arquivo, "0000000000123".PadRight(70) & "000000001250" & vbCrLf)
        Tela_Teste.Executar(
            Sub()
                Abrir_Banco()
                Try
                    ConexaoBd.CnBanco.Execute("CREATE TABLE SEL_MATERIAIS (CD_MATERIAL INT, CD_NCM VARCHAR(10), CD_CODBARRA VARCHAR(20), CD_IDENTIFICACAO VARCHAR(20), DS_MATERIAL VARCHAR(50), " &
                                              "DS_ABREVIATURA VARCHAR(3), VL_VENDA_DOIS NUMERIC, VL_CUSTO_GERENCIAL NUMERIC, CD_GRADE_TRIBUTARIA INT, CD_ORIGEM INT, X_SERVICO INT)")
                    ConexaoBd.CnBanco.Execute("INSERT INTO SEL_MATERIAIS (CD_MATERIAL, CD_IDENTIFICACAO, DS_MATERIAL, X_SERVICO) VALUES (5, '123', 'PARAFUSO', 0), (20, '123', 'PORCA', 0)")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TMP_MATERIAIS_MANUTENCAO (CD_MATERIAL INT, CD_USUARIO INT, CD_NCM VARCHAR(10), CD_CODBARRA VARCHAR(20), CD_IDENTIFICACAO VARCHAR(20), " &
                                              "DS_MATERIAL VARCHAR(50), DS_UNIDADE VARCHAR(3), VL_VENDA NUMERIC, VL_VENDA_DOIS NUMERIC, VL_CUSTO_GERENCIAL NUMERIC, CD_GRADE_TRIBUTARIA INT, CD_ORIGEM INT)")
                    Variaveis.Codigo_Usuario = 1
                    Using Tela As New frm_Materiais_Manutencao
                        Achar(Of TextBox)(Tela, "txt_CodProduto_Final").Text = "10"
                        GetType(frm_Materiais_Manutencao).GetMethod("Importar_Produtos", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, {Arquivo})
                    End Using
                    Importados = Tela_Teste.Linhas("SELECT CD_MATERIAL || ':' || VL_VENDA FROM TMP_MATERIAIS_MANUTENCAO")
                Finally
                    Fechar_Banco()
                    IO.File.Delete(Arquivo)
                End Try
            End Sub)
        Assert.Equal({"5:12.50"}, Importados)
    End Sub

End Class
