Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports dalroLor

''' <summary>
''' The order's item screen (frm_Pedidos_Itens) and its technical-information screen, against a schema of this test in
''' the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)). Each message box is answered by
''' closing it.
''' </summary>
Public Class Pedidos_Itens_Tests

    ''' <summary>The columns the item grid's query reads from SEL_PEDIDOS_ITENS.</summary>
    Private Const Colunas_Itens As String =
        "CD_ID CD_PEDIDO CD_ITEM CD_MATERIAL CD_USUARIO CD_USUARIOAT DT_CADASTRO DT_ATUALIZACAO DS_MATERIAL DS_TIPO DS_UNIDADE NR_ALTURA_ITEM " &
        "NR_LARGURA_ITEM DS_MODELO NR_QUANTIDADE VL_UNITARIO VL_TOTAL VL_ICMS_SUBST VL_FCP_ST NR_PESO DS_LOGIN DS_LOGINAT DS_MOTIVO_VL_UNITARIO CD_LOTE " &
        "DS_LOTE CD_ALMOXARIFADO PR_COMISSAO PR_DESCONTO VL_DESCONTO CD_VENDEDOR DS_VENDEDOR DT_ENTREGA CD_TIPO_EMBALAGEM DS_TIPO_EMBALAGEM AL_ICMS " &
        "PR_REDUCAO AL_IPI CD_CME CD_IDENTIFICACAO DS_OBS DS_CME CD_TIPO_DOCUMENTO NR_PESO_BRUTO_MATERIAL NR_PESO_LIQUIDO_MATERIAL NR_INDICE_CAD_PRODUTO " &
        "VL_UNITARIO_MOEDA VL_TOTAL_MOEDA NR_ALTURA NR_LARGURA NR_COMPRIMENTO NR_ESPESSURA CD_INTELIGENTE VL_IPI VL_BASE_ICMS VL_BASE_ICMS_SUBST VL_ICMS " &
        "VL_BASE_IPI AL_ICMS_SUBST AL_MARGEM_SUBST CD_NCM VL_COTACAO CD_FINAME NR_PESO_LIQUIDO CD_ENTIDADE_VENDA_ORDEM DS_ENTIDADE_VENDA_ORDEM " &
        "VL_VENDA_DOIS VL_CUSTO_GERENCIAL VL_CUSTO_REPOSICAO DS_MATERIAL_NF VL_VENDA DS_OBSNF X_PROMOCAO CD_VENDEDOR_CABECALHO " &
        "CD_USUARIO_AUTORIZOU_RESTRICAO CD_FORMA_PAGAMENTO PR_MAXIMO_DESCONTO CD_TABELA_PRECO DS_TABELA_PRECO DS_LOGIN_AUTORIZOU_DESCONTO " &
        "VL_BASE_IMPOSTO_SELETIVO VL_IMPOSTO_SELETIVO VL_BASE_CBS VL_CBS VL_IBS_ESTADUAL VL_IBS_MUNICIPAL AL_CBS AL_IBS_ESTADUAL AL_IBS_MUNICIPAL " &
        "AL_IMPOSTO_SELETIVO AL_REDUCAO_IBS_ESTADUAL AL_REDUCAO_IBS_MUNICIPAL AL_REDUCAO_CBS VL_BASE_IBS_ESTADUAL VL_BASE_IBS_MUNICIPAL CD_CST_IBS_CBS " &
        "CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS AL_EFETIVA_CBS AL_EFETIVA_IBS_ESTADUAL AL_EFETIVA_IBS_MUNICIPAL"

    ''' <summary>SEL_PEDIDOS_ITENS with those columns: dates as timestamps, descriptions as text, the rest numbers (0 when not given).</summary>
    Private Shared Function Tabela_Itens() As String
        Return "CREATE TABLE SEL_PEDIDOS_ITENS (" &
               String.Join(", ", Colunas_Itens.Split(" "c).Select(Function(c) c & If(c.StartsWith("DT_"), " TIMESTAMP", If(c.StartsWith("DS_") OrElse c.StartsWith("CD_CST") OrElse c.StartsWith("CD_CLASS"), " VARCHAR(60)", " NUMERIC(15,4) DEFAULT 0")))) & "); "
    End Function

    ''' <summary>
    ''' Runs Acao in schema Esquema made by Tabelas, with the order screen (order 9 of client 5, branch 1, status 5) made
    ''' the program's frm_Pedidos, and gives the messages shown.
    ''' </summary>
    Private Shared Function No_Pedido(Esquema As String, Tabelas As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema, Tabelas, AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Variaveis.frm_Nome = ""
                Using Pedido = Tela_Teste.Desenhada(Of frm_Pedidos)()
                    Achar(Of Label)(Pedido, "lbl_Cod").Text = "9"
                    Achar(Of TextBox)(Pedido, "txt_Cliente").Text = "5"
                    Achar(Of TextBox)(Pedido, "ed_Filial").Text = "1"
                    Achar(Of TextBox)(Pedido, "txt_Status").Text = "5"
                    Padrao("m_frm_Pedidos", Pedido)
                    Try
                        Acao()
                    Finally
                        Padrao("m_frm_Pedidos", Nothing)
                        Padrao("m_frm_Pedidos_Itens", Nothing)
                    End Try
                End Using
            End Sub)
    End Function

    ''' <summary>Makes Tela the program's default instance held in My.Forms' field Campo.</summary>
    Private Shared Sub Padrao(Campo As String, Tela As Form)
        Dim Forms = Tela_Teste.Formularios()
        Forms.GetType().GetField(Campo, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).SetValue(Forms, Tela)
    End Sub

    Private Shared Sub Definir(Tela As Form, Campo As String, Valor As Object)
        Tela.GetType().GetField(Campo, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).SetValue(Tela, Valor)
    End Sub

    Private Shared Sub Chamar(Tela As Form, Metodo As String, ParamArray Argumentos As Object())
        Tela.GetType().GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(Tela, Argumentos)
    End Sub

    ''' <summary>
    ''' Client 5 is exempt ("ISENTO") and lives in MG, branch 1 in SP; product 7 has no rate of its own. The item's ICMS
    ''' rate is the internal one of the order's client-state view (18), not the contributors' interstate one (12).
    ''' </summary>
    <Fact>
    Public Sub Cliente_isento_de_outro_estado_recebe_a_aliquota_interna()
        Dim Aliquota As Double
        No_Pedido("i85B_itens_1",
            "CREATE TABLE SEL_CLIENTES (CD_ENTIDADE INT, DS_UF VARCHAR(2)); INSERT INTO SEL_CLIENTES VALUES (5, 'MG'); " &
            "CREATE TABLE TBL_ENTIDADES (CD_ENTIDADE INT, NR_IE VARCHAR(20), CD_CIDADE INT); INSERT INTO TBL_ENTIDADES VALUES (5, 'ISENTO', 2), (100, '123', 1); " &
            "CREATE TABLE TBL_EMPRESAS_FILIAIS (CD_FILIAL INT, CD_ENTIDADE INT); INSERT INTO TBL_EMPRESAS_FILIAIS VALUES (1, 100); " &
            "CREATE TABLE TBL_ENDERECO_CIDADES (CD_CIDADE INT, DS_UF VARCHAR(2)); INSERT INTO TBL_ENDERECO_CIDADES VALUES (1, 'SP'), (2, 'MG'); " &
            "CREATE TABLE SEL_PESQUISA_UF_CLIENTE_PEDIDOS (CD_PEDIDO INT, AL_ICMS_DENTRO NUMERIC(6,2), AL_ICMS_FORA NUMERIC(6,2)); INSERT INTO SEL_PESQUISA_UF_CLIENTE_PEDIDOS VALUES (9, 18, 12); " &
            "CREATE TABLE SEL_PESQUISA_UF_FILIAL_PEDIDOS (CD_PEDIDO INT, AL_ICMS_DENTRO NUMERIC(6,2), AL_ICMS_FORA NUMERIC(6,2)); INSERT INTO SEL_PESQUISA_UF_FILIAL_PEDIDOS VALUES (9, 17, 7)",
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Pedidos_Itens)()
                    Achar(Of TextBox)(Tela, "txt_Produto").Text = "7"
                    Achar(Of TextBox)(Tela, "txt_CME").Text = ""
                    Chamar(Tela, "Get_Aliquota_ICMS")
                    Aliquota = CDbl(Achar(Of TextBox)(Tela, "txt_Aliquota_ICMS").Text)
                End Using
            End Sub)
        Assert.Equal(18.0, Aliquota)
    End Sub

    ''' <summary>
    ''' An item of 3 pieces of 1 x 2 (area 2) whose unit price is still 0: the billed area is 3 x 2 = 6, not the 0 / 0 of
    ''' the price that cancels out.
    ''' </summary>
    <Fact>
    Public Sub Area_do_item_sem_preco_e_quantidade_vezes_area()
        Dim Area As String = Nothing
        No_Pedido("i85B_itens_2", "CREATE TABLE TBL_VAZIA (CD INT)",
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Pedidos_Itens)()
                    Achar(Of Label)(Tela, "lbl_NrAltura").Text = "1"
                    Achar(Of Label)(Tela, "lbl_NrLargura").Text = "2"
                    Achar(Of Label)(Tela, "lbl_NrMetro_Quadrado").Text = "2"
                    Achar(Of TextBox)(Tela, "txt_NrQuantidade").Text = "3"
                    Achar(Of TextBox)(Tela, "txt_VlUnitario").Text = "0"
                    Chamar(Tela, "Formata_Campos")
                    Area = Achar(Of Label)(Tela, "lbl_NrMetro_Quadrado_Calculado").Text
                End Using
            End Sub)
        Assert.Equal(6.0, CDbl(Area))
    End Sub

    ''' <summary>
    ''' The grid of order 9, left with 2 items, is reloaded while the row and top row saved before point at the fifth:
    ''' the reload goes through to the end ("Pronto.").
    ''' </summary>
    <Fact>
    Public Sub Recarga_dos_itens_apos_exclusoes_vai_ate_o_fim()
        Dim Status As String = Nothing
        No_Pedido("i85B_itens_3",
            Tabela_Itens() & "INSERT INTO SEL_PEDIDOS_ITENS (CD_ID, CD_PEDIDO, CD_ITEM, CD_MATERIAL, DS_MATERIAL) VALUES (1, 9, 1, 7, 'PORTA'), (2, 9, 2, 8, 'JANELA')",
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Pedidos_Itens)()
                    Dim Criada = Tela.Handle
                    Achar(Of TextBox)(Tela, "ed_Pedido").Text = "9"
                    Definir(Tela, "Linha_Atual", 4)
                    Definir(Tela, "iTopRow", 4)
                    Tela.Carrega_Grid_Itens()
                    Status = CType(GetType(frm_Pedidos_Itens).GetProperty("st_Status", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Tela), ToolStripStatusLabel).Text
                End Using
            End Sub)
        Assert.Equal("Pronto.", Status)
    End Sub

    ''' <summary>
    ''' The technical information of item 1 of order 9, whose status 5 is a finalized one, while order 1 also has an item 1
    ''' with technical information: the screen shows order 9's.
    ''' </summary>
    <Fact>
    Public Sub Pedido_finalizado_mostra_as_informacoes_tecnicas_do_proprio_pedido()
        Dim Caracteristicas As String = Nothing
        No_Pedido("i85B_itens_4",
            "CREATE TABLE TBL_STATUS_GLOBAL (CD_STATUS INT, X_FINALIZACAO INT); INSERT INTO TBL_STATUS_GLOBAL VALUES (5, 1); " &
            "CREATE TABLE SEL_PEDIDOS_ITENS_INFORMACOES_TECNICAS (CD_ID INT, CD_PEDIDO INT, CD_ITEM INT, DS_CARACTERISTICA VARCHAR(60), DS_SENSORES VARCHAR(60), " &
            "DS_REGULAGEM VARCHAR(60), DS_ACIONAMENTO VARCHAR(60), DS_PRODUCAO VARCHAR(60), DS_VANTAGEM VARCHAR(60), DS_FUNCIONAMENTO VARCHAR(60), " &
            "DS_GARANTIA VARCHAR(60), DS_STARTUP VARCHAR(60), DS_EXCLUSAO VARCHAR(60), OBS_FINAME VARCHAR(60), DS_OBSERVACAO VARCHAR(60), " &
            "DS_PERCENTUAL_TOTAL_PAGAMENTO VARCHAR(60), DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP, DS_LOGIN VARCHAR(30), DS_LOGINAT VARCHAR(30)); " &
            "INSERT INTO SEL_PEDIDOS_ITENS_INFORMACOES_TECNICAS (CD_ID, CD_PEDIDO, CD_ITEM, DS_CARACTERISTICA) VALUES (1, 1, 1, 'PAINEL DO PEDIDO 1'), (2, 9, 1, 'PORTA DO PEDIDO 9'); " &
            "CREATE VIEW TBL_PEDIDOS_ITENS_INFORMACOES_TECNICAS AS SELECT * FROM SEL_PEDIDOS_ITENS_INFORMACOES_TECNICAS",
            Sub()
                Using Itens = Tela_Teste.Desenhada(Of frm_Pedidos_Itens)(), Tela = Tela_Teste.Desenhada(Of frm_Pedidos_Itens_Informacoes_Tecnicas)()
                    Achar(Of TextBox)(Itens, "ed_Pedido").Text = "9"
                    Achar(Of TextBox)(Itens, "ed_Item").Text = "1"
                    Padrao("m_frm_Pedidos_Itens", Itens)
                    Definir(Tela, "TbInformacoes", New ADODB.Recordset With {.ActiveConnection = ConexaoBd.CnBanco, .CursorLocation = ADODB.CursorLocationEnum.adUseClient})
                    Definir(Tela, "TbPermissoes", ConexaoBd.CnBanco.Execute("SELECT FALSE AS X_INCLUIR, FALSE AS X_EXCLUIR, FALSE AS X_ALTERAR"))
                    Chamar(Tela, "frm_Pedidos_Itens_Informacoes_Tecnicas_Shown", Tela, EventArgs.Empty)
                    Caracteristicas = Achar(Of TextBox)(Tela, "txt_Caracteristicas").Text
                End Using
            End Sub)
        Assert.Equal("PORTA DO PEDIDO 9", Caracteristicas)
    End Sub

End Class
