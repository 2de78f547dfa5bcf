Imports ADODB

''' <summary>
''' Database and input helpers of this library. Queries run on Variaveis.CnBanco, the host's
''' connection.
''' </summary>
Public Module Funcoes

    ''' <summary>
    ''' Value of column Chave in the first row of Tabela matching Filtro, as text; "" when no row
    ''' matches or the value is NULL.
    ''' </summary>
    Public Function Busca_Campo_Tabela(ByVal Formulario As String, ByVal Chave As String, ByVal Tabela As String, ByVal Filtro As String, Optional ByVal Ds_Status_Bar As String = "") As String
        Try
            If Len(Tabela) = 0 Then Return ""
            If Ds_Status_Bar <> "" Then st_Status.Text = Ds_Status_Bar

            Dim ds As New Recordset
            ds.ActiveConnection = CnBanco
            ds.CursorLocation = CursorLocationEnum.adUseClient
            ds.Open("SELECT " & Chave & " FROM " & Tabela & IIf(Filtro <> "", " WHERE " & Filtro, ""), , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

            Dim st_Campo As String = ""
            If ds.RecordCount > 0 AndAlso Not IsDBNull(ds.Fields(Chave).Value) Then st_Campo = ds.Fields(Chave).Value
            ds.Close()
            Return st_Campo
        Catch ex As Exception
            Trata_Erros(ex.Message & Mensagem_e_Funcao & Reflection.MethodBase.GetCurrentMethod().Name, Formulario)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' The database server's clock: 1 date, 2 hour:minute, 3 time with seconds, 4 date and time.
    ''' </summary>
    Public Function Busca_DataHora_Servidor(ByVal Comando As Byte) As Date
        Try
            Dim rs As Recordset = CnBanco.Execute("SELECT CURRENT_TIMESTAMP AS DT_SERVIDOR")
            Dim Agora As Date = CDate(rs.Fields("DT_SERVIDOR").Value)
            rs.Close()
            Select Case Comando
                Case 1 : Return Agora.Date
                Case 2 : Return Date.MinValue.Add(New TimeSpan(Agora.Hour, Agora.Minute, 0))
                Case 3 : Return Date.MinValue.Add(Agora.TimeOfDay)
                Case Else : Return Agora
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & Mensagem_e_Funcao & Reflection.MethodBase.GetCurrentMethod().Name, "")
        End Try
    End Function

    ''' <summary>
    ''' Digits, backspace and Esc pass; any other key becomes 0 (dropped).
    ''' </summary>
    Public Function Numeros(ByVal Codigo As Integer) As Integer
        If Codigo = 8 OrElse Codigo = 27 OrElse (Codigo >= 48 AndAlso Codigo <= 57) Then Return Codigo
        Return 0
    End Function

    ''' <summary>
    ''' As Numeros, and the semicolon passes too.
    ''' </summary>
    Public Function NumerosP(ByVal Codigo As Integer) As Integer
        If Codigo = 59 Then Return Codigo
        Return Numeros(Codigo)
    End Function

    ''' <summary>
    ''' The key in upper case; a quote (and a comma when asked) is dropped.
    ''' </summary>
    Public Function Letras(ByVal Texto As Char, Optional ByVal X_Remove_Virgula As Boolean = False) As String
        If Texto = "'"c OrElse (X_Remove_Virgula AndAlso Texto = ","c) Then Return ""
        Return Char.ToUpper(Texto)
    End Function

    ''' <summary>
    ''' Completes a typed date (ddMM, ddMMyy, ddMMyyyy or dd/MM/yyyy) into dd/MM/yyyy in the field.
    ''' Returns False, with the error beside the field, when it is no date.
    ''' </summary>
    Public Function Format_Data(ByVal CP_Data As Control, ByVal Data As String) As Boolean
        Try
            Select Case Len(Data)
                Case 4
                    Data = Mid(Data, 1, 2) & "/" & Mid(Data, 3, 2) & "/" & Year(Now)
                Case 6
                    Data = Mid(Data, 1, 2) & "/" & Mid(Data, 3, 2) & "/" & Mid(Data, 5, 2)
                Case 8
                    If Not (Mid(Data, 3, 1) = "/" AndAlso Mid(Data, 6, 1) = "/") Then
                        Data = Left(Data, 2) & "/" & Mid(Data, 3, 2) & "/" & Right(Data, 4)
                    End If
                Case 10
                Case Else
                    Provider_Erro(ErrorProvider, CP_Data, "Digite pelo menos o dia e mês desejado.")
                    Return False
            End Select

            Dim Valor As Date
            If Date.TryParseExact(Data, {"dd/MM/yyyy", "dd/MM/yy"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, Valor) Then
                CP_Data.Text = Valor.ToString("dd/MM/yyyy")
                Provider_Erro(ErrorProvider, CP_Data, "")
                Return True
            End If
            Provider_Erro(ErrorProvider, CP_Data, "A Data Informada é Inválida.")
            Return False
        Catch ex As Exception
            Trata_Erros(ex.Message & Mensagem_e_Funcao & Reflection.MethodBase.GetCurrentMethod().Name, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Name of a function key for SendKeys: 112 to 123 give F1 to F12, Esc gives ESC.
    ''' </summary>
    Public Function Busca_Descricao_Tecla(ByVal Cd_Tecla As Integer) As String
        If Cd_Tecla >= Keys.F1 AndAlso Cd_Tecla <= Keys.F12 Then Return "F" & (Cd_Tecla - 111)
        If Cd_Tecla = Keys.Escape Then Return "ESC"
        Return ""
    End Function

    ''' <summary>
    ''' True when any control of the form shows an error.
    ''' </summary>
    Public Function Verifica_ErrorProvider(Formulario As Form, Provider As ErrorProvider) As Boolean
        Return Todos_Controles(Formulario).Any(Function(c) Provider.GetError(c) <> "")
    End Function

    ''' <summary>
    ''' Module-11 check digit of Numero, weights 2 to Base from the right. X_CodBarras: the
    ''' general digit of a bar code (0, 10 and 11 become 1). Otherwise the digit of a field
    ''' for bank Banco: Banrisul gives 0 for remainder 0 and 10 for remainder 1 (the caller
    ''' then changes its first digit); the other banks give 0 for any result above 9.
    ''' </summary>
    Public Function CN_DV(ByVal Numero As String, ByVal Banco As String, ByVal X_CodBarras As Boolean, ByVal Base As Integer) As String
        Dim Soma As Integer = 0
        Dim Peso As Integer = 2
        For i As Integer = Len(Numero) To 1 Step -1
            Soma += Val(Mid(Numero, i, 1)) * Peso
            Peso = IIf(Peso >= Base, 2, Peso + 1)
        Next
        Dim Resto As Integer = Soma Mod 11
        Dim DV As Integer = 11 - Resto

        If X_CodBarras Then
            If DV = 0 OrElse DV > 9 Then DV = 1
        ElseIf Banco = Campo_Livre_Banrisul Then
            If Resto = 0 Then DV = 0
        ElseIf DV > 9 Then
            DV = 0
        End If
        Return CStr(DV)
    End Function

    ''' <summary>
    ''' Command on CnBanco with one input parameter per "?" of Sql, typed from each value.
    ''' </summary>
    Friend Function Comando_Parametros(ByVal Sql As String, ByVal Valores() As Object) As Command
        Dim Cmd As New Command
        Cmd.ActiveConnection = CnBanco
        Cmd.CommandText = Sql
        For Each Valor As Object In Valores
            Dim Tipo As DataTypeEnum = DataTypeEnum.adVarChar
            If TypeOf Valor Is Long OrElse TypeOf Valor Is Integer Then Tipo = DataTypeEnum.adBigInt
            If TypeOf Valor Is Double Then Tipo = DataTypeEnum.adDouble
            If TypeOf Valor Is Date Then Tipo = DataTypeEnum.adDBTimeStamp
            If TypeOf Valor Is Byte() Then Tipo = DataTypeEnum.adLongVarBinary
            Cmd.Parameters.Append(Cmd.CreateParameter("", Tipo, ParameterDirectionEnum.adParamInput, If(TypeOf Valor Is String, Math.Max(1, Len(Valor)), 0), If(IsDBNull(Valor), Nothing, Valor)))
        Next
        Return Cmd
    End Function

    ''' <summary>
    ''' The text for a bank file: accented letters and the cedilla become their plain letters and every
    ''' other character that is not a letter, digit or space becomes a space, so a fixed-width field keeps
    ''' its length ("Ação-1" gives "Acao 1"). Nothing gives "".
    ''' </summary>
    Public Function RemoveAcentosECaracteresEspeciais(ByVal Texto As String) As String
        If Texto Is Nothing Then Return ""
        Dim Resultado As New System.Text.StringBuilder(Texto.Length)
        For Each Caractere As Char In Texto
            Dim Simples As String = Caractere.ToString().Normalize(System.Text.NormalizationForm.FormD)
            Dim Letra As Char = Simples(0)
            Resultado.Append(If(Char.IsLetterOrDigit(Letra) AndAlso AscW(Letra) < 128, Letra, " "c))
        Next
        Return Resultado.ToString()
    End Function

End Module
