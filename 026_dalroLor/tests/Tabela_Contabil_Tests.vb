Imports System.Text.RegularExpressions
Imports dalroLor

''' <summary>
''' The accounting table screen (frm_Tabela_Contabil) as it saves, reloads and renumbers the configuration items of a
''' table, against a schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO.,
''' WITH (NOLOCK), ISNULL, TOP 1). The item view SEL_CONTABIL_TABELA_CONTABIL_CONFIGURACAO is the item table with empty
''' descriptions.
''' </summary>
Public Class Tabela_Contabil_Tests

    Private Const Tabelas As String =
        "CREATE TABLE TBL_CONTABIL_TABELA_CONTABIL_CONFIGURACAO (CD_TABELA_CONTABIL INT, CD_ITEM INT, CD_CONTA_DEBITO INT, " &
        "CD_ORIGEM_DEBITO INT, CD_CONTA_CREDITO INT, CD_ORIGEM_CREDITO INT, CD_HISTORICO_PADRAO INT, CD_EMPRESA INT, " &
        "DS_REGRA VARCHAR(60), NR_SEQUENCIA INT); " &
        "CREATE VIEW SEL_CONTABIL_TABELA_CONTABIL_CONFIGURACAO AS SELECT C.*, CAST(NULL AS VARCHAR(40)) AS DS_CONTA_CREDITO, " &
        "CAST(NULL AS VARCHAR(40)) AS DS_CONTA_DEBITO, CAST(NULL AS VARCHAR(40)) AS DS_HISTORICO_PADRAO " &
        "FROM TBL_CONTABIL_TABELA_CONTABIL_CONFIGURACAO C; "

    Private Shared Function Traducao(Sql As String) As String
        Sql = Regex.Replace(Tela_Teste.Sem_Dialeto(Sql), "\bISNULL\(", "COALESCE(", RegexOptions.IgnoreCase)
        Return Regex.Replace(Sql, "^SELECT TOP 1 (.*)$", "SELECT $1 LIMIT 1", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
    End Function

    ''' <summary>Runs Acao on a designer-built accounting table screen, in schema Esquema made by Tabelas and Dados.</summary>
    Private Shared Sub Na_Tela(Esquema As String, Dados As String, Acao As Action(Of frm_Tabela_Contabil))
        Tela_Teste.Na_Filial(Esquema, Tabelas & Dados, AddressOf Traducao,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Tabela_Contabil)()
                    Acao(Tela)
                End Using
            End Sub)
    End Sub

    ''' <summary>
    ''' Table 5 (single posting) holds items 2 and 5 with no company and no rule; table 6 (multiple posting, company 1)
    ''' holds items 4 with rule A and 7 with rule B, and rule A is in the rule box. Renumbering each table gives its items
    ''' 1 and 2.
    ''' </summary>
    <Fact>
    Public Sub Renumerar_itens_numera_todos_os_itens_da_tabela()
        Dim Itens As String() = Nothing
        Na_Tela("contabil_renumerar",
            "INSERT INTO TBL_CONTABIL_TABELA_CONTABIL_CONFIGURACAO (CD_TABELA_CONTABIL, CD_ITEM, CD_EMPRESA, DS_REGRA) VALUES " &
            "(5, 2, NULL, NULL), (5, 5, NULL, NULL), (6, 4, 1, 'A'), (6, 7, 1, 'B')",
            Sub(Tela)
                Tela_Teste.Achar(Of Label)(Tela, "lbl_Cod").Text = "5"
                Tela_Teste.Achar(Of ComboBox)(Tela, "cmb_Multipla_Contabilizacao").SelectedIndex = 0
                Tela_Teste.Chamar(Tela, "Atualiza_Item")
                Tela_Teste.Achar(Of Label)(Tela, "lbl_Cod").Text = "6"
                Tela_Teste.Achar(Of ComboBox)(Tela, "cmb_Multipla_Contabilizacao").SelectedIndex = 1
                Tela_Teste.Achar(Of TextBox)(Tela, "txt_Regra_Contabil").Text = "A"
                Tela_Teste.Chamar(Tela, "Atualiza_Item")
                Itens = Tela_Teste.Linhas("SELECT CD_TABELA_CONTABIL || ':' || CD_ITEM || ':' || COALESCE(DS_REGRA, '-') " &
                                          "FROM TBL_CONTABIL_TABELA_CONTABIL_CONFIGURACAO ORDER BY CD_TABELA_CONTABIL, CD_ITEM")
            End Sub)
        Assert.Equal({"5:1:-", "5:2:-", "6:1:A", "6:2:B"}, Itens)
    End Sub

    ''' <summary>
    ''' A new item of table 5 (single posting) with both origins on "0 - Não Configurado", so no account can be typed,
    ''' and history 7, is saved as item 1.
    ''' </summary>
    <Fact>
    Public Sub Item_sem_conta_configurada_e_gravado()
        Dim Itens As String() = Nothing
        Na_Tela("contabil_origem_zero", "",
            Sub(Tela)
                Tela_Teste.Achar(Of Label)(Tela, "lbl_Cod").Text = "5"
                Tela_Teste.Achar(Of ComboBox)(Tela, "cmb_Multipla_Contabilizacao").SelectedIndex = 0
                Tela_Teste.Achar(Of ComboBox)(Tela, "cmb_Origem_Credito").SelectedIndex = 0
                Tela_Teste.Achar(Of ComboBox)(Tela, "cmb_Origem_Debito").SelectedIndex = 0
                Tela_Teste.Achar(Of TextBox)(Tela, "txt_Historico").Text = "7"
                Tela_Teste.Chamar(Tela, "SalvarConfiguracao")
                Itens = Tela_Teste.Linhas("SELECT CD_ITEM || ':' || CD_ORIGEM_DEBITO || ':' || CD_ORIGEM_CREDITO || ':' || CD_HISTORICO_PADRAO " &
                                          "FROM TBL_CONTABIL_TABELA_CONTABIL_CONFIGURACAO WHERE CD_TABELA_CONTABIL = 5")
            End Sub)
        Assert.Equal({"1:0:0:7"}, Itens)
    End Sub

    ''' <summary>
    ''' Table 5 (single posting) holds item 1 (history 10) and item 2 (history 20). Item 2 is saved with history 21: the
    ''' screen still shows item 2 with history 21. Then a new item with history 30 is saved: the screen shows item 3 with
    ''' history 30.
    ''' </summary>
    <Fact>
    Public Sub Item_gravado_continua_na_tela()
        Dim Mostrados As New List(Of String)
        Na_Tela("contabil_recarga",
            "INSERT INTO TBL_CONTABIL_TABELA_CONTABIL_CONFIGURACAO (CD_TABELA_CONTABIL, CD_ITEM, CD_CONTA_DEBITO, CD_ORIGEM_DEBITO, " &
            "CD_CONTA_CREDITO, CD_ORIGEM_CREDITO, CD_HISTORICO_PADRAO) VALUES (5, 1, 200, 1, 100, 1, 10), (5, 2, 200, 1, 100, 1, 20)",
            Sub(Tela)
                Dim Item = Tela_Teste.Achar(Of Label)(Tela, "lbl_Item")
                Dim Historico = Tela_Teste.Achar(Of TextBox)(Tela, "txt_Historico")
                Tela_Teste.Achar(Of Label)(Tela, "lbl_Cod").Text = "5"
                Tela_Teste.Achar(Of ComboBox)(Tela, "cmb_Multipla_Contabilizacao").SelectedIndex = 0
                Tela_Teste.Achar(Of ComboBox)(Tela, "cmb_Origem_Credito").SelectedIndex = 1
                Tela_Teste.Achar(Of ComboBox)(Tela, "cmb_Origem_Debito").SelectedIndex = 1
                Tela_Teste.Achar(Of TextBox)(Tela, "txt_Conta_Credito").Text = "100"
                Tela_Teste.Achar(Of TextBox)(Tela, "txt_Conta_Debito").Text = "200"
                Item.Text = "2"
                Historico.Text = "21"
                Tela_Teste.Chamar(Tela, "SalvarConfiguracao")
                Mostrados.Add(Item.Text & ":" & Historico.Text)
                Item.Text = ""
                Historico.Text = "30"
                Tela_Teste.Chamar(Tela, "SalvarConfiguracao")
                Mostrados.Add(Item.Text & ":" & Historico.Text)
            End Sub)
        Assert.Equal({"2:21", "3:30"}, Mostrados)
    End Sub

End Class
