Imports System.Reflection
Imports System.Text.RegularExpressions
Imports dalroLor

''' <summary>
''' Stock screens of materials, against a schema of this test in the PostgreSQL test database (SQL Server's dialect
''' translated: DBO., WITH (NOLOCK), CONVERT(DATETIME, '...', 102)): the minimum stock per branch worked out from the
''' movements, the renumbering of a material's locations, and the save of a stock transfer whose table can't be read.
''' </summary>
Public Class Materiais_Estoque_Tests

    Private Const Esquema As String = "materiais_estoque_teste"

    ''' <summary>
    ''' Runs Pesquisar of the minimum stock per branch over sales and requisitions of material 7 (branch 1 sells 6,
    ''' branch 2 takes 6 by requisition) in January and February, and gives the user's rows as material:branch:quantity.
    ''' </summary>
    Private Function Estoque_Minimo(Filial As String, Agrupar As Integer, Mensagens As List(Of String)) As String()
        Dim Linhas As New List(Of String)
        Mensagens.AddRange(Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                Tela_Teste.Traduzir_Comandos(ConexaoBd.CnBanco, Function(Sql) Regex.Replace(Replace(Replace(Sql, " WITH (NOLOCK)", ""), "DBO.", ""), "CONVERT\(DATETIME, ('[^']*'), 102\)", "CAST($1 AS DATE)"))
                Try
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA " & Esquema)
                    ConexaoBd.CnBanco.Execute("SET search_path TO " & Esquema)
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TMP_MATERIAIS_ESTOQUE_MINIMO_FILIAL (CD_USUARIO INT, CD_MATERIAL INT, CD_FILIAL INT, CD_EMPRESA INT, DS_MATERIAL VARCHAR(50), " &
                                              "NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO INT, NR_INDICE_CALCULAR_ESTOQUE_MAXIMO NUMERIC, NR_QUANTIDADE_VENDA NUMERIC, NR_QUANTIDADE_MINIMA NUMERIC, " &
                                              "NR_QUANTIDADE_MAXIMA NUMERIC, X_INTEIRA INT, X_GERAR INT)")
                    ConexaoBd.CnBanco.Execute("CREATE VIEW SRE_TMP_MATERIAIS_ESTOQUE_MINIMO_FILIAL AS SELECT * FROM TMP_MATERIAIS_ESTOQUE_MINIMO_FILIAL")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE SRE_MATERIAIS_ATUALIZACAO_ESTOQUE_MINIMO_FILIAL_FATURAMENTO (CD_MATERIAL INT, CD_FILIAL INT, CD_EMPRESA INT, DS_MATERIAL VARCHAR(50), " &
                                              "NR_INDICE_CALCULAR_ESTOQUE_MAXIMO NUMERIC, NR_SAIDA NUMERIC, X_INTEIRA INT, DT_LANCAMENTO DATE)")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE SRE_MATERIAIS_ATUALIZACAO_ESTOQUE_MINIMO_FILIAL_PDV (LIKE SRE_MATERIAIS_ATUALIZACAO_ESTOQUE_MINIMO_FILIAL_FATURAMENTO)")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE SRE_MATERIAIS_ATUALIZACAO_ESTOQUE_MINIMO_FILIAL_REQUISICAO (LIKE SRE_MATERIAIS_ATUALIZACAO_ESTOQUE_MINIMO_FILIAL_FATURAMENTO)")
                    ConexaoBd.CnBanco.Execute("INSERT INTO SRE_MATERIAIS_ATUALIZACAO_ESTOQUE_MINIMO_FILIAL_FATURAMENTO VALUES (7, 1, 1, 'PARAFUSO', 2, 6, 1, '2026-01-10')")
                    ConexaoBd.CnBanco.Execute("INSERT INTO SRE_MATERIAIS_ATUALIZACAO_ESTOQUE_MINIMO_FILIAL_REQUISICAO VALUES (7, 2, 1, 'PARAFUSO', 2, 6, 1, '2026-02-10')")
                    Variaveis.Codigo_Filial = 1
                    Variaveis.Codigo_Empresa = 1
                    Variaveis.Codigo_Usuario = 1

                    Using Tela As New frm_Materiais_Atualiza_Estoque_Minimo_Filial
                        Achar(Of TextBox)(Tela, "txt_Filial").Text = Filial
                        Achar(Of TextBox)(Tela, "txt_DtEmissao_Inicio").Text = "2026-01-01"
                        Achar(Of TextBox)(Tela, "txt_DtEmissao_Fim").Text = "2026-02-28"
                        Achar(Of ComboBox)(Tela, "cmb_Agrupar_Filial").SelectedIndex = Agrupar
                        Achar(Of ComboBox)(Tela, "cmb_Valida_Saida_Requisicoes").SelectedIndex = 1
                        Tela.Pesquisar()
                    End Using
                    Dim Rs As ADODB.Recordset = ConexaoBd.CnBanco.Execute("SELECT CD_MATERIAL || ':' || CD_FILIAL || ':' || SUM(NR_QUANTIDADE_VENDA) AS DS FROM TMP_MATERIAIS_ESTOQUE_MINIMO_FILIAL " &
                                                                          "WHERE CD_USUARIO = 1 GROUP BY CD_MATERIAL, CD_FILIAL ORDER BY CD_MATERIAL, CD_FILIAL")
                    Do While Not Rs.EOF
                        Linhas.Add(CStr(Rs.Fields("DS").Value))
                        Rs.MoveNext()
                    Loop
                    Rs.Close()
                Finally
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Close()
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub))
        Return Linhas.ToArray()
    End Function

    ''' <summary>
    ''' The branch list as the search leaves it after the user deletes its last code ("1;2;"): the search runs over
    ''' both branches, where the trailing separator made the filter's SQL fail.
    ''' </summary>
    <Fact>
    Public Sub Estoque_minimo_com_lista_de_filiais_terminada_em_separador_pesquisa_as_filiais()
        Dim Mensagens As New List(Of String)
        Assert.Equal({"7:1:6", "7:2:6"}, Estoque_Minimo("1;2;", 1, Mensagens))
        Assert.Empty(Mensagens)
    End Sub

    ''' <summary>
    ''' Grouped by branch ("Sim"), the requisitions of branch 2 are added to the sales under the user's own branch,
    ''' so the material has one row with all its movements, not a second row of branch 2.
    ''' </summary>
    <Fact>
    Public Sub Estoque_minimo_agrupado_soma_as_requisicoes_na_filial_do_usuario()
        Dim Mensagens As New List(Of String)
        Assert.Equal({"7:1:12"}, Estoque_Minimo("1;2", 0, Mensagens))
        Assert.Empty(Mensagens)
    End Sub

    ''' <summary>
    ''' After a delete the material's locations are renumbered 1, 2, 3 in item order, though the table gives its rows
    ''' back as they were written (items 4, 1, 3).
    ''' </summary>
    <Fact>
    Public Sub Localizacao_renumera_os_itens_na_ordem_sem_repetir_numero()
        Dim Itens As New List(Of String)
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
                    ConexaoBd.CnBanco.Execute("CREATE TABLE SEL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL (CD_LOCALIZACAO INT, CD_MATERIAL INT, CD_ITEM INT)")
                    ConexaoBd.CnBanco.Execute("INSERT INTO SEL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL VALUES (10, 5, 4), (11, 5, 1), (20, 6, 1), (12, 5, 3)")

                    Using Tela As New frm_Materiais_Localizacao_Filial
                        Achar(Of TextBox)(Tela, "ed_Material").Text = "5"
                        GetType(frm_Materiais_Localizacao_Filial).GetMethod("Atualiza_Item", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
                    End Using
                    Dim Rs As ADODB.Recordset = ConexaoBd.CnBanco.Execute("SELECT CD_LOCALIZACAO || ':' || CD_ITEM AS DS FROM SEL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL ORDER BY CD_LOCALIZACAO")
                    Do While Not Rs.EOF
                        Itens.Add(CStr(Rs.Fields("DS").Value))
                        Rs.MoveNext()
                    Loop
                    Rs.Close()
                Finally
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Close()
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal({"10:3", "11:1", "12:2", "20:1"}, Itens.ToArray())
    End Sub

    ''' <summary>
    ''' A new stock transfer saved while its table can't be opened: the save's error handler takes the failure, and
    ''' does not fail a second time on the recordset that never opened (which escaped the screen unhandled).
    ''' </summary>
    <Fact>
    Public Sub Transferencia_que_nao_abre_a_tabela_trata_a_falha_sem_falhar_de_novo()
        Dim Escapou As Exception = Nothing
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                Tela_Teste.Traduzir_Comandos(ConexaoBd.CnBanco, Function(Sql) Replace(Replace(Sql, " WITH (NOLOCK)", ""), "DBO.", ""))
                Try
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA " & Esquema)
                    ConexaoBd.CnBanco.Execute("SET search_path TO " & Esquema)

                    Using Tela As New frm_Materiais_Transferencia_Estoque
                        Achar(Of TextBox)(Tela, "txt_Produto_Saida").Text = "PARAFUSO"
                        Try
                            GetType(frm_Materiais_Transferencia_Estoque).GetMethod("Gravar", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, {CByte(0)})
                        Catch ex As TargetInvocationException
                            Escapou = ex.InnerException
                        End Try
                    End Using
                Finally
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Close()
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Assert.Null(Escapou)
    End Sub

End Class
