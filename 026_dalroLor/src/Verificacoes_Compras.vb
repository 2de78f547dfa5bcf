Imports System.Data.SqlClient

''' <summary>
''' Checks of the purchase screens (frm_Compras_Ordem_Compra, frm_Requisicao) against the SKC server
''' whose connection the branch's additional data holds (TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS:
''' DS_ENDERECO_SERVIDOR_SKC, NR_PORTA_SKC, DS_BANCO_DADOS_SKC, DS_USUARIO_SKC, DS_SENHA_SKC).
''' </summary>
Public Module Verificacoes_Compras

    ''' <summary>
    ''' Looks the work order (OT) and the control number (AFI) up on the SKC server, each only when
    ''' the account requires it. Returns "N" with the message when a required number is missing or
    ''' not found there, "E" with the message when the server cannot be read, "" when all is found.
    ''' </summary>
    Public Function Consulta_OT_AFI_SKC(ByVal Servidor As String, ByVal Porta As String, ByVal Banco As String,
                                        ByVal Usuario As String, ByVal Senha As String,
                                        ByVal Obriga_OT As Boolean, ByVal Ordem_Trabalho As String,
                                        ByVal Obriga_AFI As Boolean, ByVal Nr_Controle As String,
                                        ByRef Mensagem As String) As String
        Mensagem = ""
        If Not Obriga_OT AndAlso Not Obriga_AFI Then Return ""

        Dim Faltam As New List(Of String)
        Try
            Dim Conexao As New SqlConnectionStringBuilder With {
                .DataSource = If(Trim(Porta) <> "", Servidor & "," & Porta, Servidor),
                .InitialCatalog = Banco, .UserID = Usuario, .Password = Senha}
            Using Cn As New SqlConnection(Conexao.ConnectionString)
                Cn.Open()
                If Obriga_OT AndAlso Not Existe_SKC(Cn, "SELECT COUNT(*) FROM DBO.TBL_ORDEM_TRABALHO WHERE NR_ORDEM_TRABALHO = @numero", Ordem_Trabalho) Then
                    Faltam.Add("Ordem de Trabalho " & Ordem_Trabalho)
                End If
                If Obriga_AFI AndAlso Not Existe_SKC(Cn, "SELECT COUNT(*) FROM DBO.TBL_AFI WHERE NR_CONTROLE = @numero", Nr_Controle) Then
                    Faltam.Add("Número de Controle - AFI " & Nr_Controle)
                End If
            End Using
        Catch ex As Exception
            Mensagem = "Não foi possível verificar AFI/OT no servidor SKC: " & ex.Message
            Return "E"
        End Try

        If Faltam.Count = 0 Then Return ""
        Mensagem = "AFI/OT não localizada no SKC: " & String.Join(", ", Faltam) & "."
        Return "N"
    End Function

    Private Function Existe_SKC(ByVal Cn As SqlConnection, ByVal Sql As String, ByVal Numero As String) As Boolean
        If Trim(Numero) = "" Then Return False
        Using Cmd As New SqlCommand(Sql, Cn)
            Cmd.Parameters.AddWithValue("@numero", Trim(Numero))
            Return CInt(Cmd.ExecuteScalar()) > 0
        End Using
    End Function

End Module
