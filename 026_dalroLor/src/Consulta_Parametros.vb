Imports ADODB

''' <summary>
''' Queries of the screens written for the missing forms (frm_Usuarios, frm_Volumetria,
''' frm_ControleEntregaConferencia): the values go as "?" parameters, in order, on CnBanco.
''' Fechar_Recordset closes, for every screen, a recordset left open by an early exit or an error.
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

    ''' <summary>Closes a recordset that is open; one never opened, or already closed, is left as it is.</summary>
    Friend Sub Fechar_Recordset(ByVal Rs As ADODB.Recordset)
        If Rs IsNot Nothing AndAlso (Rs.State And ObjectStateEnum.adStateOpen) <> 0 Then Rs.Close()
    End Sub

    ''' <summary>The rows of a recordset as a table, for a grid's DataSource.</summary>
    Friend Function Tabela_Recordset(ByVal Rs As ADODB.Recordset) As DataTable
        Dim Dados As New DataSet
        Preencher_DataSet(Dados, Rs, "Tabela")
        Rs.Close()
        Return Dados.Tables("Tabela")
    End Function

    ''' <summary>
    ''' What OleDbDataAdapter.Fill(DataSet, recordset, table) does with ADO's own COM recordset, which the ADODB
    ''' stand-in is not (and which Mono's OleDb can't read): the rows from the current one to the end go into the
    ''' table of that name, added when missing, each new column typed as its first value.
    ''' </summary>
    Friend Sub Preencher_DataSet(ByVal Dados As DataSet, ByVal Rs As ADODB.Recordset, ByVal Nome_Tabela As String)
        Dim Tabela As DataTable = If(Dados.Tables(Nome_Tabela), Dados.Tables.Add(Nome_Tabela))
        If Rs.State = 0 Then Exit Sub
        Dim Linhas As New List(Of Object())
        Do While Not Rs.EOF
            Dim Valores(Rs.Fields.Count - 1) As Object
            For i As Integer = 0 To Rs.Fields.Count - 1
                Valores(i) = If(Rs.Fields(i).Value, DBNull.Value)
            Next
            Linhas.Add(Valores)
            Rs.MoveNext()
        Loop
        For i As Integer = 0 To Rs.Fields.Count - 1
            If Tabela.Columns.Contains(Rs.Fields(i).Name) Then Continue For
            Dim Coluna As Integer = i
            Dim Valor As Object = Linhas.Select(Function(l) l(Coluna)).FirstOrDefault(Function(v) v IsNot DBNull.Value)
            Tabela.Columns.Add(Rs.Fields(i).Name, If(Valor Is Nothing, GetType(String), Valor.GetType()))
        Next
        For Each Valores In Linhas
            Dim Linha = Tabela.NewRow()
            For i As Integer = 0 To Rs.Fields.Count - 1
                Linha(Rs.Fields(i).Name) = Valores(i)
            Next
            Tabela.Rows.Add(Linha)
        Next
    End Sub

    ''' <summary>"1;3; 7" gives 1, 3 and 7: the numeric codes of a ';' list, as the filter boxes hold them.</summary>
    Friend Function Codigos_Lista(ByVal Texto As String) As List(Of Long)
        Return (If(Texto, "")).Split(";"c).Select(Function(x) x.Trim()).Where(Function(x) x <> "" AndAlso IsNumeric(x)).Select(Function(x) CLng(x)).ToList()
    End Function

    ''' <summary>"?, ?, ?" for a list of n values of an IN (...).</summary>
    Friend Function Marcadores(ByVal Quantidade As Integer) As String
        Return String.Join(", ", Enumerable.Repeat("?", Quantidade))
    End Function

End Module
