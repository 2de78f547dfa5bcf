Imports System.IO

''' <summary>
''' A fresh PostgreSQL database for one test class, reached like the program's own connection:
''' through the ADODB stand-in's ODBC path, with the connection string that /tmp/db-ready holds.
''' It holds only the tables and views the tested jobs read and write, and is dropped at the end.
''' </summary>
Public NotInheritable Class Banco_Teste
    Implements IDisposable

    Public Const Arquivo_Conexao As String = "/tmp/db-ready"

    Public ReadOnly Cn As New ADODB.Connection
    Private ReadOnly Admin As New ADODB.Connection
    Private ReadOnly Nome As String = "external_" & Guid.NewGuid().ToString("N").Substring(0, 12)

    Public Sub New()
        If Not File.Exists(Arquivo_Conexao) Then Exit Sub
        Dim Cnn As String = File.ReadAllText(Arquivo_Conexao).Trim()
        Admin.Open(Cnn)
        Admin.Execute("CREATE DATABASE " & Nome)
        ' The code names some tables without the DBO prefix, as SQL Server's default schema allows.
        Admin.Execute("ALTER DATABASE " & Nome & " SET search_path TO dbo, public")
        Cn.Open(Cnn & ";Database=" & Nome)
        Cn.Execute("CREATE SCHEMA dbo")
        Cn.Execute("CREATE TABLE dbo.TBL_FORMULARIOS (CD_FORMULARIO SERIAL PRIMARY KEY, CD_USUARIO INTEGER, CD_USUARIOAT INTEGER, CD_MODULO INTEGER, " &
                   "DS_FORMULARIO VARCHAR(100), DS_NOMEFORM VARCHAR(100) NOT NULL, DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP)")
        Cn.Execute("CREATE TABLE dbo.TBL_USUARIOS_PERMISSOES (CD_CODUSUARIO INTEGER NOT NULL, CD_FORMULARIO INTEGER NOT NULL REFERENCES dbo.TBL_FORMULARIOS, " &
                   "X_ACESSO INTEGER NOT NULL DEFAULT 0, X_VISUALIZAR INTEGER NOT NULL DEFAULT 0, X_EXCLUIR INTEGER NOT NULL DEFAULT 0, " &
                   "X_ALTERAR INTEGER NOT NULL DEFAULT 0, X_INCLUIR INTEGER NOT NULL DEFAULT 0, X_HABILITA_CAMPOS INTEGER NOT NULL DEFAULT 0, " &
                   "PRIMARY KEY (CD_CODUSUARIO, CD_FORMULARIO))")
        Cn.Execute("CREATE VIEW dbo.SEL_PESQUISA_PERMISSOES_USUARIOS AS SELECT P.*, F.DS_NOMEFORM, F.DS_FORMULARIO " &
                   "FROM dbo.TBL_USUARIOS_PERMISSOES P JOIN dbo.TBL_FORMULARIOS F ON F.CD_FORMULARIO = P.CD_FORMULARIO")
        Cn.Execute("CREATE TABLE dbo.TBL_USUARIOS_GRUPO_PERMISSOES (CD_GRUPO INTEGER NOT NULL, CD_FORMULARIO INTEGER NOT NULL REFERENCES dbo.TBL_FORMULARIOS, " &
                   "X_ACESSO INTEGER NOT NULL DEFAULT 0, X_VISUALIZAR INTEGER NOT NULL DEFAULT 0, X_EXCLUIR INTEGER NOT NULL DEFAULT 0, " &
                   "X_ALTERAR INTEGER NOT NULL DEFAULT 0, X_INCLUIR INTEGER NOT NULL DEFAULT 0, X_HABILITA_CAMPOS INTEGER NOT NULL DEFAULT 0, " &
                   "PRIMARY KEY (CD_GRUPO, CD_FORMULARIO))")
        Cn.Execute("CREATE VIEW dbo.SEL_PESQUISA_PERMISSOES_USUARIOS_GRUPO AS SELECT P.*, F.DS_NOMEFORM, F.DS_FORMULARIO " &
                   "FROM dbo.TBL_USUARIOS_GRUPO_PERMISSOES P JOIN dbo.TBL_FORMULARIOS F ON F.CD_FORMULARIO = P.CD_FORMULARIO")
        Cn.Execute("CREATE TABLE dbo.TBL_TECLAS_USUARIO (CD_USUARIO INTEGER PRIMARY KEY, CD_NOVO INTEGER, CD_EDITAR INTEGER, CD_EXCLUIR INTEGER, " &
                   "CD_PESQUISAR INTEGER, CD_IMPRIMIR INTEGER, CD_SALVAR INTEGER, CD_CANCELAR INTEGER, CD_AJUDA INTEGER, CD_INFOTAB INTEGER, " &
                   "CD_SAIR INTEGER, CD_CAMPO_PESQ INTEGER)")
        ' X_VISIVEL is a bit on SQL Server, which ADO reads as a Boolean; a one-character text takes the
        ' code's 1 and 0 alike and reads back as "1", which the code's "= True" also accepts.
        Dim Colunas = "CD_CODUSUARIO INTEGER, CD_INDICE_COLUNA INTEGER, DS_FORM_PESQUISA VARCHAR(100), DS_COLUNA VARCHAR(100), " &
                      "DS_COLUNA_DATA_PROPERTY VARCHAR(100), X_VISIVEL VARCHAR(1), NR_COLUNAS INTEGER, DS_COLUNA_HEADER VARCHAR(100)"
        Cn.Execute("CREATE TABLE dbo.TBL_CONFIGURACOES_GRID (" & Colunas & ", DS_NOME_GRID VARCHAR(100))")
        Cn.Execute("CREATE TABLE dbo.TBL_CONFIGURACOES_PESQUISAS (" & Colunas & ")")
    End Sub

    ''' <summary>The first value of a query, for the tests' own checks.</summary>
    Public Function Valor(Sql As String) As Object
        Dim Rs = Cn.Execute(Sql)
        Return If(Rs.EOF, Nothing, Rs.Fields(0).Value)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Admin.State <> ADODB.ObjectStateEnum.adStateOpen Then Exit Sub
        If Cn.State = ADODB.ObjectStateEnum.adStateOpen Then Cn.Close()
        Admin.Execute("DROP DATABASE IF EXISTS " & Nome & " WITH (FORCE)")
        Admin.Close()
    End Sub
End Class

''' <summary>A test that needs the local database; skipped where /tmp/db-ready is absent.</summary>
Public NotInheritable Class FactBancoAttribute
    Inherits FactAttribute

    Public Sub New()
        If Not File.Exists(Banco_Teste.Arquivo_Conexao) Then Skip = "No test database: " & Banco_Teste.Arquivo_Conexao & " is absent."
    End Sub
End Class

''' <summary>A theory that needs the local database; skipped where /tmp/db-ready is absent.</summary>
Public NotInheritable Class TheoryBancoAttribute
    Inherits TheoryAttribute

    Public Sub New()
        If Not File.Exists(Banco_Teste.Arquivo_Conexao) Then Skip = "No test database: " & Banco_Teste.Arquivo_Conexao & " is absent."
    End Sub
End Class
