' Represents one currency quote and loads a currency's quote history from the database.
' ObterCotacoes opens an ADODB recordset on the shared ConexaoBd.CnBanco connection and reads up
' to 300 rows of SEL_FINANCEIRO_MOEDAS_COTACAO for one currency code. It copies each row into a
' fresh MoedaCotacao, replacing database nulls with defaults, and returns the list newest first.
' Errors are reported through Trata_Erros rather than thrown, so callers always get a list,
' possibly empty or partial.
Namespace Financeiro.Moedas
Public Class MoedaCotacao
    Private _Cd_Id As Integer
    Private _Cd_Moeda As Integer
    Private _Dt_Cotacao As Date
    Private _Vl_Cotacao As Decimal
    Private _Cd_Usuario As Integer
    Private _Cd_UsuarioAt As Integer
    Private _Dt_Cadastro As Date
    Private _Dt_Atualizacao As Date
    Private _Cd_Item As Integer
    Private _Ds_Login As String
    Private _Ds_LoginAt As String
    Public Property Cd_Id() As Integer
        Get
            Return _Cd_Id
        End Get
        Set(ByVal value As Integer)
            _Cd_Id = value
        End Set
    End Property
    Public Property Cd_Moeda() As Integer
        Get
            Return _Cd_Moeda
        End Get
        Set(ByVal value As Integer)
            _Cd_Moeda = value
        End Set
    End Property
    Public Property Dt_Cotacao() As Date
        Get
            Return _Dt_Cotacao
        End Get
        Set(ByVal value As Date)
            _Dt_Cotacao = value
        End Set
    End Property
    Public Property Vl_Cotacao() As Decimal
        Get
            Return _Vl_Cotacao
        End Get
        Set(ByVal value As Decimal)
            _Vl_Cotacao = value
        End Set
    End Property
    Public Property Cd_Usuario() As Integer
        Get
            Return _Cd_Usuario
        End Get
        Set(ByVal value As Integer)
            _Cd_Usuario = value
        End Set
    End Property
    Public Property Cd_UsuarioAt() As Integer
        Get
            Return _Cd_UsuarioAt
        End Get
        Set(ByVal value As Integer)
            _Cd_UsuarioAt = value
        End Set
    End Property
    Public Property Dt_Cadastro() As Date
        Get
            Return _Dt_Cadastro
        End Get
        Set(ByVal value As Date)
            _Dt_Cadastro = value
        End Set
    End Property
    Public Property Dt_Atualizacao() As Date
        Get
            Return _Dt_Atualizacao
        End Get
        Set(ByVal value As Date)
            _Dt_Atualizacao = value
        End Set
    End Property
    Public Property Cd_Item() As Integer
        Get
            Return _Cd_Item
        End Get
        Set(ByVal value As Integer)
            _Cd_Item = value
        End Set
    End Property
    Public Property Ds_Login() As String
        Get
            Return _Ds_Login
        End Get
        Set(ByVal value As String)
            _Ds_Login = value
        End Set
    End Property
    Public Property Ds_LoginAt() As String
        Get
            Return _Ds_LoginAt
        End Get
        Set(ByVal value As String)
            _Ds_LoginAt = value
        End Set
    End Property
    ''' <summary>
    ''' Sets defaults: zero codes, a quote value of 1, no logins, and each date from its own
    ''' Busca_DataHora_Servidor(4) call. Because ObterCotacoes creates a new instance per row, these
    ''' calls also run once for every row loaded.
    ''' </summary>
    Public Sub New()
        Cd_Id = 0
        Cd_Moeda = 0
        Dt_Cotacao = Busca_DataHora_Servidor(4)
        Vl_Cotacao = 1
        Cd_Usuario = 0
        Cd_UsuarioAt = 0
        Dt_Cadastro = Busca_DataHora_Servidor(4)
        Dt_Atualizacao = Busca_DataHora_Servidor(4)
        Cd_Item = 0
        Ds_Login = Nothing
        Ds_LoginAt = Nothing
    End Sub
    ''' <summary>
    ''' Returns at most 300 rows, the most recent by DT_COTACAO for the given currency code. The
    ''' list is empty when nothing matches or when the query fails before any row is read.
    ''' </summary>
    Public Shared Function ObterCotacoes(ByVal CodigoMoeda As Integer) As List(Of MoedaCotacao)
        Dim objCotacao As New MoedaCotacao
        Dim lista As New List(Of MoedaCotacao)
        Dim Rst = New ADODB.Recordset
        ' CodigoMoeda is an Integer joined into the SQL text, so only a number is placed in the
        ' WHERE clause.
        Dim StSql As String = "SELECT TOP(300) * FROM SEL_FINANCEIRO_MOEDAS_COTACAO WHERE CD_MOEDA = " & CodigoMoeda & " ORDER BY DT_COTACAO DESC"
        Try
            With Rst
                If .State = 1 Then .Close()
                .ActiveConnection = ConexaoBd.CnBanco
                ' CursorLocation 3 is ADO's client-side cursor (adUseClient), under which
                ' RecordCount gives the real row count that the check below relies on.
                .CursorLocation = 3
                .Open(StSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                If .RecordCount > 0 Then
                    While Not (.EOF)
                        ' Each column is copied only when it is not DBNull. Null integer columns
                        ' become 0, a null VL_COTACAO becomes 0, null DT_CADASTRO and
                        ' DT_ATUALIZACAO become the default Date, and null logins stay Nothing.
                        objCotacao.Cd_Id = If(Not IsDBNull(.Fields("CD_ID").Value), .Fields("CD_ID").Value, 0)
                        objCotacao.Cd_Moeda = If(Not IsDBNull(.Fields("CD_MOEDA").Value), .Fields("CD_MOEDA").Value, 0)
                        objCotacao.Dt_Cotacao = If(Not IsDBNull(.Fields("DT_COTACAO").Value), .Fields("DT_COTACAO").Value, 0)
                        objCotacao.Vl_Cotacao = If(Not IsDBNull(.Fields("VL_COTACAO").Value), .Fields("VL_COTACAO").Value, Nothing)
                        objCotacao.Cd_Usuario = If(Not IsDBNull(.Fields("CD_USUARIO").Value), .Fields("CD_USUARIO").Value, 0)
                        objCotacao.Cd_UsuarioAt = If(Not IsDBNull(.Fields("CD_USUARIOAT").Value), .Fields("CD_USUARIOAT").Value, 0)
                        objCotacao.Dt_Cadastro = If(Not IsDBNull(.Fields("DT_CADASTRO").Value), .Fields("DT_CADASTRO").Value, Nothing)
                        objCotacao.Dt_Atualizacao = If(Not IsDBNull(.Fields("DT_ATUALIZACAO").Value), .Fields("DT_ATUALIZACAO").Value, Nothing)
                        objCotacao.Cd_Item = If(Not IsDBNull(.Fields("CD_ITEM").Value), .Fields("CD_ITEM").Value, 0)
                        objCotacao.Ds_Login = If(Not IsDBNull(.Fields("DS_LOGIN").Value), .Fields("DS_LOGIN").Value, Nothing)
                        objCotacao.Ds_LoginAt = If(Not IsDBNull(.Fields("DS_LOGINAT").Value), .Fields("DS_LOGINAT").Value, Nothing)
                        lista.Add(objCotacao)
                        ' A fresh instance must replace the one just added. Otherwise every list
                        ' entry would be the same object, holding the last row's values.
                        objCotacao = New MoedaCotacao
                        .MoveNext()
                    End While
                End If
            End With
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(True)
            ' The exception's own stack trace, with file information, supplies the line number of
            ' its top frame.
            st = New System.Diagnostics.StackTrace(ex, True)
            ' That line number goes to Trata_Erros together with the message, the current method
            ' name and the class name. Nothing is rethrown, so rows added before the failure are
            ' still returned.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name & vbNewLine & "Linha: " & st.GetFrame(0).GetFileLineNumber().ToString, GetType(MoedaCotacao).Name, Nothing)
        Finally
            ' Closes the recordset whether the read succeeded or failed.
            If Rst.State = 1 Then Rst.Close()
        End Try
        ' The query already orders by date descending, and this sorts the list again.
        ' OrderByDescending is stable, so rows with equal dates keep the order the query returned.
        Return lista.OrderByDescending(Function(c) c.Dt_Cotacao).ToList
    End Function
End Class
End Namespace
