Imports System.ComponentModel
Imports System.Reflection
Imports dalroLor

''' <summary>
''' The product screen (frm_Materiais) and its similar products (frm_Materiais_Genericos), as a user drives them,
''' against a schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO.,
''' WITH (NOLOCK), GETDATE, TOP 1). Each message box is answered by closing it, which is no "No".
''' </summary>
Public Class Materiais_Cadastro_Tests

    Private Const Esquema As String = "materiais_cadastro_teste"

    ''' <summary>
    ''' A new product's screen holds the proposed code 7, which another user has saved meanwhile; deleting the unsaved
    ''' entry only drops it, and product 7 stays.
    ''' </summary>
    <Fact>
    Public Sub Excluir_cadastro_novo_nao_salvo_mantem_o_produto_que_tem_o_codigo_proposto()
        Dim Produtos As New List(Of String)
        Dim Tabelas As String = "CREATE TABLE TBL_MATERIAIS_KARDEX_ESTOQUE (CD_MATERIAL INT); " &
            "CREATE TABLE TBL_BIBLIOTECA_DOCUMENTOS (DS_FORM VARCHAR(60), CD_REFERENCIA INT, CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP); " &
            String.Join("", {"TBL_MATERIAIS", "TBL_MATERIAIS_FICHA_TECNICA", "TBL_MATERIAIS_FORNECEDOR", "TBL_MATERIAIS_GENERICO", "TBL_MATERIAIS_ESTOQUE_ALMOXARIFADO",
                             "TBL_MATERIAIS_ESTOQUE_LOTES", "TBL_MATERIAIS_ESTOQUE", "TBL_MATERIAIS_DADOS_ADICIONAIS"}.Select(Function(t) "CREATE TABLE " & t & " (CD_MATERIAL INT, DS_MATERIAL VARCHAR(60), CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP); ")) &
            "INSERT INTO TBL_MATERIAIS (CD_MATERIAL, DS_MATERIAL) VALUES (7, 'SALVO POR OUTRO USUARIO')"
        No_Banco(Tabelas, Sub()
                              Using Tela As New frm_Materiais
                                  Achar(Of TextBox)(Tela, "txt_Codigo").Text = "7"
                                  Achar(Of TextBox)(Tela, "txt_Material").Text = "PRODUTO NOVO"
                                  Achar(Of ToolStrip)(Tela, "bar_Menu").Items("btn_Excluir").Enabled = True
                                  Chamar(Tela, "Excluir")
                              End Using
                          End Sub, "SELECT CD_MATERIAL || ':' || DS_MATERIAL FROM TBL_MATERIAIS", Produtos)
        Assert.Equal({"7:SALVO POR OUTRO USUARIO"}, Produtos.ToArray())
    End Sub

    ''' <summary>
    ''' Leaving the unchanged bar code of product 7 finds no other product with it: no duplicate warning, and the code
    ''' stays.
    ''' </summary>
    <Fact>
    Public Sub Sair_do_codigo_de_barras_do_proprio_produto_nao_o_acusa_duplicado()
        Dim Barra As String = ""
        Dim Mensagens = No_Banco("CREATE TABLE TBL_MATERIAIS (CD_MATERIAL INT, X_SERVICO BOOLEAN, CD_CODBARRA VARCHAR(20)); " &
                                 "INSERT INTO TBL_MATERIAIS VALUES (7, FALSE, '7891234567895')",
                                 Sub()
                                     Using Tela As New frm_Materiais
                                         Achar(Of TextBox)(Tela, "txt_Codigo").Text = "7"
                                         Dim Campo = Achar(Of TextBox)(Tela, "txt_CodBarras")
                                         Campo.Text = "7891234567895"
                                         Levantar(Campo, "OnValidating", New CancelEventArgs())
                                         Barra = Campo.Text
                                     End Using
                                 End Sub)
        Assert.DoesNotContain(Mensagens, Function(m) m.Contains("Código de Barras Digitado"))
        Assert.Equal("7891234567895", Barra)
    End Sub

    ''' <summary>
    ''' Product 10 lists 25 (item 1), 30 (item 3), 31 (item 4) and 32 (item 2), read back in that order. Deleting
    ''' item 1 numbers the rest 1, 2, 3 in item order, each number once.
    ''' </summary>
    <Fact>
    Public Sub Excluir_similar_renumera_os_itens_restantes_na_ordem_do_item()
        Dim Vinculos As New List(Of String)
        No_Banco("CREATE TABLE TBL_MATERIAIS_GENERICO (CD_MATERIAL INT, CD_ITEM INT, CD_MATERIAL_GENERICO INT, CD_USUARIO INT, CD_USUARIOAT INT, DS_OBS VARCHAR(60), DT_ATUALIZACAO TIMESTAMP); " &
                 "INSERT INTO TBL_MATERIAIS_GENERICO (CD_MATERIAL, CD_ITEM, CD_MATERIAL_GENERICO) VALUES (10, 1, 25), (10, 3, 30), (10, 4, 31), (10, 2, 32)",
                 Sub()
                     Using Tela As New frm_Materiais_Genericos
                         Achar(Of Label)(Tela, "lbl_ID").Text = "1"
                         Achar(Of TextBox)(Tela, "ed_Material").Text = "10"
                         Achar(Of TextBox)(Tela, "ed_Item").Text = "1"
                         Achar(Of TextBox)(Tela, "txt_Produto_Generico").Text = "25"
                         Achar(Of ToolStrip)(Tela, "bar_Menu").Items("btn_Excluir").Enabled = True
                         Chamar(Tela, "Excluir")
                     End Using
                 End Sub, "SELECT CD_MATERIAL || ':' || CD_ITEM || ':' || CD_MATERIAL_GENERICO FROM TBL_MATERIAIS_GENERICO ORDER BY 1", Vinculos)
        Assert.Equal({"10:1:32", "10:2:30", "10:3:31"}, Vinculos.ToArray())
    End Sub

    ''' <summary>
    ''' Bar codes generated with prefix 0: product 1234567890 gets a 13-digit EAN-13 code, and the product with an
    ''' 11-digit code, which gets none and is read first, does not stop the pass that fills DS_CODBARRA for the rest.
    ''' </summary>
    <Fact>
    Public Sub Gerar_codigos_de_barras_com_prefixo_zero_gera_ean13_e_percorre_todos()
        Dim Produtos As New List(Of String)
        Dim Prefixo = Variaveis.Nr_Prefixo_Codigo_Barras
        Variaveis.Nr_Prefixo_Codigo_Barras = 0
        Try
            No_Banco("CREATE TABLE TBL_MATERIAIS (CD_MATERIAL BIGINT, CD_CODBARRA VARCHAR(20), DS_CODBARRA VARCHAR(60)); " &
                     "INSERT INTO TBL_MATERIAIS (CD_MATERIAL, CD_CODBARRA) VALUES (12345678901, NULL), (5, '7891234567895'), (1234567890, NULL)",
                     Sub()
                         Using Tela As New frm_Materiais
                             Chamar(Tela, "btn_Gerar_Codigo_Barra_Click", Nothing, EventArgs.Empty)
                         End Using
                     End Sub, "SELECT CD_MATERIAL || ':' || LENGTH(COALESCE(CD_CODBARRA, '')) || ':' || (DS_CODBARRA IS NOT NULL) FROM TBL_MATERIAIS ORDER BY CD_MATERIAL", Produtos)
        Finally
            Variaveis.Nr_Prefixo_Codigo_Barras = Prefixo
        End Try
        Assert.Equal({"5:13:true", "1234567890:13:true", "12345678901:0:false"}, Produtos.ToArray())
    End Sub

    Private Shared Sub Chamar(Tela As Form, Metodo As String, ParamArray Argumentos() As Object)
        Tela.GetType().GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Argumentos)
    End Sub

    ''' <summary>Runs Acao on the screen's thread against this test's schema, made of Tabelas; Consulta's first column fills Linhas.</summary>
    Private Shared Function No_Banco(Tabelas As String, Acao As Action, Optional Consulta As String = Nothing, Optional Linhas As List(Of String) = Nothing) As List(Of String)
        Return Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                Tela_Teste.Traduzir_Comandos(ConexaoBd.CnBanco, Function(Sql) Replace(Replace(Replace(Replace(Sql, " WITH (NOLOCK)", ""), "DBO.", "", Compare:=CompareMethod.Text), "GETDATE()", "NOW()"), "TOP 1 ", ""))
                Try
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA " & Esquema)
                    ConexaoBd.CnBanco.Execute("SET search_path TO " & Esquema)
                    ConexaoBd.CnBanco.Execute(Tabelas)
                    Acao()
                    If Consulta IsNot Nothing Then
                        Dim Rs As ADODB.Recordset = ConexaoBd.CnBanco.Execute(Consulta)
                        Do While Not Rs.EOF
                            Linhas.Add(CStr(Rs.Fields(0).Value))
                            Rs.MoveNext()
                        Loop
                        Rs.Close()
                    End If
                Finally
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Close()
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
    End Function

End Class
