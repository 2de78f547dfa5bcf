Imports System.Data.SqlClient

Partial Public Class frm_Principal

    ''' <summary>The login the login screen returned (its view model's DadosLoginRealizado), integrated in Load.</summary>
    Private _dadosLogin As Mivorio.Empresarial.Entities.Configuracoes.DadosLogin

    ''' <summary>The branch's fiscal printers (PAF-ECF rule of the pre-sale screens).</summary>
    Private _pdvImpressora As Mivorio.Empresarial.Repositorio.PDV.PdvRepositorio

    ''' <summary>
    ''' Clears the logged user's rows of the temporary tables (the TMP_ tables that have CD_USUARIO),
    ''' which the screens fill per user and clear only before their next use. Runs in the
    ''' background on its own ADO.NET connection (connectionAdoNet); True when it went through.
    ''' </summary>
    Private Function LimparTabelasTemporarias() As Boolean
        Try
            Using Conexao As New SqlConnection(connectionAdoNet)
                Conexao.Open()
                Dim Tabelas As New List(Of String)
                Using Consulta As New SqlCommand("SELECT C.TABLE_NAME FROM INFORMATION_SCHEMA.COLUMNS C INNER JOIN INFORMATION_SCHEMA.TABLES T " &
                                                 "ON T.TABLE_SCHEMA = C.TABLE_SCHEMA AND T.TABLE_NAME = C.TABLE_NAME " &
                                                 "WHERE T.TABLE_TYPE = 'BASE TABLE' AND C.TABLE_SCHEMA = 'dbo' AND C.TABLE_NAME LIKE @prefixo AND C.COLUMN_NAME = @coluna", Conexao)
                    Consulta.Parameters.AddWithValue("@prefixo", "TMP[_]%")
                    Consulta.Parameters.AddWithValue("@coluna", "CD_USUARIO")
                    Using Leitor As SqlDataReader = Consulta.ExecuteReader()
                        While Leitor.Read()
                            Tabelas.Add(Leitor.GetString(0))
                        End While
                    End Using
                End Using
                For Each Tabela As String In Tabelas
                    Using Exclusao As New SqlCommand("DELETE FROM dbo.[" & Tabela.Replace("]", "]]") & "] WHERE CD_USUARIO = @usuario", Conexao)
                        Exclusao.Parameters.AddWithValue("@usuario", Codigo_Usuario)
                        Exclusao.ExecuteNonQuery()
                    End Using
                Next
            End Using
            Return True
        Catch
            ' Off the screen's thread, so nothing is shown: the rows stay for the screens' own cleanup.
            Return False
        End Try
    End Function

End Class
