Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports dalroLor

''' <summary>
''' The quick order screen (frm_Pedidos_Rapido) as it reloads its item grid, works out an item's discount, follows
''' an order's invoice link and shows its tracking, against a schema of this test in the PostgreSQL test database
''' (SQL Server's dialect translated: DBO., WITH (NOLOCK), text joined with +). Each message box is answered by
''' closing it.
''' </summary>
Public Class Pedidos_Rapido_Itens_Tests

    Private Shared Function Traducao(Sql As String) As String
        Return Replace(Tela_Teste.Sem_Dialeto(Sql), " + CD_PEDIDOS_IMPORTADOS + ", " || CD_PEDIDOS_IMPORTADOS || ")
    End Function

    ''' <summary>Runs Acao on a designer-built quick order screen, in schema Esquema made by Tabelas.</summary>
    Private Shared Function Na_Tela(Esquema As String, Tabelas As String, Acao As Action(Of frm_Pedidos_Rapido)) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema,
            "CREATE TABLE SEL_PESQUISA_PERMISSOES_USUARIOS (DS_NOMEFORM VARCHAR(60), CD_CODUSUARIO INT, X_ACESSO BOOLEAN, X_INCLUIR BOOLEAN, X_ALTERAR BOOLEAN, X_EXCLUIR BOOLEAN); " & Tabelas,
            AddressOf Traducao,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela = Tela_Teste.Desenhada(Of frm_Pedidos_Rapido)()
                    Acao(Tela)
                End Using
            End Sub)
    End Function

    Private Shared Sub Definir(Tela As frm_Pedidos_Rapido, Campo As String, Valor As Object)
        GetType(frm_Pedidos_Rapido).GetField(Campo, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).SetValue(Tela, Valor)
    End Sub

    Private Shared Sub Chamar(Tela As frm_Pedidos_Rapido, Metodo As String, ParamArray Argumentos() As Object)
        GetType(frm_Pedidos_Rapido).GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(Tela, Argumentos)
    End Sub

    ''' <summary>The main window's status bar text.</summary>
    Private Shared Function Texto_Status() As String
        Dim Forms = Tela_Teste.Formularios()
        Dim Principal = Forms.GetType().GetField("m_frm_Principal", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Forms)
        Return CType(GetType(frm_Principal).GetProperty("st_Status", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Principal), ToolStripStatusLabel).Text
    End Function

    ''' <summary>
    ''' Order 9 showed three items, the last one selected and scrolled to the top; two of them were removed, so the
    ''' grid is reloaded with one item: the load ends ("Pronto.") with that item selected.
    ''' </summary>
    <Fact>
    Public Sub Grade_recarregada_apos_remover_itens_seleciona_o_ultimo_que_resta()
        Dim Status As String = Nothing, Selecionada As Integer = -1
        Dim Valores As String = "VL_UNITARIO, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, NR_QUANTIDADE, VL_TOTAL, VL_UNITARIO_LIQUIDO, VL_TOTAL_LIQUIDO, " &
            "VL_BASE_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_CBS, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, AL_CBS, AL_IBS_ESTADUAL, " &
            "AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_IBS_ESTADUAL, " &
            "VL_BASE_IBS_MUNICIPAL, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS, AL_EFETIVA_CBS, AL_EFETIVA_IBS_ESTADUAL, AL_EFETIVA_IBS_MUNICIPAL"
        Dim Colunas As String = String.Join(", ", Valores.Split(","c).Select(Function(c) c.Trim() & " NUMERIC(12,2)"))
        Na_Tela("i85D_rapido_grade",
            "CREATE TABLE SEL_PEDIDOS_ITENS (CD_PEDIDO INT, CD_ID INT, CD_ITEM INT, CD_MATERIAL INT, CD_IDENTIFICACAO VARCHAR(20), DS_MATERIAL VARCHAR(40), " & Colunas & "); " &
            "CREATE TABLE SEL_PEDIDOS_SERVICOS (CD_PEDIDO INT, CD_ID INT, CD_ITEM INT, CD_SERVICO INT, CD_IDENTIFICACAO VARCHAR(20), DS_SERVICO VARCHAR(40), " & Colunas & "); " &
            "INSERT INTO SEL_PEDIDOS_ITENS (CD_PEDIDO, CD_ID, CD_ITEM, CD_MATERIAL, DS_MATERIAL, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL) VALUES (9, 1, 1, 7, 'PORTA', 1, 10, 10)",
            Sub(Tela)
                Achar(Of Label)(Tela, "lbl_Cod").Text = "9"
                Definir(Tela, "Linha_Atual", 2)
                Definir(Tela, "iTopRow", 2)
                Chamar(Tela, "Carrega_Grid_Itens")
                Status = Texto_Status()
                Dim Grade = Achar(Of DataGridView)(Tela, "dgv_Detalhamento")
                If Grade.SelectedRows.Count > 0 Then Selecionada = Grade.SelectedRows(0).Index
            End Sub)
        Assert.Equal("Pronto.", Status)
        Assert.Equal(0, Selecionada)
    End Sub

    ''' <summary>
    ''' An item whose total is still zero (no quantity yet) gets a discount value of 0: the percentage is 0,00, not NaN;
    ''' a discount value cleared out is reported, not thrown out of the field's validation.
    ''' </summary>
    <Fact>
    Public Sub Desconto_do_item_com_total_zerado_ou_apagado()
        Dim Percentual As String = Nothing
        Na_Tela("i85D_rapido_desconto", "SELECT 1",
            Sub(Tela)
                Dim Valor = Achar(Of TextBox)(Tela, "txt_VlDesconto_Produto")
                Achar(Of TextBox)(Tela, "ed_VlTotal").Text = "0,00"
                Variaveis.txt_DescCampo = "x"
                Valor.Text = "0,00"
                Tela_Teste.Levantar(Valor, "OnValidating", New ComponentModel.CancelEventArgs())
                Percentual = Achar(Of TextBox)(Tela, "txt_PrDesconto_Produto").Text
                Valor.Text = ""
                Tela_Teste.Levantar(Valor, "OnValidating", New ComponentModel.CancelEventArgs())
            End Sub)
        Assert.Equal("0,00", Percentual)
    End Sub

    ''' <summary>
    ''' Order 9, of an order type whose invoices are emitted notes, has no emitted note: its invoice link opens
    ''' nothing and searches for no note.
    ''' </summary>
    <Fact>
    Public Sub Link_da_nota_sem_nota_emitida_nao_abre_nada()
        Dim Pesquisado As Long = -1
        Na_Tela("i85D_rapido_nota", "CREATE TABLE TBL_NOTAS_EMITIDAS (CD_NOTA INT, NR_DOCUMENTO INT, CD_PEDIDO INT)",
            Sub(Tela)
                Achar(Of Label)(Tela, "lbl_Cod").Text = "9"
                Definir(Tela, "tipoNf", 1)
                Variaveis.Codigo_Pesquisado = 42
                Chamar(Tela, "lbl_Nota_Fiscal_LinkClicked", Nothing, Nothing)
                Pesquisado = Variaveis.Codigo_Pesquisado
            End Sub)
        Assert.Equal(42L, Pesquisado)
    End Sub

    ''' <summary>
    ''' Tracking of order 9, linked only to load 3, shows the load; tracking of order 10, with emitted note 55 (entry 7),
    ''' shows the note under its own labels.
    ''' </summary>
    <Fact>
    Public Sub Rastreamento_mostra_a_carga_e_a_nota_emitida()
        Dim Mostradas As List(Of String) =
            Na_Tela("i85D_rapido_rastreio",
                "CREATE TABLE TBL_NOTAS_FATURAMENTO (CD_LANCAMENTO INT, NR_DOCUMENTO INT, CD_PEDIDO INT, CD_PEDIDOS_IMPORTADOS VARCHAR(100)); " &
                "CREATE TABLE TBL_NOTAS_EMITIDAS (CD_NOTA INT, NR_DOCUMENTO INT, CD_PEDIDO INT); " &
                "INSERT INTO TBL_NOTAS_EMITIDAS VALUES (7, 55, 10); " &
                "CREATE TABLE TBL_ORCAMENTOS (CD_ORCAMENTO INT, CD_PEDIDO INT); " &
                "CREATE TABLE TBL_ORDEM_PRODUCAO (CD_ENTRADA INT, CD_PEDIDO INT); " &
                "CREATE TABLE TBL_REQUISICAO (CD_REQUISICAO INT, CD_PEDIDO INT); " &
                "CREATE TABLE TBL_CARGAS_NOTAS_FISCAIS (CD_CARGA INT, CD_ORIGEM INT, CD_LANCAMENTO INT); " &
                "INSERT INTO TBL_CARGAS_NOTAS_FISCAIS VALUES (3, 2, 9); " &
                "CREATE TABLE TBL_ENTIDADES_EVENTOS (CD_EVENTO INT, CD_PEDIDO INT)",
                Sub(Tela)
                    Achar(Of Label)(Tela, "lbl_Cod").Text = "9"
                    Chamar(Tela, "btn_Rastreamento_Click", Nothing, EventArgs.Empty)
                    Achar(Of Label)(Tela, "lbl_Cod").Text = "10"
                    Chamar(Tela, "btn_Rastreamento_Click", Nothing, EventArgs.Empty)
                End Sub)
        Assert.Equal({"Detalhes do Rastreamento." & vbCrLf & vbCrLf & vbCrLf & "Carga Nr.: 3",
                      "Detalhes do Rastreamento." & vbCrLf & vbCrLf & vbCrLf & "Outras Notas Nr.: 55   Lançamento Nr.: 7"}, Mostradas)
    End Sub

End Class
