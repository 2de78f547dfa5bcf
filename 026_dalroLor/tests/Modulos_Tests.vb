' Each test goes through No_Esquema, which points the program's shared connection
' ConexaoBd.CnBanco at a freshly built "modulos" schema, runs the test body, then drops the schema
' and closes the connection. It returns the messages shown meanwhile. Contar counts rows through
' Busca_Campo_Tabela itself, so counts go through the same translated connection. Abrir sets the
' user globals before calling CentraMDIFilho, and its result string records whether the screen was
' shown, whether it was attached to the MDI parent, and its final title.
Imports System.Text.RegularExpressions
Imports dalroLor

''' <summary>
''' The module helpers the screens rest on: Busca_Campo_Tabela, the transaction helpers and the
''' permission rules CentraMDIFilho runs before it opens a screen (Get_Permissao_Usuario, Verifica_Modulo), on the
''' program's connection to a schema of this test. The program writes SQL Server's dialect; the test connection
''' drops the NOLOCK hint, takes dbo for the test's schema and @@IDENTITY for the session's last sequence value.
''' </summary>
Public Class Modulos_Tests

    Private Const Esquema As String = "modulos"

    Private Shared Function Traducao(Sql As String) As String
        ' The hint is removed with its leading space, and DBO. is matched case-insensitively at a
        ' word boundary, so "SELECT * FROM DBO.TBL_TITULOS WITH (NOLOCK)" becomes "SELECT * FROM
        ' TBL_TITULOS".
        Sql = Regex.Replace(Replace(Sql, " WITH (NOLOCK)", ""), "\bDBO\.", "", RegexOptions.IgnoreCase)
        ' SQL Server accepts INSERT without INTO but PostgreSQL does not; the lookahead leaves
        ' "INSERT INTO" untouched, so "INSERT TBL_X VALUES (1)" becomes "INSERT INTO TBL_X VALUES
        ' (1)".
        Sql = Regex.Replace(Sql, "^\s*INSERT\s+(?!INTO\b)", "INSERT INTO ", RegexOptions.IgnoreCase)
        Return Replace(Sql, "@@IDENTITY", "lastval()")
    End Function

    ''' <summary>Runs Acao as the program runs (STA thread, main window without login) over the schema Tabelas builds; gives the messages shown.</summary>
    Private Shared Function No_Esquema(Tabelas As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                ' The translator is installed before any Execute, so the test's own setup SQL in
                ' Tabelas passes through Traducao too.
                Tela_Teste.Traduzir_Comandos(ConexaoBd.CnBanco, AddressOf Traducao)
                Try
                    ' Dropping first lets a schema left behind by an interrupted run not make
                    ' CREATE SCHEMA fail.
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA " & Esquema)
                    ' With DBO. stripped, unqualified table names resolve here, to the test's
                    ' schema.
                    ConexaoBd.CnBanco.Execute("SET search_path TO " & Esquema)
                    ConexaoBd.CnBanco.Execute(Tabelas)
                    Acao()
                Finally
                    ' Runs even when an assertion inside Acao throws; clearing the main window
                    ' leaves the next test starting without one.
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Close()
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
    End Function

    Private Shared Function Contar(Tabela As String, Filtro As String) As Integer
        ' COUNT(*) is passed as the expression read in place of the column QT, and the text result
        ' goes through CInt; COUNT always returns a row, so an empty result never reaches CInt.
        Return CInt(Busca_Campo_Tabela("Contar", "", "QT", Tabela, Filtro, "COUNT(*)", ""))
    End Function

    <Fact>
    Public Sub Busca_Campo_Tabela_le_a_coluna_da_linha_do_filtro_e_sem_linha_ou_valor_da_vazio()
        Dim Mensagens = No_Esquema(
            "CREATE TABLE TBL_ENTIDADES (CD_ENTIDADE INT, DS_ENTIDADE VARCHAR(40), DS_FANTASIA VARCHAR(40)); " &
            "INSERT INTO TBL_ENTIDADES VALUES (1, 'ALFA', 'A'), (2, 'BETA', 'B'), (3, 'GAMA', NULL)",
            Sub()
                Assert.Equal("BETA", Busca_Campo_Tabela("Teste", "", "DS_ENTIDADE", "TBL_ENTIDADES", "CD_ENTIDADE = 2", "", ""))
                ' Two rows match; with ORDER BY ... DESC the first row of the result is read,
                ' giving 3 GAMA.
                Assert.Equal("GAMA", Busca_Campo_Tabela("Teste", "", "DS_ENTIDADE", "TBL_ENTIDADES", "CD_ENTIDADE > 1", "", "ORDER BY CD_ENTIDADE DESC"))
                ' The sixth argument is computed in place of the column: 2 + 3 = 5, returned as
                ' text.
                Assert.Equal("5", Busca_Campo_Tabela("Teste", "", "VL_SOMA", "TBL_ENTIDADES", "CD_ENTIDADE > 1", "SUM(CD_ENTIDADE)", ""))
                ' No matching row and a NULL value (next line) both come back as "" without any
                ' message.
                Assert.Equal("", Busca_Campo_Tabela("Teste", "", "DS_ENTIDADE", "TBL_ENTIDADES", "CD_ENTIDADE = 99", "", ""))
                Assert.Equal("", Busca_Campo_Tabela("Teste", "", "DS_FANTASIA", "TBL_ENTIDADES", "CD_ENTIDADE = 3", "", ""))
            End Sub)
        Assert.Empty(Mensagens)
    End Sub

    <Fact>
    Public Sub Set_Data_Pesquisa_enche_a_tabela_do_DataSet_com_as_linhas_e_os_tipos_da_consulta()
        Dim Mensagens = No_Esquema(
            "CREATE TABLE TBL_TITULOS (CD_TITULO INT, VL_TITULO NUMERIC(10,2), DT_VENCIMENTO DATE); " &
            "INSERT INTO TBL_TITULOS VALUES (1, 10.5, NULL), (2, 20, '2026-01-31'), (3, 5, '2026-02-28')",
            Sub()
                Dim Dados As New DataSet
                Set_Data_Pesquisa("SELECT * FROM DBO.TBL_TITULOS WHERE CD_TITULO > 1 ORDER BY CD_TITULO", Dados, "TBL_TITULOS")
                ' The second call adds to the table the first one filled rather than replacing it,
                ' so row order is 2, 3, then 1.
                Set_Data_Pesquisa("SELECT * FROM DBO.TBL_TITULOS WHERE CD_TITULO = 1", Dados, "TBL_TITULOS")
                Dim Titulos = Dados.Tables("TBL_TITULOS")
                Assert.Equal({2, 3, 1}, Titulos.Rows.Cast(Of DataRow).Select(Function(l) CInt(l("CD_TITULO"))))
                ' 20 + 5 + 10.5 = 35.5.
                Assert.Equal(35.5, CDbl(Titulos.Compute("SUM(VL_TITULO)", "")))
                Assert.Equal(GetType(Date), Titulos.Columns("DT_VENCIMENTO").DataType)
                ' Index 2 is title 1, appended last, whose date is NULL.
                Assert.True(IsDBNull(Titulos.Rows(2)("DT_VENCIMENTO")))
            End Sub)
        Assert.Empty(Mensagens)
    End Sub

    <Fact>
    Public Sub Transacao_finalizada_grava_e_cancelada_desfaz()
        Dim Mensagens = No_Esquema(
            "CREATE TABLE TBL_CAIXA (CD_LANCAMENTO INT)",
            Sub()
                Dim Tela As New Form With {.Name = "frm_Caixa"}
                ' A separate connection sees only committed rows, so it tells committed work from
                ' work still open in the transaction.
                Dim Outra As New ADODB.Connection
                Outra.Open(Tela_Teste.Conexao())
                Try
                    Dim Vistas = Function(Lancamento As Integer) CInt(Outra.Execute("SELECT COUNT(*) AS QT FROM " & Esquema & ".TBL_CAIXA WHERE CD_LANCAMENTO = " & Lancamento).Fields("QT").Value)

                    Assert.True(Transacao_Iniciar(Tela))
                    ConexaoBd.CnBanco.Execute("INSERT INTO TBL_CAIXA VALUES (1)")
                    ' The insert is still uncommitted, so the other connection counts 0.
                    Assert.Equal(0, Vistas(1))
                    Assert.True(Transacao_Finalizar(Tela))
                    ' Cancelling after Finalizar has nothing left to undo; the committed row is
                    ' still counted next.
                    Transacao_Cancelar(Tela)
                    Assert.Equal(1, Vistas(1))

                    Assert.True(Transacao_Iniciar(Tela))
                    ConexaoBd.CnBanco.Execute("INSERT INTO TBL_CAIXA VALUES (2)")
                    ' The program's own connection sees its uncommitted insert.
                    Assert.Equal(1, Contar("TBL_CAIXA", "CD_LANCAMENTO = 2"))
                    Transacao_Cancelar(Tela)
                    Assert.Equal(0, Contar("TBL_CAIXA", "CD_LANCAMENTO = 2"))
                    ' After Cancelar the row is gone on both connections.
                    Assert.Equal(0, Vistas(2))
                Finally
                    Outra.Close()
                End Try
            End Sub)
        Assert.Empty(Mensagens)
    End Sub

    ''' <summary>
    ''' The permission tables as CentraMDIFilho's SQL reads and writes them: screens (TBL_FORMULARIOS), each user's rights per
    ''' screen and the view over both; a new screen gets a row for every user, which Verifica_Modulo grants in full to user 0.
    ''' </summary>
    Private Const Permissoes As String =
        "CREATE FUNCTION GETDATE() RETURNS TIMESTAMP LANGUAGE SQL AS 'SELECT LOCALTIMESTAMP'; " &
        "CREATE TABLE TBL_USUARIOS (CD_CODUSUARIO INT); INSERT INTO TBL_USUARIOS VALUES (0), (5); " &
        "CREATE TABLE TBL_FORMULARIOS (CD_FORMULARIO SERIAL, CD_USUARIO INT, CD_USUARIOAT INT, CD_MODULO INT, DS_FORMULARIO VARCHAR(80), " &
        "DS_NOMEFORM VARCHAR(80), DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP); " &
        "CREATE TABLE TBL_USUARIOS_PERMISSOES (CD_CODUSUARIO INT, CD_FORMULARIO INT, X_ACESSO SMALLINT DEFAULT 0, X_VISUALIZAR SMALLINT DEFAULT 0, " &
        "X_INCLUIR SMALLINT DEFAULT 0, X_ALTERAR SMALLINT DEFAULT 0, X_EXCLUIR SMALLINT DEFAULT 0); " &
        "CREATE VIEW SEL_PESQUISA_PERMISSOES_USUARIOS AS SELECT F.DS_NOMEFORM, F.DS_FORMULARIO, P.* FROM TBL_FORMULARIOS F " &
        "JOIN TBL_USUARIOS_PERMISSOES P ON P.CD_FORMULARIO = F.CD_FORMULARIO; " &
        "CREATE FUNCTION NOVO_FORMULARIO() RETURNS TRIGGER LANGUAGE PLPGSQL AS 'BEGIN INSERT INTO TBL_USUARIOS_PERMISSOES (CD_CODUSUARIO, CD_FORMULARIO) " &
        "SELECT CD_CODUSUARIO, NEW.CD_FORMULARIO FROM TBL_USUARIOS; RETURN NEW; END'; " &
        "CREATE TRIGGER TRG_FORMULARIOS AFTER INSERT ON TBL_FORMULARIOS FOR EACH ROW EXECUTE FUNCTION NOVO_FORMULARIO(); " &
        "INSERT INTO TBL_FORMULARIOS (CD_MODULO, DS_NOMEFORM) VALUES (1, 'frm_Edicao'), (1, 'frm_Leitura'), (1, 'frm_Bloqueada'); " &
        "UPDATE TBL_USUARIOS_PERMISSOES SET X_ACESSO = 1, X_VISUALIZAR = 1, X_ALTERAR = 1 WHERE CD_FORMULARIO = 1; " &
        "UPDATE TBL_USUARIOS_PERMISSOES SET X_ACESSO = 1, X_VISUALIZAR = 1 WHERE CD_FORMULARIO = 2"

    ''' <summary>Opens the screen Nome/Titulo as user Usuario through CentraMDIFilho; gives "shown;in the main window;title".</summary>
    Private Shared Function Abrir(Usuario As Long, Nome As String, Titulo As String, Cod_Modulo As Long) As String
        ' These globals are shared program state, so each call sets all three before
        ' CentraMDIFilho reads them.
        Variaveis.Codigo_Usuario = Usuario
        Variaveis.Cod_Grupo_Usuario = ""
        Variaveis.X_Permissoes_Usuario_por_Filial = False
        ' The parent must be an MDI container and shown for the child to attach; disposing it
        ' afterwards also closes the child.
        Using Pai As New Form With {.IsMdiContainer = True}
            Pai.Show()
            Dim Tela As New Form With {.Name = Nome, .Text = Titulo}
            CentraMDIFilho(Pai, Tela, Cod_Modulo)
            ' The result is read before the Using block ends and disposes the forms.
            Return Tela.Visible & ";" & (Tela.MdiParent Is Pai) & ";" & Tela.Text
        End Using
    End Function

    <Fact>
    Public Sub Tela_cadastrada_abre_somente_leitura_sem_incluir_alterar_excluir_e_recusa_sem_acesso()
        Dim Abertas As New List(Of String)
        Dim Mensagens = No_Esquema(Permissoes,
            Sub()
                ' The rights update in Permissoes filters only by screen, so user 5 has access,
                ' view and change on frm_Edicao and it opens with its title unchanged.
                Abertas.Add(Abrir(5, "frm_Edicao", "Edição", 1))
                ' Access and view without include, change or delete give the " - SOMENTE LEITURA"
                ' suffix.
                Abertas.Add(Abrir(5, "frm_Leitura", "Leitura", 1))
                ' No access: the screen is neither shown nor attached, still gets the suffix, and
                ' this is the only message of the test.
                Abertas.Add(Abrir(5, "frm_Bloqueada", "Bloqueada", 1))
            End Sub)

        Assert.Equal({"True;True;Edição", "True;True;Leitura - SOMENTE LEITURA", "False;False;Bloqueada - SOMENTE LEITURA"}, Abertas.ToArray())
        Assert.Equal({"USUÁRIO SEM PERMISSÃO DE ACESSO A ESSE PROGRAMA."}, Mensagens.ToArray())
    End Sub

    <Fact>
    Public Sub Tela_sem_cadastro_e_cadastrada_com_modulo_e_recusada_sem_modulo()
        Dim Nova As String = "", Ausente As String = "", Cadastro As String = "", Cadastros_Ausente As Integer = -1
        Dim Mensagens = No_Esquema(Permissoes,
            Sub()
                ' frm_Nova is not in TBL_FORMULARIOS; with module 7 it is registered, then opened
                ' by user 0.
                Nova = Abrir(0, "frm_Nova", "Tela Nova", 7)
                Cadastro = Busca_Campo_Tabela("Teste", "", "DS_CADASTRO", "TBL_FORMULARIOS", "DS_NOMEFORM = 'frm_Nova'",
                                              "CD_MODULO || ';' || DS_FORMULARIO || ';' || CD_USUARIO", "")
                Ausente = Abrir(0, "frm_Ausente", "Tela Ausente", 0)
                Cadastros_Ausente = Contar("TBL_FORMULARIOS", "DS_NOMEFORM = 'frm_Ausente'")
            End Sub)

        ' Module 7, the title as description, and user 0 as the registering user.
        Assert.Equal("7;Tela Nova;0", Cadastro)
        Assert.Equal("True;True;Tela Nova", Nova)
        ' Module 0 refuses the unregistered screen and does not register it.
        Assert.Equal("False;False;Tela Ausente", Ausente)
        Assert.Equal(0, Cadastros_Ausente)
        ' Registering frm_Nova shows no message; only the refusal of frm_Ausente does.
        Assert.Equal(1, Mensagens.Count)
        Assert.StartsWith("PROGRAMA NÃO CADASTRADO.", Mensagens(0))
        Assert.Contains("Nome do Programa: frm_Ausente", Mensagens(0))
    End Sub

    ''' <summary>
    ''' User 9 comes after the screens were registered, so no screen has a row of his: opening a registered screen gives
    ''' him its row, without rights (the access screens only update rows), and refuses him; the screen is not registered again.
    ''' </summary>
    <Fact>
    Public Sub Tela_cadastrada_sem_linha_do_usuario_ganha_a_linha_sem_acesso()
        Dim Aberta As String = "", Linhas As Integer = -1, Cadastros As Integer = -1
        ' User 9 is added after the trigger has run for the three screens, so no permission row of
        ' his exists.
        Dim Mensagens = No_Esquema(Permissoes & "; INSERT INTO TBL_USUARIOS VALUES (9)",
            Sub()
                Aberta = Abrir(9, "frm_Edicao", "Edição", 1)
                ' Exactly one row for user 9 on screen 1 with no access, which opening the screen
                ' created.
                Linhas = Contar("TBL_USUARIOS_PERMISSOES", "CD_CODUSUARIO = 9 AND CD_FORMULARIO = 1 AND X_ACESSO = 0")
                ' Still one registration: the screen was found, not registered again.
                Cadastros = Contar("TBL_FORMULARIOS", "DS_NOMEFORM = 'frm_Edicao'")
            End Sub)

        Assert.Equal("False;False;Edição - SOMENTE LEITURA", Aberta)
        Assert.Equal(1, Linhas)
        Assert.Equal(1, Cadastros)
        Assert.Equal({"USUÁRIO SEM PERMISSÃO DE ACESSO A ESSE PROGRAMA."}, Mensagens.ToArray())
    End Sub

End Class
