Imports System.Text.RegularExpressions
Imports dalroLor

''' <summary>
''' The firearm registrations (armamento, weapon types) as a user drives them, on a schema of
''' this test in the PostgreSQL test database, for user 1 with every right on the screen. SQL Server's dialect is
''' translated: DBO., WITH (NOLOCK), CAST(... AS datetime). These screens match their fields to the columns by the
''' column names as SQL Server gives them (upper case): the registration tables' columns are made quoted in upper
''' case, and each command names them so.
''' </summary>
Public Class Armamentos_Cadastros_Tests

    Private Const Colunas As String = "CD_CODIGO|CD_CLASSIFICACAO|DS_DESCRICAO|X_USA_CONTROLE_ARMAMENTO|CD_USUARIO|CD_USUARIOAT|DT_CADASTRO|DT_ATUALIZACAO"

    Private Shared Function Traducao(Sql As String) As String
        Sql = Regex.Replace(Tela_Teste.Sem_Dialeto(Sql), "\bas datetime\b", "AS TIMESTAMP", RegexOptions.IgnoreCase)
        Return Regex.Replace(Sql, "(?<![""\w])(" & Colunas & ")(?![""\w])", Function(m) """" & m.Value.ToUpperInvariant() & """", RegexOptions.IgnoreCase)
    End Function

    ''' <summary>
    ''' The user's rights on screen Tela (-1, Visual Basic's True: the test connection gives booleans as text, on which
    ''' the screens' Not goes wrong), the users named in the status bar, and Tabelas.
    ''' </summary>
    Private Shared Function Esquema(Tela As String, Tabelas As String) As String
        Return "CREATE TABLE SEL_PESQUISA_PERMISSOES_USUARIOS (DS_NOMEFORM VARCHAR(60), CD_CODUSUARIO INT, X_ACESSO INT, X_INCLUIR INT, X_ALTERAR INT, X_EXCLUIR INT); " &
               "INSERT INTO SEL_PESQUISA_PERMISSOES_USUARIOS VALUES ('" & Tela & "', 1, -1, -1, -1, -1); " &
               "CREATE TABLE TBL_USUARIOS (CD_CODUSUARIO INT, DS_USUARIO VARCHAR(30)); INSERT INTO TBL_USUARIOS VALUES (1, 'OPERADOR'); " & Tabelas
    End Function

    Private Shared Sub Preparar_Usuario()
        Variaveis.Cod_Grupo_Usuario = ""
        Variaveis.X_Permissoes_Usuario_por_Filial = False
    End Sub

    ''' <summary>Runs Acao with the search shortcut on F4 (unset, every shortcut is 0).</summary>
    Private Shared Sub Com_Atalhos(Acao As Action)
        Dim Pesquisar = Variaveis.Cd_Pesquisar
        Variaveis.Cd_Pesquisar = Keys.F4
        Try
            Acao()
        Finally
            Variaveis.Cd_Pesquisar = Pesquisar
        End Try
    End Sub

    ''' <summary>Weapon type 3 on screen, the search opened and closed without a pick: type 3 stays on screen.</summary>
    <Fact>
    Public Sub Tipo_de_armamento_segue_na_tela_quando_a_pesquisa_fecha_sem_escolha()
        Dim Codigo As String = "", Descricao As String = ""
        Tela_Teste.Na_Filial("tipo_armamento",
            Esquema("frmTipoArmamento",
                    "CREATE TABLE TBL_TIPO_ARMAMENTO (CD_CODIGO INT, CD_CLASSIFICACAO INT, DS_DESCRICAO VARCHAR(60), X_USA_CONTROLE_ARMAMENTO INT, " &
                    "CD_USUARIO INT, DT_CADASTRO TIMESTAMP, CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP); " &
                    "INSERT INTO TBL_TIPO_ARMAMENTO VALUES (3, 0, 'PISTOLA', 1, 1, '2026-03-01', 1, '2026-03-01')"),
            AddressOf Traducao,
            Sub()
                Preparar_Usuario()
                Com_Atalhos(
                    Sub()
                        Using Tela As New frmTipoArmamento
                            Tela.Show()
                            Tela_Teste.Sair_Do_Campo(Tela_Teste.Achar(Of TextBox)(Tela, "txtCodigo"), "3")
                            Tela_Teste.Levantar(Tela, "OnKeyDown", New KeyEventArgs(Keys.F4))
                            Codigo = Tela_Teste.Achar(Of TextBox)(Tela, "txtCodigo").Text
                            Descricao = Tela_Teste.Achar(Of TextBox)(Tela, "txtDescricao").Text
                        End Using
                    End Sub)
            End Sub)
        Assert.Equal("3 PISTOLA", Codigo & " " & Descricao)
    End Sub

    ''' <summary>A code with a letter typed into the armamento's code field after the screen opens: no cast error.</summary>
    <Fact>
    Public Sub Codigo_de_armamento_com_letra_nao_derruba_a_tela()
        Dim Codigo As String = Nothing
        Tela_Teste.Na_Filial("armamento",
            Esquema("frmArmamento",
                    "CREATE TABLE TBL_ARMAMENTO (CD_CODIGO INT, CD_PRODUTO INT, CD_MODELO INT, CD_MEDIDA INT, CD_CALIBRE INT, NR_CAPACIDADE INT, " &
                    "CD_USUARIO INT, DT_CADASTRO TIMESTAMP, CD_USUARIOAT INT, DT_ATUALIZACAO TIMESTAMP)"),
            AddressOf Traducao,
            Sub()
                Preparar_Usuario()
                Using Tela As New frmArmamento
                    Tela.Show()
                    Tela_Teste.Sair_Do_Campo(Tela_Teste.Achar(Of TextBox)(Tela, "txtCodigo"), "1A")
                    Codigo = Tela_Teste.Achar(Of TextBox)(Tela, "txtCodigo").Text
                End Using
            End Sub)
        Assert.Equal("", Codigo)
    End Sub

End Class
