Imports System.Text.RegularExpressions
Imports dalroLor

''' <summary>
''' The cost split screen as the financial projections screen opens it (its btn_Custos: frm_Chamou is
''' the projection screen, whose lbl_Cod holds the projection), under the branch's managerial costing
''' regime, from a schema of this test: Load takes the projection as the document (origin 21) and shows
''' its header and total, and Shown lists that document's split lines in the grid. The program writes
''' SQL Server's dialect; the test connection drops the NOLOCK hint and takes dbo for the schema.
''' </summary>
Public Class Custos_Desdobramentos_Tests

    Private Const Esquema As String = "custos_desdobramentos"

    Private Shared Function Traducao(Sql As String) As String
        Return Regex.Replace(Replace(Sql, " WITH (NOLOCK)", ""), "\bDBO\.", "", RegexOptions.IgnoreCase)
    End Function

    <Fact>
    Public Sub Aberta_pela_projecao_mostra_o_cabecalho_e_os_desdobramentos_dessa_projecao()
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                ' The data context reads the login's "Empresarial" entry; read first once the projection screen has
                ' opened, Mono finds none after the other tests' screens, so it is read before.
                System.Configuration.ConfigurationManager.RefreshSection("connectionStrings")
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                Tela_Teste.Traduzir_Comandos(ConexaoBd.CnBanco, AddressOf Traducao)
                Try
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA " & Esquema)
                    ConexaoBd.CnBanco.Execute("SET search_path TO " & Esquema)
                    ' The branch costs under the managerial regime (3).
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TBL_EMPRESAS_FILIAIS (CD_EMPRESA INT, CD_FILIAL INT, NR_REGIME_APURACAO_CUSTOS INT)")
                    ConexaoBd.CnBanco.Execute("INSERT INTO TBL_EMPRESAS_FILIAIS (CD_EMPRESA, CD_FILIAL, NR_REGIME_APURACAO_CUSTOS) VALUES (1, 1, 3)")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE SEL_PESQUISA_PERMISSOES_USUARIOS (DS_NOMEFORM VARCHAR(60), CD_CODUSUARIO INT, X_INCLUIR BOOLEAN, X_ALTERAR BOOLEAN, X_EXCLUIR BOOLEAN)")
                    ConexaoBd.CnBanco.Execute("INSERT INTO SEL_PESQUISA_PERMISSOES_USUARIOS VALUES ('frm_Custos_Desdobramentos', 1, TRUE, TRUE, TRUE)")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE SEL_FINANCEIRO_PROJECOES (CD_LANCAMENTO INT, CD_ENTIDADE INT, DS_ENTIDADE VARCHAR(40), DT_LANCAMENTO TIMESTAMP, DS_LOGIN VARCHAR(20), VL_LANCAMENTO NUMERIC(15,2))")
                    ConexaoBd.CnBanco.Execute("INSERT INTO SEL_FINANCEIRO_PROJECOES VALUES (7, 40, 'FORNECEDOR QUARENTA', '2024-03-05', 'ANA', 1000), (8, 41, 'OUTRO', '2024-03-06', 'ANA', 500)")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE SEL_CUSTOS_DESDOBRADOS (CD_ID INT, CD_LANCAMENTO INT, CD_ORIGEM INT, CD_ITEM INT, CD_CENTRO_CUSTO INT, DS_CENTRO_CUSTO VARCHAR(40), " &
                                              "DS_ENTIDADE VARCHAR(40), CD_CONTA_GERENCIAL INT, DS_CONTA_GERENCIAL VARCHAR(40), DT_LANCAMENTO TIMESTAMP, DT_COMPETENCIA TIMESTAMP, NR_PERCENTUAL NUMERIC(9,4), VL_CUSTO NUMERIC(15,2))")
                    ' Two lines of projection 7; one of another origin with the same code and one of projection 8 stay out.
                    ConexaoBd.CnBanco.Execute("INSERT INTO SEL_CUSTOS_DESDOBRADOS VALUES " &
                                              "(1, 7, 21, 1, 100, 'ADMINISTRATIVO', NULL, NULL, NULL, '2024-03-05', '2024-03-01', 25, 250), " &
                                              "(2, 7, 21, 2, 200, 'COMERCIAL', NULL, NULL, NULL, '2024-03-05', '2024-03-01', 50, 500), " &
                                              "(3, 7, 5, 1, 100, 'ADMINISTRATIVO', NULL, NULL, NULL, '2024-03-05', '2024-03-01', 100, 90), " &
                                              "(4, 8, 21, 1, 100, 'ADMINISTRATIVO', NULL, NULL, NULL, '2024-03-06', '2024-03-01', 100, 500)")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE SEL_FINANCEIRO_CONFIGURACOES (CD_EMPRESA INT, CD_FILIAL INT, X_DEDUZIR_DESCONTO_CUSTO_CR BOOLEAN, X_DEDUZIR_DESCONTO_CUSTO_CP BOOLEAN, " &
                                              "X_DEDUZIR_DESCONTO_CUSTO_NOTA_VENDA BOOLEAN, X_DEDUZIR_DESCONTO_CUSTO_OUTRAS_NOTAS BOOLEAN, X_SUGERIR_DATA_LANCAMENTO_DESDOBRO_IGUAL_LCTO BOOLEAN, NR_CASAS_DECIMAIS_PERCENTUAL_CUSTO INT)")
                    ConexaoBd.CnBanco.Execute("INSERT INTO SEL_FINANCEIRO_CONFIGURACOES VALUES (1, 1, FALSE, FALSE, FALSE, FALSE, FALSE, 2)")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE SEL_CONFIGURACOES_PADRAO_SISTEMA (X_CONTA_GERENCIAL_OBRIGATORIA BOOLEAN)")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE TBL_EMPRESAS_CONFIGURACAO_EXPORTACAO_CTB (CD_EMPRESA INT, X_DISTRIBUIR_CENTRO_CUSTO_PLANO_CONTAS_GERENCIAL BOOLEAN)")
                    Variaveis.Codigo_Empresa = 1
                    Variaveis.Codigo_Filial = 1
                    Variaveis.Codigo_Usuario = 1
                    Variaveis.Cod_Grupo_Usuario = ""
                    Variaveis.frm_Nome = ""
                    Variaveis.Codigo_Pesquisado = 0

                    Using Projecao As New frm_Financeiro_Projecoes, Tela As New frm_Custos_Desdobramentos
                        ' The projection screen stands open on projection 7, and its btn_Custos names it as the caller.
                        Projecao.Show()
                        Achar(Of Label)(Projecao, "lbl_Cod").Text = "7"
                        Variaveis.frm_Chamou = Projecao.Name

                        Tela.CreateControl()
                        Levantar(Tela, "OnLoad", EventArgs.Empty)
                        Assert.Equal("21", CStr(Tela.Tag))
                        Assert.Equal("7", Achar(Of TextBox)(Tela, "ed_Lancamento").Text)
                        Assert.Equal("40", Achar(Of TextBox)(Tela, "ed_Entidade").Text)
                        Assert.Equal("FORNECEDOR QUARENTA", Achar(Of Label)(Tela, "lbl_Entidade").Text)
                        Assert.Equal(Format(1000, "Standard"), Achar(Of TextBox)(Tela, "ed_VlTotal").Text)

                        ' Shown lists the two lines of projection 7 under its origin, 750 of the 1000.
                        Levantar(Tela, "OnShown", EventArgs.Empty)
                        Dim Linhas = Achar(Of DataGridView)(Tela, "dgv_Detalhamento").Rows.Cast(Of DataGridViewRow)().Where(Function(l) Not l.IsNewRow).Select(Function(l) CType(l.DataBoundItem, DataRowView).Row).ToList()
                        Assert.Equal({"ADMINISTRATIVO", "COMERCIAL"}, Linhas.Select(Function(l) CStr(l("DS_CENTRO_CUSTO"))))
                        Assert.Equal(750D, Linhas.Sum(Function(l) CDec(l("VL_CUSTO"))))
                    End Using
                Finally
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Close()
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Assert.DoesNotContain(Mensagens, Function(m) m IsNot Nothing AndAlso m.Contains("configuração para a pesquisa"))
    End Sub

    ''' <summary>
    ''' The same screen opened by projection 7 (origin 21) imports a split file named in capitals, DESDOBRAMENTO.CSV, whose
    ''' one row (";centre;...;date;competence;;percent;value") names cost centre 999, which the company lacks. The file is
    ''' read as the semicolon text it is, whatever the case of its extension, so its row is checked and refused with that
    ''' centre named (it was handed to the Excel provider as a workbook, which failed, and nothing was imported).
    ''' </summary>
    <Fact>
    Public Sub Arquivo_CSV_em_maiusculas_e_lido_como_texto()
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                System.Configuration.ConfigurationManager.RefreshSection("connectionStrings")
                Tela_Teste.Em_Esquema(Esquema & "_csv",
                    "CREATE TABLE TBL_EMPRESAS_FILIAIS (CD_EMPRESA INT, CD_FILIAL INT, NR_REGIME_APURACAO_CUSTOS INT); " &
                    "INSERT INTO TBL_EMPRESAS_FILIAIS VALUES (1, 1, 3); " &
                    "CREATE TABLE SEL_PESQUISA_PERMISSOES_USUARIOS (DS_NOMEFORM VARCHAR(60), CD_CODUSUARIO INT, X_INCLUIR BOOLEAN, X_ALTERAR BOOLEAN, X_EXCLUIR BOOLEAN); " &
                    "INSERT INTO SEL_PESQUISA_PERMISSOES_USUARIOS VALUES ('frm_Custos_Desdobramentos', 1, TRUE, TRUE, TRUE); " &
                    "CREATE TABLE SEL_FINANCEIRO_PROJECOES (CD_LANCAMENTO INT, CD_ENTIDADE INT, DS_ENTIDADE VARCHAR(40), DT_LANCAMENTO TIMESTAMP, DS_LOGIN VARCHAR(20), VL_LANCAMENTO NUMERIC(15,2)); " &
                    "INSERT INTO SEL_FINANCEIRO_PROJECOES VALUES (7, 40, 'FORNECEDOR QUARENTA', '2024-03-05', 'ANA', 1000); " &
                    "CREATE TABLE SEL_FINANCEIRO_CONFIGURACOES (CD_EMPRESA INT, CD_FILIAL INT, X_DEDUZIR_DESCONTO_CUSTO_CR BOOLEAN, X_DEDUZIR_DESCONTO_CUSTO_CP BOOLEAN, " &
                    "X_DEDUZIR_DESCONTO_CUSTO_NOTA_VENDA BOOLEAN, X_DEDUZIR_DESCONTO_CUSTO_OUTRAS_NOTAS BOOLEAN, X_SUGERIR_DATA_LANCAMENTO_DESDOBRO_IGUAL_LCTO BOOLEAN, NR_CASAS_DECIMAIS_PERCENTUAL_CUSTO INT); " &
                    "INSERT INTO SEL_FINANCEIRO_CONFIGURACOES VALUES (1, 1, FALSE, FALSE, FALSE, FALSE, FALSE, 2); " &
                    "CREATE TABLE SEL_CONFIGURACOES_PADRAO_SISTEMA (X_CONTA_GERENCIAL_OBRIGATORIA BOOLEAN); " &
                    "CREATE TABLE TBL_EMPRESAS_CONFIGURACAO_EXPORTACAO_CTB (CD_EMPRESA INT, X_DISTRIBUIR_CENTRO_CUSTO_PLANO_CONTAS_GERENCIAL BOOLEAN); " &
                    "CREATE TABLE SEL_CUSTOS_CENTRO_CUSTOS (CD_CENTRO_CUSTO INT, CD_EMPRESA INT, X_ATIVO INT, X_TIPO_CONTA CHAR(1)); " &
                    "INSERT INTO SEL_CUSTOS_CENTRO_CUSTOS VALUES (100, 1, 1, 'A')",
                    AddressOf Traducao,
                    Sub()
                        Variaveis.Codigo_Empresa = 1
                        Variaveis.Codigo_Filial = 1
                        Variaveis.Codigo_Usuario = 1
                        Variaveis.Cod_Grupo_Usuario = ""
                        Variaveis.frm_Nome = ""
                        Variaveis.Codigo_Pesquisado = 0
                        Dim Pasta = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Esquema & "_csv")).FullName
                        Dim Arquivo = IO.Path.Combine(Pasta, "DESDOBRAMENTO.CSV")
                        IO.File.WriteAllLines(Arquivo, {";999;;;;05/03/2024;01/03/2024;;25;250"})
                        Try
                            Using Projecao As New frm_Financeiro_Projecoes, Tela As New frm_Custos_Desdobramentos
                                Projecao.Show()
                                Achar(Of Label)(Projecao, "lbl_Cod").Text = "7"
                                Variaveis.frm_Chamou = Projecao.Name
                                Tela.CreateControl()
                                Levantar(Tela, "OnLoad", EventArgs.Empty)
                                Tela_Teste.Chamar(Tela, "ImportarDesdobramento", Arquivo)
                            End Using
                        Finally
                            IO.Directory.Delete(Pasta, True)
                        End Try
                    End Sub)
            End Sub)
        Assert.Contains(Mensagens, Function(m) m IsNot Nothing AndAlso m.Contains("localizar o centro de custo: 999"))
    End Sub

End Class
