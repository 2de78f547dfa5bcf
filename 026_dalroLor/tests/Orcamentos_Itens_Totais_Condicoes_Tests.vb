Imports System.Globalization
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Threading
Imports dalroLor

''' <summary>
''' The quote's item screen (frm_Orcamentos_Itens): its totals, margin and the customer's special condition, against a
''' schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK), ISNULL).
''' Each message box is answered by closing it.
''' </summary>
Public Class Orcamentos_Itens_Totais_Condicoes_Tests

    Private Const Esquema As String = "orcamentos_itens_totais_condicoes_teste"

    ''' <summary>The quote's items as the view SEL_ORCAMENTOS_ITENS gives them to the screen.</summary>
    Private Const Itens As String =
        "CREATE TABLE SEL_ORCAMENTOS_ITENS (CD_ORCAMENTO INT, CD_ITEM INT, CD_ID INT, CD_MATERIAL INT, CD_ALMOXARIFADO INT, CD_USUARIO INT, CD_USUARIOAT INT, " &
        "DS_MATERIAL VARCHAR(60), DS_UNIDADE VARCHAR(10), DS_SUBDEPARTAMENTO VARCHAR(60), DS_DEPARTAMENTO VARCHAR(60), CD_IDENTIFICACAO VARCHAR(30), " &
        "DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP, NR_QUANTIDADE NUMERIC(15,4) DEFAULT 0, VL_UNITARIO NUMERIC(15,2) DEFAULT 0, VL_TOTAL NUMERIC(15,2) DEFAULT 0, " &
        "AL_IPI NUMERIC(15,2) DEFAULT 0, AL_ICMS NUMERIC(15,2) DEFAULT 0, VL_IPI NUMERIC(15,2) DEFAULT 0, VL_ICMS NUMERIC(15,2) DEFAULT 0, VL_PIS NUMERIC(15,2) DEFAULT 0, " &
        "VL_COFINS NUMERIC(15,2) DEFAULT 0, VL_FCP_ST NUMERIC(15,2) DEFAULT 0, DS_MOTIVO_VL_UNITARIO VARCHAR(60), CD_LOTE INT, DS_LOTE VARCHAR(30), " &
        "VL_DESCONTO NUMERIC(15,2) DEFAULT 0, PR_LUCRO_CALCULADO NUMERIC(15,2) DEFAULT 0, PR_DESCONTO NUMERIC(15,2) DEFAULT 0, DS_OBS VARCHAR(60), X_PROMOCAO INT DEFAULT 0, " &
        "CD_TABELA_PRECO INT, VL_MARGEM_CALCULADA NUMERIC(15,2) DEFAULT 0, PR_MARGEM_CALCULADA NUMERIC(15,2) DEFAULT 0, DT_ENTREGA TIMESTAMP, " &
        "DS_LOGIN_AUTORIZOU_DESCONTO VARCHAR(30), VL_BASE_ICMS NUMERIC(15,2) DEFAULT 0, VL_BASE_ICMS_SUBST NUMERIC(15,2) DEFAULT 0, VL_ICMS_SUBST NUMERIC(15,2) DEFAULT 0, " &
        "CD_INTELIGENTE VARCHAR(30), VL_UNITARIO_MOEDA NUMERIC(15,2) DEFAULT 0, VL_TOTAL_MOEDA NUMERIC(15,2) DEFAULT 0, DS_MARCA VARCHAR(30), " &
        "VL_BASE_IMPOSTO_SELETIVO NUMERIC(15,2) DEFAULT 0, VL_IMPOSTO_SELETIVO NUMERIC(15,2) DEFAULT 0, VL_BASE_CBS NUMERIC(15,2) DEFAULT 0, VL_CBS NUMERIC(15,2) DEFAULT 0, " &
        "VL_IBS_ESTADUAL NUMERIC(15,2) DEFAULT 0, VL_IBS_MUNICIPAL NUMERIC(15,2) DEFAULT 0, AL_CBS NUMERIC(15,2) DEFAULT 0, AL_IBS_ESTADUAL NUMERIC(15,2) DEFAULT 0, " &
        "AL_IBS_MUNICIPAL NUMERIC(15,2) DEFAULT 0, AL_IMPOSTO_SELETIVO NUMERIC(15,2) DEFAULT 0, AL_REDUCAO_IBS_ESTADUAL NUMERIC(15,2) DEFAULT 0, " &
        "AL_REDUCAO_IBS_MUNICIPAL NUMERIC(15,2) DEFAULT 0, AL_REDUCAO_CBS NUMERIC(15,2) DEFAULT 0, VL_BASE_IBS_ESTADUAL NUMERIC(15,2) DEFAULT 0, " &
        "VL_BASE_IBS_MUNICIPAL NUMERIC(15,2) DEFAULT 0, CD_CST_IBS_CBS VARCHAR(10), CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS VARCHAR(10), AL_EFETIVA_CBS NUMERIC(15,2) DEFAULT 0, " &
        "AL_EFETIVA_IBS_ESTADUAL NUMERIC(15,2) DEFAULT 0, AL_EFETIVA_IBS_MUNICIPAL NUMERIC(15,2) DEFAULT 0, VL_CUSTO_FINAL NUMERIC(15,2) DEFAULT 0); "

    ''' <summary>Runs Acao on a connection to this test's schema, which Tabelas fills first and which is dropped after.</summary>
    Private Shared Function Com_Banco(Tabelas As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema, Tabelas, Function(Sql) Regex.Replace(Tela_Teste.Sem_Dialeto(Sql), "\bISNULL\(", "COALESCE(", RegexOptions.IgnoreCase),
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Acao()
            End Sub)
    End Function

    ''' <summary>The item screen, with the quote screen it reads the header from made the program's frm_Orcamentos.</summary>
    Private Shared Function Tela_Itens(Cabecalho As frm_Orcamentos) As frm_Orcamentos_Itens
        Dim Forms = Tela_Teste.Formularios()
        Forms.GetType().GetField("m_frm_Orcamentos", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).SetValue(Forms, Cabecalho)
        Return Tela_Teste.Desenhada(Of frm_Orcamentos_Itens)()
    End Function

    Private Shared Function Campo(Nome As String) As FieldInfo
        Return GetType(frm_Orcamentos_Itens).GetField(Nome, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
    End Function

    Private Shared Sub Chamar(Tela As frm_Orcamentos_Itens, Metodo As String, ParamArray Argumentos As Object())
        GetType(frm_Orcamentos_Itens).GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(Tela, Argumentos)
    End Sub

    ''' <summary>
    ''' Quote 5 with items of 100,00 and 50,00: the totals of the whole quote (no item code) show 150,00 in products and
    ''' 3 in quantity.
    ''' </summary>
    <Fact>
    Public Sub Totais_sem_item_somam_todos_os_itens_do_orcamento()
        Dim Produtos As Double, Quantidade As Double
        Com_Banco(Itens & "INSERT INTO SEL_ORCAMENTOS_ITENS (CD_ORCAMENTO, CD_ITEM, NR_QUANTIDADE, VL_TOTAL) VALUES (5, 1, 1, 100), (5, 2, 2, 50)",
            Sub()
                Using Cabecalho = Tela_Teste.Desenhada(Of frm_Orcamentos)(), Tela = Tela_Itens(Cabecalho)
                    Achar(Of TextBox)(Tela, "ed_Orcamento").Text = "5"
                    Tela.Carrega_Valores_Item("")
                    Produtos = CDbl(Achar(Of TextBox)(Tela, "ed_TotalVl_Produtos").Text)
                    Quantidade = CDbl(Achar(Of TextBox)(Tela, "ed_TotalQuantidade").Text)
                End Using
            End Sub)
        Assert.Equal(150.0, Produtos)
        Assert.Equal(3.0, Quantidade)
    End Sub

    ''' <summary>
    ''' Customer 200 with a 10% special condition for payment form 3 that holds for all its products (no subgroup, no
    ''' material): product 7, which has no subgroup, at 50,00 times 4 gets the 10% and a discount of 20,00.
    ''' </summary>
    <Fact>
    Public Sub Condicao_especial_geral_vale_para_produto_sem_subgrupo()
        Dim Percentual As Double, Desconto As Double
        Com_Banco("CREATE TABLE SEL_ENTIDADES_CONDICOES_ESPECIAIS (CD_ENTIDADE INT, CD_FORMA_PAGAMENTO INT, X_GERAL_CONDICAO_ESPECIAL INT); " &
                  "CREATE TABLE TBL_ENTIDADES_CONDICOES_ESPECIAIS (CD_ENTIDADE INT, CD_FORMA_PAGAMENTO INT, CD_SUBGRUPO INT, CD_MATERIAL INT, VL_VENDA NUMERIC(15,2), PR_DESCONTO NUMERIC(15,2)); " &
                  "INSERT INTO TBL_ENTIDADES_CONDICOES_ESPECIAIS VALUES (200, 3, NULL, NULL, 0, 10); " &
                  "CREATE TABLE TBL_MATERIAIS (CD_MATERIAL INT, CD_SUBGRUPO INT); INSERT INTO TBL_MATERIAIS VALUES (7, NULL)",
            Sub()
                Using Cabecalho = Tela_Teste.Desenhada(Of frm_Orcamentos)(), Tela = Tela_Itens(Cabecalho)
                    Achar(Of TextBox)(Cabecalho, "txt_Cliente").Text = "200"
                    Achar(Of TextBox)(Cabecalho, "txt_FrPagto").Text = "3"
                    Achar(Of TextBox)(Tela, "txt_Produto").Text = "7"
                    Achar(Of TextBox)(Tela, "txt_VlUnitario").Text = "50"
                    Achar(Of TextBox)(Tela, "txt_NrQuantidade").Text = "4"
                    Achar(Of TextBox)(Tela, "txt_PrDesconto").Text = "0"
                    Achar(Of TextBox)(Tela, "txt_VlDesconto").Text = "0"
                    Chamar(Tela, "Get_Condicao_Especial", False)
                    Percentual = CDbl(Achar(Of TextBox)(Tela, "txt_PrDesconto").Text)
                    Desconto = CDbl(Achar(Of TextBox)(Tela, "txt_VlDesconto").Text)
                End Using
            End Sub)
        Assert.Equal(10.0, Percentual)
        Assert.Equal(20.0, Desconto)
    End Sub

    ''' <summary>
    ''' Margin on sale: quote 5 loaded with one item (net 100,00, cost 80,00), then loaded again after an item of net
    ''' 100,00 and cost 50,00 is added: the margin is that of both items, (200 - 130) / 200 = 35%.
    ''' </summary>
    <Fact>
    Public Sub Margem_usa_o_liquido_dos_itens_carregados()
        Dim Margem As Double
        Com_Banco(Itens & "INSERT INTO SEL_ORCAMENTOS_ITENS (CD_ORCAMENTO, CD_ITEM, CD_ID, NR_QUANTIDADE, VL_TOTAL, VL_CUSTO_FINAL) VALUES (5, 1, 1, 1, 100, 80)",
            Sub()
                Using Cabecalho = Tela_Teste.Desenhada(Of frm_Orcamentos)(), Tela = Tela_Itens(Cabecalho)
                    Campo("X_Metodo_Calculo_Margem").SetValue(Tela, True)
                    Dim Configuracoes = Campo("_configuracoesUsuario")
                    Configuracoes.SetValue(Tela, Activator.CreateInstance(Configuracoes.FieldType))
                    Achar(Of TextBox)(Tela, "ed_Orcamento").Text = "5"
                    Tela.Carrega_Grid_Itens()
                    ConexaoBd.CnBanco.Execute("INSERT INTO SEL_ORCAMENTOS_ITENS (CD_ORCAMENTO, CD_ITEM, CD_ID, NR_QUANTIDADE, VL_TOTAL, VL_CUSTO_FINAL) VALUES (5, 2, 2, 1, 100, 50)")
                    Tela.Carrega_Grid_Itens()
                    Margem = CDbl(Achar(Of TextBox)(Tela, "ed_PrTotal_Media_Margem").Text)
                End Using
            End Sub)
        Assert.Equal(35.0, Margem)
    End Sub

End Class
