Imports System.Reflection
Imports dalroLor

''' <summary>
''' The product search (frm_PesqMateriais): the codes a multiple selection hands to the materials report, the stock
''' totals beside the branch stock, and the search by description, by code or by the calling screen's barcode, against
''' a schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)). Each
''' message box is answered by closing it.
''' </summary>
Public Class PesqMateriais_Tests

    ''' <summary>Makes Tela the program's default instance of its screen (My.Forms), or clears it with Nothing.</summary>
    Private Shared Sub Padrao(Of T As Form)(Tela As T)
        Dim Forms = Tela_Teste.Formularios()
        Forms.GetType().GetField("m_" & GetType(T).Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).SetValue(Forms, Tela)
    End Sub

    ''' <summary>The search's grid, created, holding these products (code and name).</summary>
    Private Shared Function Grade_Com(Pesquisa As frm_PesqMateriais, ParamArray Produtos As Object()()) As DataGridView
        Dim Linhas As New DataTable
        Linhas.Columns.Add("CD_MATERIAL", GetType(Integer))
        Linhas.Columns.Add("DS_MATERIAL", GetType(String))
        For Each Produto In Produtos
            Linhas.Rows.Add(Produto)
        Next
        Pesquisa.CreateControl()
        Dim Grade = Tela_Teste.Achar(Of DataGridView)(Pesquisa, "dgv_Pesquisa")
        Grade.DataSource = Linhas
        Return Grade
    End Function

    ''' <summary>
    ''' The materials report's product button opens the search; products 12 and 34 are both selected and Enter pressed:
    ''' the codes go to the report's product field, the field its product filter reads, and its order field stays empty.
    ''' </summary>
    <Fact>
    Public Sub Selecao_multipla_para_o_relatorio_de_materiais_vai_ao_campo_de_produtos()
        Dim Produto As String = Nothing, Pedido As String = Nothing
        Tela_Teste.Na_Filial("pesqmateriais_1", "SELECT 1", AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Relatorio = Tela_Teste.Desenhada(Of frm_Rel_Materiais)()
                    Padrao(Relatorio)
                    ' btn_Produto_Click: frm_Nome = Mid(Me.Name, 1, 17); the search's Load makes it frm_Chamou.
                    Variaveis.frm_Nome = "frm_Rel_Materiais"
                    Variaveis.frm_Chamou = "frm_Rel_Materiais"
                    Using Pesquisa As New frm_PesqMateriais
                        Dim Grade = Grade_Com(Pesquisa, {12, "PARAFUSO"}, {34, "PORCA"})
                        ' Centra_Pesquisa gives report callers ("frm_Rel_") multiple selection.
                        Grade.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                        Grade.MultiSelect = True
                        Grade.Rows(0).Selected = True
                        Grade.Rows(1).Selected = True
                        Tela_Teste.Levantar(Grade, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                    End Using
                    Produto = Tela_Teste.Achar(Of TextBox)(Relatorio, "txt_Produto").Text
                    Pedido = Tela_Teste.Achar(Of TextBox)(Relatorio, "txt_Pedido").Text
                    Padrao(Of frm_Rel_Materiais)(Nothing)
                End Using
            End Sub)
        Assert.Equal("12;34", Produto)
        Assert.Equal("", Pedido)
    End Sub

    ''' <summary>
    ''' Product 7 has 10 in stock in active branch 1 and 4 in inactive branch 2: the branch stock grid shows branch 1
    ''' alone, and the totals beside it add up the 10 it shows.
    ''' </summary>
    <Fact>
    Public Sub Total_do_estoque_soma_as_filiais_que_a_grade_mostra()
        Dim Filiais As Integer = -1, Total As Object = Nothing
        Tela_Teste.Na_Filial("pesqmateriais_2",
            "CREATE TABLE SEL_CONSULTA_ESTOQUE_KARDEX (CD_MATERIAL INT, CD_FILIAL INT, DS_FILIAL VARCHAR(30), X_ATIVA INT, NR_INDICE_FILIAL INT, " &
            "NR_ESTOQUE NUMERIC(12,2), NR_ESTOQUE_MINIMO_GERAL NUMERIC(12,2) DEFAULT 0, NR_ESTOQUE_DISPONIVEL NUMERIC(12,2) DEFAULT 0, " &
            "NR_ESTOQUE_RESERVADO NUMERIC(12,2) DEFAULT 0, NR_QUANTIDADE_ALMOXARIFADO NUMERIC(12,2) DEFAULT 0, NR_QUANTIDADE_ENTREGA NUMERIC(12,2) DEFAULT 0, " &
            "NR_QUANTIDADE_TRANSFERENCIA NUMERIC(12,2) DEFAULT 0, NR_QUANTIDADE_PEDIDOS NUMERIC(12,2) DEFAULT 0, NR_QUANTIDADE_ORDEM_SERVICO NUMERIC(12,2) DEFAULT 0, " &
            "NR_QUANTIDADE_PRE_VENDA NUMERIC(12,2) DEFAULT 0, NR_QUANTIDADE_REQUISICAO NUMERIC(12,2) DEFAULT 0, NR_QUANTIDADE_ORCAMENTO NUMERIC(12,2) DEFAULT 0, " &
            "NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO NUMERIC(12,2) DEFAULT 0, NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO NUMERIC(12,2) DEFAULT 0, " &
            "NR_QUANTIDADE_ORDEM_COMPRA NUMERIC(12,2) DEFAULT 0); " &
            "INSERT INTO SEL_CONSULTA_ESTOQUE_KARDEX (CD_MATERIAL, CD_FILIAL, DS_FILIAL, X_ATIVA, NR_INDICE_FILIAL, NR_ESTOQUE) VALUES (7, 1, 'MATRIZ', 1, 1, 10), (7, 2, 'FECHADA', 0, 2, 4)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                ' An administrator sees every branch (ObterFiltroFilial adds no branch filter).
                Variaveis.X_Usuario_Administrador = True
                Using Pesquisa As New frm_PesqMateriais
                    Grade_Com(Pesquisa, {7, "PARAFUSO"})
                    ' The stock grid counts stock rows only, as the screen's code expects: no row for adding.
                    Tela_Teste.Achar(Of DataGridView)(Pesquisa, "dgv_Estoque").AllowUserToAddRows = False
                    GetType(frm_PesqMateriais).GetMethod("Get_Estoque", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Pesquisa, Nothing)
                    Filiais = Tela_Teste.Achar(Of DataGridView)(Pesquisa, "dgv_Estoque").RowCount
                    Dim Totais = CType(GetType(frm_PesqMateriais).GetField("Ds_Estoque_Filiais_Total", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Pesquisa), DataSet)
                    Total = Totais.Tables(0).Rows(0)("NR_ESTOQUE")
                End Using
                Variaveis.X_Usuario_Administrador = False
            End Sub)
        Assert.Equal(1, Filiais)
        Assert.Equal(10.0, CDbl(Total))
    End Sub

    ''' <summary>The search's products (SEL_MATERIAIS_PESQUISA) and the user's column settings it reads.</summary>
    Private Const Produtos As String =
        "CREATE TABLE SEL_MATERIAIS_PESQUISA (CD_MATERIAL INT, DS_MATERIAL VARCHAR(40), CD_CODBARRA VARCHAR(20), CD_FILIAL INT, " &
        "CD_FILIAL_MATERIAL VARCHAR(20), X_ATIVO INT, X_SERVICO INT); " &
        "INSERT INTO SEL_MATERIAIS_PESQUISA VALUES (7, 'CAIXA P', 'CX''12', 1, NULL, 1, 0), (8, 'CAIXA G', 'CX''12', 1, NULL, 1, 0), " &
        "(9, 'PARAFUSO', '789', 1, NULL, 1, 0); " &
        "CREATE TABLE TBL_CONFIGURACOES_PESQUISAS (DS_FORM_PESQUISA VARCHAR(60), CD_CODUSUARIO INT, CD_INDICE_COLUNA INT)"

    ''' <summary>Runs the screen's search (Pesquisar); gives how many products it found.</summary>
    Private Shared Function Pesquisar(Pesquisa As frm_PesqMateriais) As Integer
        Pesquisa.CreateControl()
        Tela_Teste.Chamar(Pesquisa, "Pesquisar", False)
        Dim Dados = CType(GetType(frm_PesqMateriais).GetField("Ds_Pesquisa", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Pesquisa), DataSet)
        Return Dados.Tables("SEL_MATERIAIS_PESQUISA").Rows.Count
    End Function

    ''' <summary>A search for the description CAIXA lists the two boxes, with no error.</summary>
    <Fact>
    Public Sub Pesquisa_pela_descricao_lista_os_produtos()
        Dim Achados As Integer = -1
        Dim Mensagens = Tela_Teste.Na_Filial("pesqmateriais_3", Produtos, AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Variaveis.frm_Chamou = "frm_Rel_Materiais"
                Using Pesquisa As New frm_PesqMateriais
                    Tela_Teste.Achar(Of ComboBox)(Pesquisa, "cmb_Campos").SelectedIndex = 1
                    Tela_Teste.Achar(Of TextBox)(Pesquisa, "txt_Texto").Text = "CAIXA"
                    Achados = Pesquisar(Pesquisa)
                End Using
            End Sub)
        Assert.Equal(2, Achados)
        Assert.Empty(Mensagens)
    End Sub

    ''' <summary>
    ''' The delivery check finds two products with barcode CX'12 and opens the search: it lists both, with no error.
    ''' </summary>
    <Fact>
    Public Sub Codigo_de_barras_da_conferencia_com_apostrofo_lista_os_produtos()
        Dim Achados As Integer = -1
        Dim Mensagens = Tela_Teste.Na_Filial("pesqmateriais_4", Produtos, AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Conferencia = Tela_Teste.Desenhada(Of frm_Pedidos_Conferencia_Entrega)()
                    Padrao(Conferencia)
                    Tela_Teste.Achar(Of TextBox)(Conferencia, "txt_Produto").Text = "CX'12"
                    Variaveis.frm_Chamou = "frm_Pedidos_Conferencia_Entrega"
                    Using Pesquisa As New frm_PesqMateriais
                        Achados = Pesquisar(Pesquisa)
                    End Using
                    Padrao(Of frm_Pedidos_Conferencia_Entrega)(Nothing)
                End Using
            End Sub)
        Assert.Equal(2, Achados)
        Assert.Empty(Mensagens)
    End Sub

    ''' <summary>
    ''' Text typed under another field stays when the user picks the code field: a search for code PARAFUSO finds no
    ''' product, with no error.
    ''' </summary>
    <Fact>
    Public Sub Codigo_nao_numerico_nao_acha_produto_sem_erro()
        Dim Achados As Integer = -1
        Dim Mensagens = Tela_Teste.Na_Filial("pesqmateriais_5", Produtos, AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Variaveis.frm_Chamou = "frm_Rel_Materiais"
                Using Pesquisa As New frm_PesqMateriais
                    Tela_Teste.Achar(Of ComboBox)(Pesquisa, "cmb_Campos").SelectedIndex = 0
                    Tela_Teste.Achar(Of TextBox)(Pesquisa, "txt_Texto").Text = "PARAFUSO"
                    Achados = Pesquisar(Pesquisa)
                End Using
            End Sub)
        Assert.Equal(0, Achados)
        Assert.Empty(Mensagens)
    End Sub

End Class
