Imports System.Reflection
Imports dalroLor

''' <summary>
''' The products' fiscal and item tables as a user deletes from them: a service type not yet saved,
''' the ICMS rate of a branch after its company was changed on screen, and an item of a product's
''' CME list, against a schema of this test in the PostgreSQL test database (SQL Server's dialect
''' translated: DBO., WITH (NOLOCK), ISNULL, GETDATE). Each message box is answered by closing it,
''' which is no "No".
''' </summary>
Public Class Materiais_Tabelas_Fiscais_Tests

    Private Const Esquema As String = "materiais_tabelas_fiscais_teste"

    ''' <summary>Opens the test database on a fresh schema of this test, its tables made by Tabelas.</summary>
    Private Shared Sub Abrir_Banco(ParamArray Tabelas As String())
        Tela_Teste.Principal_Sem_Login()
        ConexaoBd.CnBanco = New ADODB.Connection
        ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
        Tela_Teste.Traduzir_Comandos(ConexaoBd.CnBanco, Function(Sql) Replace(Replace(Replace(Replace(Sql, " WITH (NOLOCK)", ""), "DBO.", ""), "ISNULL(", "COALESCE("), "GETDATE()", "NOW()"))
        ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
        ConexaoBd.CnBanco.Execute("CREATE SCHEMA " & Esquema)
        ConexaoBd.CnBanco.Execute("SET search_path TO " & Esquema)
        For Each Tabela In Tabelas
            ConexaoBd.CnBanco.Execute(Tabela)
        Next
        Variaveis.Codigo_Usuario = 1
    End Sub

    Private Shared Sub Fechar_Banco()
        ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
        ConexaoBd.CnBanco.Close()
        Tela_Teste.Definir_Principal(Nothing)
    End Sub

    ''' <summary>The screen's permissions: the user may insert, change and delete.</summary>
    Private Shared Sub Permitir_Tudo(Tela As Form)
        Tela.GetType().GetField("TbPermissoes", BindingFlags.Instance Or BindingFlags.NonPublic).
            SetValue(Tela, ConexaoBd.CnBanco.Execute("SELECT TRUE AS X_INCLUIR, TRUE AS X_ALTERAR, TRUE AS X_EXCLUIR"))
    End Sub

    Private Shared Sub Chamar(Tela As Form, Metodo As String, ParamArray Argumentos As Object())
        Tela.GetType().GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Argumentos)
    End Sub

    Private Shared Function Botao(Tela As Form, Nome As String) As ToolStripItem
        Return CType(Tela.GetType().GetProperty(Nome, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Tela), ToolStripItem)
    End Function

    ''' <summary>
    ''' A new service type shows the proposed code 3; before it is saved another user saves a type under 3.
    ''' Deleting the unsaved entry only drops it: the other user's type stays.
    ''' </summary>
    <Fact>
    Public Sub Excluir_tipo_de_servico_novo_descarta_e_nao_apaga_o_gravado_por_outro_usuario_no_codigo_proposto()
        Dim Restantes As String() = Nothing
        Dim Mensagens = Tela_Teste.Executar(
            Sub()
                Try
                    Abrir_Banco("CREATE TABLE TBL_SERVICOS_LISTA_SERVICOS (CD_LISTA INT, DS_SERVICO_LISTA VARCHAR(60), CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP)",
                                "INSERT INTO TBL_SERVICOS_LISTA_SERVICOS (CD_LISTA, DS_SERVICO_LISTA) VALUES (1, 'CONSULTORIA'), (2, 'MANUTENCAO')")
                    Using Tela As New frm_Materiais_Tipos_Servicos
                        Permitir_Tudo(Tela)
                        Chamar(Tela, "Novo", CByte(2))
                        Assert.Equal("3", Achar(Of TextBox)(Tela, "txt_Codigo").Text)
                        ConexaoBd.CnBanco.Execute("INSERT INTO TBL_SERVICOS_LISTA_SERVICOS (CD_LISTA, DS_SERVICO_LISTA) VALUES (3, 'TREINAMENTO')")
                        Chamar(Tela, "Excluir")
                    End Using
                    Restantes = Tela_Teste.Linhas("SELECT DS_SERVICO_LISTA FROM TBL_SERVICOS_LISTA_SERVICOS ORDER BY CD_LISTA")
                Finally
                    Fechar_Banco()
                End Try
            End Sub)
        Assert.Equal({"CONSULTORIA", "MANUTENCAO", "TREINAMENTO"}, Restantes)
        Assert.Contains("Cancelar Cadastro?", Mensagens)
    End Sub

    ''' <summary>
    ''' The ICMS rate of company 1, branch 1 is on screen; the user changes the company to 2 (which has its
    ''' own rate for branch 1) and deletes without saving. The entry on screen goes; company 2's stays.
    ''' </summary>
    <Fact>
    Public Sub Excluir_icms_da_filial_apaga_a_linha_carregada_mesmo_com_a_empresa_alterada_na_tela()
        Dim Restantes As String() = Nothing
        Tela_Teste.Executar(
            Sub()
                Try
                    Abrir_Banco("CREATE TABLE TBL_MATERIAIS_ICMS_EMPRESA_FILIAL (CD_ID INT, CD_MATERIAL INT, CD_EMPRESA INT, CD_FILIAL INT, AL_ICMS NUMERIC(5,2), CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP)",
                                "INSERT INTO TBL_MATERIAIS_ICMS_EMPRESA_FILIAL (CD_ID, CD_MATERIAL, CD_EMPRESA, CD_FILIAL, AL_ICMS) VALUES (1, 7, 1, 1, 17), (2, 7, 2, 1, 12)")
                    Using Tela As New frm_Materiais_ICMS_Empresa_Filial
                        Permitir_Tudo(Tela)
                        ' Entry 1 as Localizar shows it, in edit mode with the company changed.
                        Achar(Of Label)(Tela, "lbl_ID").Text = "1"
                        Achar(Of TextBox)(Tela, "ed_Entidade").Text = "7"
                        Achar(Of TextBox)(Tela, "txt_Filial").Text = "1"
                        Achar(Of TextBox)(Tela, "txt_PrICMS").Text = "17"
                        Achar(Of TextBox)(Tela, "txt_Empresa").Text = "2"
                        Botao(Tela, "btn_Excluir").Enabled = True
                        Chamar(Tela, "Excluir")
                    End Using
                    Restantes = Tela_Teste.Linhas("SELECT CD_ID FROM TBL_MATERIAIS_ICMS_EMPRESA_FILIAL ORDER BY CD_ID")
                Finally
                    Fechar_Banco()
                End Try
            End Sub)
        Assert.Equal({"2"}, Restantes)
    End Sub

    ''' <summary>
    ''' A product's CME list holds items 1, 2 and 3 (stored in the order 3, 2, 1). Deleting item 2 numbers the
    ''' rest 1 and 2, each item keeping its own row.
    ''' </summary>
    <Fact>
    Public Sub Excluir_item_do_cme_renumera_os_demais_sem_repetir_numero()
        Dim Itens As String() = Nothing
        Tela_Teste.Executar(
            Sub()
                Try
                    Abrir_Banco("CREATE TABLE TBL_MATERIAIS_CME_EMPRESA (CD_ID INT, CD_MATERIAL INT, CD_ITEM INT, CD_EMPRESA INT, CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP)",
                                "INSERT INTO TBL_MATERIAIS_CME_EMPRESA (CD_ID, CD_MATERIAL, CD_ITEM, CD_EMPRESA) VALUES (13, 7, 3, 3)",
                                "INSERT INTO TBL_MATERIAIS_CME_EMPRESA (CD_ID, CD_MATERIAL, CD_ITEM, CD_EMPRESA) VALUES (12, 7, 2, 2)",
                                "INSERT INTO TBL_MATERIAIS_CME_EMPRESA (CD_ID, CD_MATERIAL, CD_ITEM, CD_EMPRESA) VALUES (11, 7, 1, 1)")
                    Using Tela As New frm_Materiais_CME_Empresa
                        Permitir_Tudo(Tela)
                        ' Item 2 as Localizar shows it.
                        Achar(Of Label)(Tela, "lbl_ID").Text = "12"
                        Achar(Of TextBox)(Tela, "ed_Material").Text = "7"
                        Achar(Of TextBox)(Tela, "ed_Item").Text = "2"
                        Botao(Tela, "btn_Excluir").Enabled = True
                        Chamar(Tela, "Excluir")
                    End Using
                    Itens = Tela_Teste.Linhas("SELECT CD_ID || ':' || CD_ITEM FROM TBL_MATERIAIS_CME_EMPRESA ORDER BY CD_ID")
                Finally
                    Fechar_Banco()
                End Try
            End Sub)
        Assert.Equal({"11:1", "13:2"}, Itens)
    End Sub

End Class
