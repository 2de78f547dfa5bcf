' Drives frmPrincipal's start against PostgreSQL, through an ODBC connection string that is either
' the default below or the one written in a ready file. The constructor recreates a schema, points
' the session at it, creates the three PDV tables and puts the connection in Variaveis.CnBanco,
' the shared slot the form reads. Private form methods are reached by reflection through Chamar.
' Dispose deletes the configuration files written beside the exe, reopens the connection if the
' form closed it, and drops the schema.
Imports System.IO
Imports System.Reflection
Imports nMivorioPDVPAFValidacoes

''' <summary>
''' frmPrincipal's start: the configuration it reads beside the exe, the pending messages it shows
''' and its exit when nothing is pending. The database is PostgreSQL through the ODBC DSN of
''' stubs/ADODB/testdb-setup.sh (connection string in /tmp/db-ready), in a schema of its own.
''' </summary>
Public Class PrincipalTests
    Implements IDisposable

    Private Const Esquema As String = "pafvalidacoes_testes"
    Private ReadOnly _pasta As String = My.Application.Info.DirectoryPath
    Private ReadOnly _cn As ADODB.Connection
    ''' <summary>
    ''' Files the tests write into the exe folder; Dispose deletes all three, whether or not a test
    ''' wrote them.
    ''' </summary>
    Private ReadOnly _arquivos As String() = {"configuracao_inicial.xml", "conexao.xml", "ConfigECF.txt"}

    Public Sub New()
        Dim Texto As String = "Provider=MSDASQL.1;DSN=EnterpriseTest;UID=enterprise;PWD=enterprise"
        If File.Exists("/tmp/db-ready") Then Texto = File.ReadAllText("/tmp/db-ready").Trim()
        _cn = New ADODB.Connection
        _cn.Open(Texto)
        ' Dropping first keeps a schema left by an aborted run from making CREATE fail.
        _cn.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
        _cn.Execute("CREATE SCHEMA " & Esquema)
        ' search_path applies to this session only, so the unqualified table names used by the
        ' tests and the form resolve here while this connection stays open.
        _cn.Execute("SET search_path TO " & Esquema)
        _cn.Execute("CREATE TABLE TBL_PDV_IMPRESSORAS (CD_IMPRESSORA INT PRIMARY KEY, NR_SERIE VARCHAR(30), CD_EMPRESA INT, CD_FILIAL INT)")
        _cn.Execute("CREATE TABLE TBL_PDV (CD_PDV INT PRIMARY KEY, CD_IMPRESSORA INT, CD_EMPRESA INT, CD_FILIAL INT, DT_CUPOM_FISCAL TIMESTAMP, CD_REDUCAO_Z INT)")
        _cn.Execute("CREATE TABLE TBL_MATERIAIS_ESTOQUE (CD_MATERIAL INT, CD_EMPRESA INT, CD_FILIAL INT, NR_ESTOQUE_DISPONIVEL NUMERIC(15,4))")
        Variaveis.CnBanco = _cn
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each Nome In _arquivos
            File.Delete(Path.Combine(_pasta, Nome))
        Next
        ' State 0 means closed in ADODB; Open with no arguments reuses the stored connection
        ' string, and the DROP names the schema, so it works without search_path.
        If _cn.State = 0 Then _cn.Open()
        _cn.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
        _cn.Close()
    End Sub

    ''' <summary>
    ''' Writes the password in its encrypted form, as conexao.xml holds it; the test expects the
    ''' form to turn it back into plain text.
    ''' </summary>
    Private Shared Function Cifrado(Texto As String) As String
        Return New jalneMex.Cryptografia().clsCrypto(Texto, True)
    End Function

    ''' <summary>
    ''' NonPublic with Instance finds the form's private methods; Invoke wraps their exceptions in
    ''' TargetInvocationException, which ThrowsAny accepts.
    ''' </summary>
    Private Shared Function Chamar(Tela As frmPrincipal, Metodo As String, ParamArray Argumentos() As Object) As Object
        Return GetType(frmPrincipal).GetMethod(Metodo, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Tela, Argumentos)
    End Function

    <Fact>
    Public Sub Configuration_gives_company_branch_and_the_decrypted_login()
        File.WriteAllText(Path.Combine(_pasta, "configuracao_inicial.xml"),
            "<config_padrao><empresa>7</empresa><filial>8</filial></config_padrao>")
        ' /config/UConexao is read from the same document, so it picks no connection name here. The
        ' server entry ends the string with a short Connect Timeout, so the failed open is quick.
        File.WriteAllText(Path.Combine(_pasta, "conexao.xml"),
            "<conexoes><conection_><servidor>127.0.0.1,1;Connect Timeout=1</servidor><banco>ERP</banco><usuario>caixa</usuario>" &
            "<senha>" & Cifrado("s3gr3d0") & "</senha></conection_></conexoes>")
        ' A fresh, unopened connection takes the connection string ConectarBD builds, so _cn stays
        ' free for Dispose.
        Variaveis.CnBanco = New ADODB.Connection

        Using Tela As New frmPrincipal
            ' No SQL Server answers at 127.0.0.1,1, so only the open fails.
            Assert.ThrowsAny(Of Exception)(Sub() Chamar(Tela, "ConectarBD"))
        End Using

        ' Company and branch come from configuracao_inicial.xml, and the login is decrypted from
        ' conexao.xml.
        Assert.Equal(7, Variaveis.CodEmpresa)
        Assert.Equal(8, Variaveis.CodFilial)
        Assert.Equal("caixa", Variaveis.User_DB)
        Assert.Equal("s3gr3d0", Variaveis.Senha_DB)
        ' The form writes spaces around = for the catalog and the source, but not for Password.
        Assert.Contains("Password=s3gr3d0;", Variaveis.CnBanco.ConnectionString)
        Assert.Contains("Initial Catalog = ERP", Variaveis.CnBanco.ConnectionString)
        Assert.Contains("Data Source = 127.0.0.1,1;", Variaveis.CnBanco.ConnectionString)
    End Sub

    <Fact>
    Public Sub Pending_stock_is_shown_and_the_window_stays()
        ' One negative product in company 1, branch 1, which the form's start is expected to
        ' count, in the singular.
        _cn.Execute("INSERT INTO TBL_MATERIAIS_ESTOQUE VALUES (10, 1, 1, -2)")

        Using Tela As New frmPrincipal
            Tela.Show()

            Assert.True(Tela.Visible)
            Assert.Contains("1 produto está com estoque negativo", Tela.lblMensagem.Text)
            ' No ECF row exists, so no Z reduction line is expected.
            Assert.DoesNotContain("Redução Z", Tela.lblMensagem.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Pending_Z_reduction_of_the_connected_ECF_is_shown_above_the_stock()
        _cn.Execute("INSERT INTO TBL_PDV_IMPRESSORAS VALUES (1, 'BE0001', 1, 1)")
        _cn.Execute("INSERT INTO TBL_PDV VALUES (1, 1, 1, 1, CURRENT_DATE - 1, NULL)")
        _cn.Execute("INSERT INTO TBL_MATERIAIS_ESTOQUE VALUES (10, 1, 1, -2), (11, 1, 1, -3)")

        Using Tela As New frmPrincipal
            Dim Conexao As New jalneMex.Conexao With {.CnBanco_Principal = _cn, .Codigo_Empresa_Principal = 1, .Codigo_Filial_Principal = 1}
            ' MontarMensagem is called directly with its own Conexao and serial, so ECF BE0001 is
            ' checked without reading any configuration.
            Chamar(Tela, "MontarMensagem", Conexao, "BE0001")

            Dim Texto As String = Tela.lblMensagem.Text
            Assert.StartsWith("Redução Z pendente no ECF BE0001", Texto)
            ' The Z reduction text must come before the stock text.
            Assert.True(Texto.IndexOf("Redução Z") < Texto.IndexOf("2 produtos estão com estoque negativo"))
        End Using
    End Sub

    <Fact>
    Public Sub Nothing_pending_closes_the_program_at_once()
        ' The only negative stock is in company 2, so nothing is pending and the form is expected
        ' to close during Show.
        _cn.Execute("INSERT INTO TBL_MATERIAIS_ESTOQUE VALUES (10, 1, 1, 0), (11, 2, 1, -5)")

        Dim Tela As New frmPrincipal
        Tela.Show()

        Assert.False(Tela.Visible)
        Assert.Equal("", Tela.lblMensagem.Text.Trim())
        ' Closing the window also closed and dropped the connection.
        Assert.Null(Variaveis.CnBanco)
        Assert.Equal(0, _cn.State)
    End Sub

End Class
