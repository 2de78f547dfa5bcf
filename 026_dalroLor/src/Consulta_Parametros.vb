Imports ADODB

''' <summary>
''' Queries of the screens written for the missing forms (frm_Usuarios, frm_Volumetria,
''' frm_ControleEntregaConferencia): the values go as "?" parameters, in order, on CnBanco.
''' </summary>
Friend Module Consulta_Parametros

    Friend Function Executar_Consulta(ByVal Sql As String, ParamArray Valores() As Object) As ADODB.Recordset
        Dim Comando As New ADODB.Command
        Comando.ActiveConnection = ConexaoBd.CnBanco
        Comando.CommandType = CommandTypeEnum.adCmdText
        Comando.CommandText = Sql
        For Each Valor As Object In Valores
            If TypeOf Valor Is Date Then
                Comando.Parameters.Append(Comando.CreateParameter("", DataTypeEnum.adDBTimeStamp, ParameterDirectionEnum.adParamInput, 0, Valor))
            ElseIf TypeOf Valor Is Double OrElse TypeOf Valor Is Decimal OrElse TypeOf Valor Is Single Then
                Comando.Parameters.Append(Comando.CreateParameter("", DataTypeEnum.adDouble, ParameterDirectionEnum.adParamInput, 0, CDbl(Valor)))
            ElseIf TypeOf Valor Is String Then
                Comando.Parameters.Append(Comando.CreateParameter("", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, CStr(Valor).Length), Valor))
            Else
                Comando.Parameters.Append(Comando.CreateParameter("", DataTypeEnum.adBigInt, ParameterDirectionEnum.adParamInput, 0, Valor))
            End If
        Next
        Return Comando.Execute()
    End Function

    ''' <summary>The rows of a recordset as a table, for a grid's DataSource.</summary>
    Friend Function Tabela_Recordset(ByVal Rs As ADODB.Recordset) As DataTable
        Dim Tabela As New DataTable
        For i As Integer = 0 To Rs.Fields.Count - 1
            Tabela.Columns.Add(Rs.Fields(i).Name)
        Next
        Do While Not Rs.EOF
            Dim Linha = Tabela.NewRow()
            For i As Integer = 0 To Rs.Fields.Count - 1
                Linha(i) = Rs.Fields(i).Value
            Next
            Tabela.Rows.Add(Linha)
            Rs.MoveNext()
        Loop
        Rs.Close()
        Return Tabela
    End Function

    ''' <summary>"1;3; 7" gives 1, 3 and 7: the numeric codes of a ';' list, as the filter boxes hold them.</summary>
    Friend Function Codigos_Lista(ByVal Texto As String) As List(Of Long)
        Return (If(Texto, "")).Split(";"c).Select(Function(x) x.Trim()).Where(Function(x) x <> "" AndAlso IsNumeric(x)).Select(Function(x) CLng(x)).ToList()
    End Function

    ''' <summary>"?, ?, ?" for a list of n values of an IN (...).</summary>
    Friend Function Marcadores(ByVal Quantidade As Integer) As String
        Return String.Join(", ", Enumerable.Repeat("?", Quantidade))
    End Function

End Module
