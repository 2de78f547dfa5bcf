''' <summary>
''' The test database: PostgreSQL through the ODBC DSN that stubs/ADODB/testdb-setup.sh makes (its
''' connection string is in /tmp/db-ready when the setup has run). Each test works in its own schema.
''' </summary>
Friend Module BancoTeste

    Friend Function Abrir(Esquema As String) As ADODB.Connection
        Dim Texto As String = "Provider=MSDASQL.1;DSN=EnterpriseTest;UID=enterprise;PWD=enterprise"
        If IO.File.Exists("/tmp/db-ready") Then Texto = IO.File.ReadAllText("/tmp/db-ready").Trim()

        Dim Cn As New ADODB.Connection
        Cn.Open(Texto)
        Cn.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
        Cn.Execute("CREATE SCHEMA " & Esquema)
        Cn.Execute("SET search_path TO " & Esquema)
        Return Cn
    End Function

    Friend Sub Fechar(Cn As ADODB.Connection, Esquema As String)
        Cn.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
        Cn.Close()
    End Sub

End Module
