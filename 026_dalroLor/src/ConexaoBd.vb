''' <summary>
''' Keeps the application's ADO connections and connection settings as shared module-level state. It
''' opens the tax connection through an ODBC data source and builds an SqlClient-style connection
''' string. ConexaoEmpresarial reads Endereco_Conexao, DataBase, User_DB and Senha_DB each time it
''' is called, so those fields must be set first.
''' </summary>
Public Module ConexaoBd
  Public CnBanco As New ADODB.Connection
  Public CnBanco_Log As New ADODB.Connection
  Public CnBanco_CRM As New ADODB.Connection
  Public CnBanco_Mivorio_Tributario As New ADODB.Connection
  Public Endereco_Conexao As String
  Public DataBase As String
  Public User_DB As String
  Public Senha_DB As String
  Public Const DB_STATE_OPEN As Integer = &H1
  Public NomeConexaoSelecionada As String
    Public connectionCrystal As String
    '** Cadeia de conexão ADO.NET (SqlClient) ao mesmo banco (IntegracaoLogin.AtualizarReflexaoConnectionString)
    Public connectionAdoNet As String

    Public Sub Conexao_Mivorio_Tributario(ByVal Conexao As String)
        Try

            Dim strProvider As String
            ' The argument is used as an ODBC data source name under the MSDASQL provider. For
            ' example, "X" yields "...Data Source= X".
            strProvider = String.Format("Provider=MSDASQL.1;Persist Security Info=False;Data Source= {0}", Conexao)

            With CnBanco_Mivorio_Tributario
                .ConnectionTimeout = 60
                .ConnectionString = strProvider
                .Open()
            End With

            strProvider = String.Empty

            ' The status bar is updated only after Open succeeds.
            frm_Principal.st_Status.Text = "Conexão Mivorio Tributário Ok."

        Catch ex As Exception
            ' On any failure, the user sees a fixed message and the exception goes to
            ' Procedures.ShowDialogException with the current method name. The status text is left
            ' unchanged.
            MsgBox("Erro na Conexão Mivorio Tributário.", MsgBoxStyle.Information, My.Application.Info.Title)
            Procedures.ShowDialogException(ex, System.Reflection.MethodBase.GetCurrentMethod.Name, "ConexaoBd")
        End Try
    End Sub

    Public Function ConexaoEmpresarial() As String
        ' The four fields are inserted in order into data source, initial catalog, user id and
        ' password. Multiple active result sets are enabled.
        Return String.Format("data source={0};initial catalog={1};persist security info=True;user id={2};password={3};MultipleActiveResultSets=True;App=EntityFramework", Endereco_Conexao, DataBase, User_DB, Senha_DB)
    End Function
End Module
