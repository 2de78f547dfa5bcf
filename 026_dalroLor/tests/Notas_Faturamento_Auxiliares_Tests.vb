Imports System.Reflection
Imports dalroLor

''' <summary>
''' The invoice's complementary values screen (frm_Notas_Faturamento_Complementar), against a schema of this test in
''' the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)). Each message box is answered
''' by closing it.
''' </summary>
Public Class Notas_Faturamento_Auxiliares_Tests

    Private Const Esquema As String = "notas_faturamento_auxiliares_teste"

    ''' <summary>Runs Acao on a connection to this test's schema, which Tabelas fills first and which is dropped after.</summary>
    Private Shared Function Com_Banco(Tabelas As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Tela_Teste.Em_Esquema(Esquema, Tabelas, AddressOf Tela_Teste.Sem_Dialeto, Acao)
            End Sub)
    End Function

    Private Shared Function Campo(Tela As Form, Nome As String) As Object
        Return GetType(frm_Notas_Faturamento_Complementar).GetField(Nome, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Tela)
    End Function

    ''' <summary>
    ''' Item 2 of invoice 7 was deleted; the table gives the others back as they were written (3, 1, 4), not by item.
    ''' The renumbering that follows a delete numbers them 1, 2, 3 in item order, each once.
    ''' </summary>
    <Fact>
    Public Sub Exclusao_renumera_os_valores_complementares_na_ordem_sem_repetir_numero()
        Dim Itens As String() = Nothing
        Dim Mensagens = Com_Banco("CREATE TABLE TBL_NOTAS_FATURAMENTO_COMPLEMENTARES (CD_LANCAMENTO INT, CD_ITEM INT, VL_COMPLEMENTAR NUMERIC); " &
                                  "INSERT INTO TBL_NOTAS_FATURAMENTO_COMPLEMENTARES VALUES (7, 3, 30), (7, 1, 10), (8, 1, 80), (7, 4, 40)",
            Sub()
                Using Tela As New frm_Notas_Faturamento_Complementar
                    Achar(Of TextBox)(Tela, "ed_Entrada").Text = "7"
                    GetType(frm_Notas_Faturamento_Complementar).GetMethod("Atualiza_Numero_Parcelas", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
                End Using
                Itens = Tela_Teste.Linhas("SELECT CD_LANCAMENTO || ':' || CD_ITEM || ':' || VL_COMPLEMENTAR FROM TBL_NOTAS_FATURAMENTO_COMPLEMENTARES ORDER BY CD_LANCAMENTO, VL_COMPLEMENTAR")
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal({"7:1:10", "7:2:30", "7:3:40", "8:1:80"}, Itens)
    End Sub

    ''' <summary>
    ''' Item 1 of invoice 7, found by the grid's double click (Localizar), is shown, and the loading indicator started
    ''' for the search ends: the main window's menu, which it disables, is enabled again.
    ''' </summary>
    <Fact>
    Public Sub Localizar_valor_complementar_encontrado_libera_o_menu()
        Dim Produto As String = Nothing
        Dim Menu_Liberado As Boolean
        Dim Mensagens = Com_Banco("CREATE TABLE SEL_NOTAS_FATURAMENTO_COMPLEMENTARES (CD_ID INT, CD_LANCAMENTO INT, CD_ITEM INT, CD_OPERACAO INT, CD_MATERIAL INT, " &
                                  "AL_COMPLEMENTAR NUMERIC, VL_BASE_COMPLEMENTAR NUMERIC, VL_COMPLEMENTAR NUMERIC, DS_DESCRICAO_COMPLEMENTAR VARCHAR(60), " &
                                  "DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP, DS_LOGIN VARCHAR(20), DS_LOGINAT VARCHAR(20), DS_OPERACAO VARCHAR(60), DS_MATERIAL VARCHAR(60)); " &
                                  "INSERT INTO SEL_NOTAS_FATURAMENTO_COMPLEMENTARES VALUES (11, 7, 1, 5102, 900, 2, 100, 2, 'ICMS', '2026-12-01', '2026-12-01', 'ANA', 'ANA', 'VENDA', 'ADUBO'); " &
                                  "CREATE TABLE PERMISSOES (X_INCLUIR BOOLEAN, X_ALTERAR BOOLEAN, X_EXCLUIR BOOLEAN); INSERT INTO PERMISSOES VALUES (TRUE, TRUE, TRUE)",
            Sub()
                Using Tela As New frm_Notas_Faturamento_Complementar
                    CType(Campo(Tela, "TbNFEntradaParcelas"), ADODB.Recordset).ActiveConnection = ConexaoBd.CnBanco
                    CType(Campo(Tela, "TbPermissoes"), ADODB.Recordset).Open("SELECT * FROM PERMISSOES", ConexaoBd.CnBanco, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
                    Achar(Of TextBox)(Tela, "ed_Entrada").Text = "7"
                    Variaveis.Codigo_Pesquisado = 1
                    GetType(frm_Notas_Faturamento_Complementar).GetMethod("Localizar", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
                    Produto = Achar(Of TextBox)(Tela, "txt_Produto").Text
                    CType(Campo(Tela, "TbNFEntradaParcelas"), ADODB.Recordset).Close()
                    CType(Campo(Tela, "TbPermissoes"), ADODB.Recordset).Close()
                End Using
                Dim Forms = Tela_Teste.Formularios()
                Dim Principal = CType(Forms.GetType().GetField("m_frm_Principal", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Forms), Form)
                Menu_Liberado = Achar(Of MenuStrip)(Principal, "menu").Enabled
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal("900", Produto)
        Assert.True(Menu_Liberado)
    End Sub

End Class
