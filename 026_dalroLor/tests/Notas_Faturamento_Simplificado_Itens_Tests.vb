Imports System.Reflection
Imports dalroLor

''' <summary>
''' The items of the simplified invoice screen (frm_Notas_Faturamento_Simplificado): the rates an item takes when the
''' tax grid has no row for it, and the commission rows of an item whose product has no subgroup, against a schema of
''' this test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)).
''' </summary>
Public Class Notas_Faturamento_Simplificado_Itens_Tests

    Private Const Esquema As String = "notas_faturamento_simplificado_itens_teste"

    ''' <summary>Runs Acao on a connection to this test's schema, which Tabelas fills first and which is dropped after.</summary>
    Private Shared Function Com_Banco(Tabelas As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                ' The screen's fields open their data context on the login's "Empresarial" entry. Building an invoice
                ' screen under Mono hands the configuration over to System.Web's (which has no such entry), and later
                ' screens found none: the client configuration is put back before the screen is built and after.
                Configuracao_do_Cliente()
                Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(GetType(Funcoes).TypeHandle)
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                Tela_Teste.Traduzir_Comandos(ConexaoBd.CnBanco, Function(Sql) Replace(Replace(Sql, " WITH (NOLOCK)", ""), "DBO.", "", Compare:=CompareMethod.Text))
                Try
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA " & Esquema)
                    ConexaoBd.CnBanco.Execute("SET search_path TO " & Esquema)
                    ConexaoBd.CnBanco.Execute(Tabelas)
                    Variaveis.Codigo_Filial = 1
                    Variaveis.Codigo_Empresa = 1
                    Variaveis.Codigo_Usuario = 1
                    Acao()
                Finally
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Close()
                    Tela_Teste.Definir_Principal(Nothing)
                    Configuracao_do_Cliente()
                End Try
            End Sub)
    End Function

    Private Shared Sub Configuracao_do_Cliente()
        Dim Sistema As FieldInfo = GetType(System.Configuration.ConfigurationManager).GetField("configSystem", BindingFlags.Static Or BindingFlags.NonPublic)
        Dim Cliente As Type = GetType(System.Configuration.ConfigurationManager).Assembly.GetType("System.Configuration.ClientConfigurationSystem")
        If Sistema IsNot Nothing AndAlso Cliente IsNot Nothing AndAlso Not Cliente.IsInstanceOfType(Sistema.GetValue(Nothing)) Then
            Sistema.SetValue(Nothing, Activator.CreateInstance(Cliente, True))
        End If
        System.Configuration.ConfigurationManager.RefreshSection("connectionStrings")
    End Sub

    Private Shared Function Campo(Nome As String) As FieldInfo
        Return GetType(frm_Notas_Faturamento_Simplificado).GetField(Nome, BindingFlags.Instance Or BindingFlags.NonPublic)
    End Function

    ''' <summary>
    ''' Invoice 5 of a branch in PR for a contributor client in SP, whose interstate rate is 12%; the branch takes the ST
    ''' margin from the material (method 1) on the products' value (base 2), and material 7 has a margin of 40%. The
    ''' previous item left a rate of 18% and a margin of 99% from its tax grid row; material 7 has no grid row, so its
    ''' rates are looked up: it takes 12% and 40%, not the previous item's 18% and 99%, which its save would store.
    ''' </summary>
    <Fact>
    Public Sub Item_sem_grade_para_outro_estado_toma_a_aliquota_e_a_margem_do_seu_produto()
        Dim Aliquota As Decimal, Margem As Decimal
        Com_Banco("CREATE TABLE TBL_ENTIDADES (CD_ENTIDADE INT, NR_IE VARCHAR(20), CD_TRIBUTACAO INT); INSERT INTO TBL_ENTIDADES VALUES (200, '9030012345', 1); " &
                  "CREATE TABLE TBL_CME (CD_CME INT, X_ICMS_CONTRIBUINTE INT, X_ICMS_NAO_CONTRIBUINTE INT, X_SITTRIBUTARIA INT); INSERT INTO TBL_CME VALUES (6403, 1, 1, 1); " &
                  "CREATE TABLE SEL_PESQUISA_UF_CLIENTE_NOTA_FATURAMENTO (CD_LANCAMENTO INT, AL_ICMS_FORA NUMERIC, AL_ICMS_DENTRO NUMERIC); INSERT INTO SEL_PESQUISA_UF_CLIENTE_NOTA_FATURAMENTO VALUES (5, 12, 18); " &
                  "CREATE TABLE TBL_MATERIAIS (CD_MATERIAL INT, NR_MARGEM_SITUACAO_TRIBUTARIA NUMERIC, NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES NUMERIC); INSERT INTO TBL_MATERIAIS VALUES (7, 40, 30)",
            Sub()
                Dim Forms = Tela_Teste.Formularios()
                Dim Principal As Object = Forms.GetType().GetField("m_frm_Principal", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Forms)
                Dim UF As Object = Principal.GetType().GetProperty("st_UF", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Principal)
                UF.GetType().GetProperty("Text").SetValue(UF, "PR")
                Using Tela As New frm_Notas_Faturamento_Simplificado
                    Achar(Of Label)(Tela, "lbl_Cod").Text = "5"
                    Achar(Of TextBox)(Tela, "txt_Cliente").Text = "200"
                    Achar(Of TextBox)(Tela, "txt_Produto").Text = "7"
                    Campo("cme").SetValue(Tela, 6403)
                    Campo("Ds_UF_Entidade").SetValue(Tela, "SP")
                    Campo("Nr_Metodo_Calculo_ST").SetValue(Tela, 1L)
                    Campo("Nr_Metodo_Calculo_ST_Base").SetValue(Tela, 2L)
                    Campo("aliquotaIcms").SetValue(Tela, 18D)
                    Campo("margemSt").SetValue(Tela, 99D)
                    GetType(frm_Notas_Faturamento_Simplificado).GetMethod("Get_Aliquota_ICMS", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
                    Aliquota = CDec(Campo("aliquotaIcms").GetValue(Tela))
                    Margem = CDec(Campo("margemSt").GetValue(Tela))
                End Using
            End Sub)
        Assert.Equal(12D, Aliquota)
        Assert.Equal(40D, Margem)
    End Sub

    ''' <summary>
    ''' Item 1 of invoice 5 sold by salesperson 30, the client's own, of material 7, which has no subgroup; the
    ''' salesperson has one commission row (2,5%), for no subgroup: the item gets that row, as for any product whose
    ''' subgroup has no rows of its own, instead of none.
    ''' </summary>
    <Fact>
    Public Sub Item_de_produto_sem_subgrupo_grava_a_comissao_do_vendedor()
        Dim Comissoes As String() = Nothing
        Com_Banco("CREATE TABLE TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES (CD_LANCAMENTO INT, CD_ITEM_VENDA INT, CD_ITEM INT, CD_VENDEDOR INT, CD_USUARIO INT, CD_USUARIOAT INT, PR_COMISSAO NUMERIC); " &
                  "CREATE TABLE TBL_MATERIAIS (CD_MATERIAL INT, CD_SUBGRUPO INT); INSERT INTO TBL_MATERIAIS VALUES (7, NULL); " &
                  "CREATE TABLE TBL_ENTIDADES (CD_ENTIDADE INT, CD_VENDEDOR INT); INSERT INTO TBL_ENTIDADES VALUES (200, 30); " &
                  "CREATE TABLE TBL_ENTIDADES_VENDEDORES_COMISSOES (CD_VENDEDOR INT, CD_SUBGRUPO INT, CD_ENTIDADE INT, PR_COMISSAO NUMERIC); INSERT INTO TBL_ENTIDADES_VENDEDORES_COMISSOES VALUES (30, NULL, 30, 2.5)",
            Sub()
                Using Tela As New frm_Notas_Faturamento_Simplificado
                    Achar(Of TextBox)(Tela, "txt_Codigo").Text = "5"
                    Achar(Of TextBox)(Tela, "txt_Cliente").Text = "200"
                    Achar(Of TextBox)(Tela, "txt_Vendedor").Text = "30"
                    Achar(Of TextBox)(Tela, "txt_Produto").Text = "7"
                    Campo("_codigoItem").SetValue(Tela, 1)
                    GetType(frm_Notas_Faturamento_Simplificado).GetMethod("Comissao_Vendedor_Agrupado", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
                End Using
                Comissoes = Tela_Teste.Linhas("SELECT CD_LANCAMENTO || ':' || CD_ITEM_VENDA || ':' || CD_VENDEDOR || ':' || PR_COMISSAO FROM TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES")
            End Sub)
        Assert.Equal({"5:1:30:2.5"}, Comissoes)
    End Sub

End Class
