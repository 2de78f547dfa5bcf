Imports ADODB

Namespace Sistema.ViewModels

    ''' <summary>
    ''' Reads and writes of the import declaration view models on the program's connection (CnBanco),
    ''' with the values as parameters.
    ''' </summary>
    Friend Module DeclaracaoImportacaoGravacao

        ''' <summary>
        ''' Writes one row of the table from its column/value pairs: an INSERT when id is 0, returning the
        ''' new ID, else an UPDATE of the row with that ID, returning id.
        ''' </summary>
        Friend Function Gravar(ByVal tabela As String, ByVal id As Integer, ByVal colunas As Dictionary(Of String, Object)) As Integer
            Dim nomes As List(Of String) = colunas.Keys.ToList()
            Dim valores As List(Of Object) = colunas.Values.ToList()
            If id > 0 Then
                valores.Add(id)
                Executar($"UPDATE DBO.{tabela} SET {String.Join(", ", nomes.Select(Function(c) c & " = ?"))} WHERE ID = ?", valores.ToArray())
                Return id
            End If
            Dim rsConsulta As Recordset = Consultar($"INSERT INTO DBO.{tabela} ({String.Join(", ", nomes)}) VALUES ({String.Join(", ", nomes.Select(Function(c) "?"))}); SELECT CAST(SCOPE_IDENTITY() AS INT) AS ID", valores.ToArray())
            Try
                Return CInt(rsConsulta.Fields("ID").Value)
            Finally
                rsConsulta.Close()
            End Try
        End Function

        ''' <summary>The rows of the query, whose "?" markers take the values in order.</summary>
        Friend Function Consultar(ByVal sql As String, ByVal ParamArray valores() As Object) As Recordset
            Return Comando(sql, valores).Execute()
        End Function

        ''' <summary>Runs the statement, whose "?" markers take the values in order.</summary>
        Friend Sub Executar(ByVal sql As String, ByVal ParamArray valores() As Object)
            Comando(sql, valores).Execute(Options:=ExecuteOptionEnum.adExecuteNoRecords)
        End Sub

        ''' <summary>The field's value; the type's default when it is null.</summary>
        Friend Function Valor(Of T)(ByVal rsConsulta As Recordset, ByVal campo As String) As T
            Dim conteudo As Object = rsConsulta.Fields(campo).Value
            If conteudo Is Nothing OrElse IsDBNull(conteudo) Then Return Nothing
            Return CType(Convert.ChangeType(conteudo, GetType(T)), T)
        End Function

        ''' <summary>A code that is not set (0) is written as NULL.</summary>
        Friend Function Codigo(ByVal cd As Integer) As Object
            Return If(cd > 0, CObj(cd), Nothing)
        End Function

        Private Function Comando(ByVal sql As String, ByVal valores() As Object) As Command
            Dim cmd As New Command With {.ActiveConnection = CnBanco, .CommandText = sql}
            For Each v As Object In valores
                ' A date not set (Date.MinValue) is written as NULL, as it reads back.
                If TypeOf v Is Date AndAlso CDate(v) = Date.MinValue Then v = Nothing
                cmd.Parameters.Append(cmd.CreateParameter("", Tipo(v), ParameterDirectionEnum.adParamInput, 0, If(v, DBNull.Value)))
            Next
            Return cmd
        End Function

        Private Function Tipo(ByVal v As Object) As DataTypeEnum
            Select Case True
                Case TypeOf v Is Integer : Return DataTypeEnum.adInteger
                Case TypeOf v Is Long : Return DataTypeEnum.adBigInt
                Case TypeOf v Is Decimal : Return DataTypeEnum.adDecimal
                Case TypeOf v Is Double : Return DataTypeEnum.adDouble
                Case TypeOf v Is Boolean : Return DataTypeEnum.adBoolean
                Case TypeOf v Is Date : Return DataTypeEnum.adDBTimeStamp
                Case Else : Return DataTypeEnum.adVarWChar
            End Select
        End Function

    End Module

End Namespace
