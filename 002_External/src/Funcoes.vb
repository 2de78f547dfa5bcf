' Shared helpers for forms that read the database through the single ADO connection in
' Variaveis.CnBanco and check typed input. Each query helper builds a T-SQL string, opens a
' client-side Recordset, reads from its first row and closes it. On an exception it passes the
' message and method name to Trata_Erros and returns the type's default value; Busca_Identity is
' the one helper that rethrows instead. Carrega_Teclas_Usuario relies on Verifica_Teclas to create
' a default shortcut row before copying codes into Variaveis, and Format_Data calls
' Busca_DataHora_Servidor to supply the year. The key filters return 0 or an empty string for a
' rejected key.
Imports ADODB
Imports System.Text

Public Module Funcoes
    Public Sub Carrega_Teclas_Usuario(ByVal Cd_Usuario As Integer)
        Try
            Variaveis.st_Status.Text = "Aguarde... Carregando Teclas do Usuário."
            ' DoEvents lets the status label repaint before the query blocks the UI thread.
            Application.DoEvents()

            'DEFINE O DATASET DE MANIPULAÇAO
            Dim ds As New Recordset
            With ds
                .ActiveConnection = Variaveis.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            'DEFINE A STRING TSQL P/ PESQUISA
            Dim sql As String = "SELECT * FROM DBO.TBL_TECLAS_USUARIO WHERE CD_USUARIO = " & Cd_Usuario
            ds.Open(sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            sql = String.Empty

            ' A client-side cursor gives a real RecordCount, so an empty result reads as 0 here
            ' rather than an unknown count.
            If ds.RecordCount <= 0 Then
                ' Verifica_Teclas inserts the default row for this user, and the recordset is then
                ' reopened so the fields below have a row to read. If that insert fails,
                ' Verifica_Teclas reports the error itself, the reopened set is empty, and the
                ' field reads below raise an error that this method's Catch reports.
                Verifica_Teclas(Cd_Usuario)

                ds.Close()
                sql = "SELECT * FROM DBO.TBL_TECLAS_USUARIO WHERE CD_USUARIO = " & Cd_Usuario
                ds.Open(sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                sql = String.Empty
            End If

            ' Only the first row is read, and each code is copied into shared state in Variaveis
            ' for use elsewhere.
            Variaveis.Cd_Novo = ds.Fields("CD_NOVO").Value
            Variaveis.Cd_Editar = ds.Fields("CD_EDITAR").Value
            Variaveis.Cd_Excluir = ds.Fields("CD_EXCLUIR").Value
            Variaveis.Cd_Pesquisar = ds.Fields("CD_PESQUISAR").Value
            Variaveis.Cd_Imprimir = ds.Fields("CD_IMPRIMIR").Value
            Variaveis.Cd_Salvar = ds.Fields("CD_SALVAR").Value
            Variaveis.Cd_Cancelar = ds.Fields("CD_CANCELAR").Value
            Variaveis.Cd_Ajuda = ds.Fields("CD_AJUDA").Value
            Variaveis.Cd_InfoTab = ds.Fields("CD_INFOTAB").Value
            Variaveis.Cd_Sair = ds.Fields("CD_SAIR").Value
            Variaveis.Cd_Campo_Pesq = ds.Fields("CD_CAMPO_PESQ").Value

            ds.Close()
            ds = Nothing

            Variaveis.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
        End Try
    End Sub

    ''' <summary>
    ''' Takes the user code as Object and concatenates it straight into the SQL text.
    ''' </summary>
    Private Sub Verifica_Teclas(ByVal Cd_Usuario As Object)
        Try
            Variaveis.st_Status.Text = "Aguarde... Verificando Teclas de Atalho."
            Application.DoEvents()

            'DEFINE O DATASET DE MANIPULAÇAO
            Dim ds As New Recordset
            With ds
                .ActiveConnection = Variaveis.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            'DEFINE A STRING TSQL P/ PESQUISA
            Dim sql As String = "SELECT * FROM DBO.TBL_TECLAS_USUARIO WHERE CD_USUARIO = " & Cd_Usuario
            ds.Open(sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            sql = String.Empty

            ' The row is inserted only when none exists, so a second call for the same user does
            ' not add a duplicate row.
            If ds.RecordCount = 0 Then
                ' The numbers are the default codes stored in CD_NOVO through CD_CAMPO_PESQ, in
                ' the same column order as the list.
                Variaveis.CnBanco.Execute("INSERT INTO DBO.TBL_TECLAS_USUARIO (CD_USUARIO, CD_NOVO, CD_EDITAR, CD_EXCLUIR, CD_PESQUISAR, CD_IMPRIMIR, CD_SALVAR, CD_CANCELAR, CD_AJUDA, " & _
                                          " CD_INFOTAB, CD_SAIR, CD_CAMPO_PESQ) VALUES (" & Cd_Usuario & ", 112, 113, 114, 115, 122, 117, 118, 119, 120, 121, 116)")
            End If

            ds.Close()
            ds = Nothing

            Variaveis.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the Chave column of the first matching row as a string, or "" when Tabela is empty,
    ''' no row matches, or the value is NULL. Chave is used both as the select list and as the field
    ''' name read back, so it must be a single column name. On error the function falls off the end
    ''' and returns Nothing.
    ''' </summary>
    Public Function Busca_Campo_Tabela(ByVal Formulario As String, ByVal Chave As String, ByVal Tabela As String, ByVal Filtro As String, Optional ByVal Ds_Status_Bar As String = "") As String
        Try
            If Len(Tabela) = 0 Then
                Return ""
            End If

            'DEFINE O DATASET DE MANIPULAÇAO
            Dim ds As New Recordset
            Dim st_Campo As String = ""

            ' The status text is changed only when the caller passes one, and this method never
            ' resets it.
            If Ds_Status_Bar <> "" Then
                Variaveis.st_Status.Text = Ds_Status_Bar
                Application.DoEvents()
            End If

            With ds
                .ActiveConnection = Variaveis.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            'DEFINE A STRING TSQL P/ PESQUISA
            Dim sql As String

            ' Filtro is placed verbatim after WHERE, so it must be a complete T-SQL condition.
            If Filtro <> "" Then
                sql = "SELECT " & Chave & " FROM " & Tabela & " WHERE " & Filtro
            Else
                sql = "SELECT " & Chave & " FROM " & Tabela
            End If

            ds.Open(sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            sql = String.Empty

            If ds.RecordCount > 0 Then
                ' The NULL check comes first because assigning DBNull to a String would throw.
                If IsDBNull(ds.Fields(Chave).Value) = False Then
                    st_Campo = ds.Fields(Chave).Value
                Else
                    st_Campo = ""
                End If
            Else
                st_Campo = ""
            End If

            ds.Close()
            ds = Nothing
            Return st_Campo
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
        End Try
    End Function

    ''' <summary>
    ''' Returns the row count for Tabela with an optional WHERE condition. An empty Tabela or an
    ''' error both return 0, so 0 does not prove that the table has no rows.
    ''' </summary>
    Public Function Busca_Count(ByVal Tabela As String, ByVal Filtro As String) As Long
        Try
            If Len(Tabela) = 0 Then
                Exit Function
            End If

            'DEFINE O DATASET DE MANIPULAÇAO
            Dim ds As New Recordset
            Dim st_Total As Long = 0

            With ds
                .ActiveConnection = Variaveis.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            'DEFINE A STRING TSQL P/ PESQUISA
            Dim sql As String
            ' Unlike Busca_Campo_Tabela, a filter made only of spaces counts as no filter here.
            If Trim(Filtro) <> "" Then
                sql = "SELECT COUNT(*) AS TOTAL FROM " & Tabela & " WHERE " & Filtro
            Else
                sql = "SELECT COUNT(*) AS TOTAL FROM " & Tabela
            End If

            ds.Open(sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            sql = String.Empty

            ' COUNT(*) always yields exactly one row, so no RecordCount check is needed.
            st_Total = ds.Fields("TOTAL").Value
            ds.Close()
            ds = Nothing
            Return st_Total
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
        End Try
    End Function

    ''' <summary>
    ''' Returns "" for an apostrophe, and also for a comma when X_Remove_Virgula is True. Any other
    ''' character comes back uppercased as a one-character string, e.g. "a" becomes "A".
    ''' </summary>
    Public Function Letras(ByVal Texto As Char, Optional ByVal X_Remove_Virgula As Boolean = False) As String
        Try
            If Texto.ToString.IndexOf("'") >= 0 Then
                Return ""
            End If

            If X_Remove_Virgula = True Then
                If Texto.ToString.IndexOf(",") >= 0 Then
                    Return ""
                End If
            End If

            Return Char.ToUpper(Texto)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Passes codes 8 and 27 and codes 48 through 57 unchanged and returns 0 for anything else. For
    ''' example 65 gives 0 and 50 gives 50.
    ''' </summary>
    Public Function Numeros(ByVal Codigo As Integer) As Integer
        Try
            If Codigo = 8 Then
                Return Codigo
            ElseIf Codigo = 27 Then
                Return Codigo
            ElseIf Codigo < 48 Or Codigo > 57 Then
                Return 0
            Else
                Return Codigo
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
        End Try
    End Function

    ''' <summary>
    ''' Same filter as Numeros, but code 44 is accepted only while Ds_Numero has no comma yet, so
    ''' the text can hold at most one comma. With Ds_Numero "12,5", code 44 gives 0.
    ''' </summary>
    Public Function NumerosD(ByVal Codigo As Integer, ByVal Ds_Numero As String) As Integer
        Try
            If Codigo = 8 Then
                Return Codigo
            ElseIf Codigo = 27 Then
                Return Codigo
            ElseIf Codigo = 44 Then
                If Ds_Numero.ToUpper.IndexOf(",") >= 0 Then
                    Return 0
                Else
                    Return Codigo
                End If
            ElseIf Codigo < 48 Or Codigo > 57 Then
                Return 0
            Else
                Return Codigo
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
        End Try
    End Function

    ''' <summary>
    ''' Same filter as Numeros, with code 59 accepted in addition.
    ''' </summary>
    Public Function NumerosP(ByVal Codigo As Integer) As Integer
        Try
            If Codigo = 8 Then
                Return Codigo
            ElseIf Codigo = 27 Then
                Return Codigo
            ElseIf Codigo = 59 Then
                Return Codigo
            ElseIf Codigo < 48 Or Codigo > 57 Then
                Return 0
            Else
                Return Codigo
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
        End Try
    End Function

    ''' <summary>
    ''' Expands a short typed date, writes it back into CP_Data as dd/MM/yyyy and returns True.
    ''' Otherwise it sets an ErrorProvider message on CP_Data and returns False. A successful parse
    ''' clears the message by passing "".
    ''' </summary>
    Public Function Format_Data(ByVal CP_Data As Control, ByVal Data As String) As Boolean
        Try
            Select Case Len(Data)
                Case Is < 4
                    Provider_Erro(Variaveis.ErrorProvider, CP_Data, "Digite pelo menos o dia e mês desejado.")
                    Return False
                ' Four digits are day and month, e.g. "2512" becomes "25/12/" followed by the
                ' server's year, which costs a database round trip.
                Case Is = 4
                    Data = Mid(Data, 1, 2) & "/" & Mid(Data, 3, 2) & "/" & Year(Busca_DataHora_Servidor(1))
                Case Is = 5
                    Provider_Erro(Variaveis.ErrorProvider, CP_Data, "Digite pelo menos o dia e mês desejado.")
                    Return False
                ' Six digits become a two-digit year, e.g. "251224" becomes "25/12/24", and CDate
                ' then picks the century.
                Case Is = 6
                    Data = Mid(Data, 1, 2) & "/" & Mid(Data, 3, 2) & "/" & Mid(Data, 5, 2)
                ' A value of eight characters with slashes in positions 3 and 6, such as
                ' "25/12/24", is kept as typed. Otherwise it is read as ddMMyyyy, e.g. "25122024"
                ' becomes "25/12/2024".
                Case Is = 8
                    If Mid(Data, 3, 1) = "/" And Mid(Data, 6, 1) = "/" Then
                    Else
                        Data = Left(Data, 2) & "/" & Mid(Data, 3, 2) & "/" & Right(Data, 4)
                    End If
                ' Longer input is accepted only with slashes at positions 3 and 6, such as
                ' "25/12/2024". Length 7 matches no case and goes straight to IsDate.
                Case Is > 8
                    If Mid(Data, 3, 1) = "/" And Mid(Data, 6, 1) = "/" Then
                    Else
                        Provider_Erro(Variaveis.ErrorProvider, CP_Data, "Digite pelo menos o dia e mês desejado.")
                        Return False
                    End If
            End Select

            ' IsDate and CDate parse with the current culture, so the day/month order of the
            ' rebuilt text depends on that setting.
            If IsDate(Data) Then
                CP_Data.Text = Format(CDate(Data), "dd/MM/yyyy")
                Provider_Erro(Variaveis.ErrorProvider, CP_Data, "")
                Return True
            Else
                Provider_Erro(Variaveis.ErrorProvider, CP_Data, "A Data Informada é Inválida.")
                Return False
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads GETDATE() from the server and returns it as a Date, trimmed by Comando. An error
    ''' returns the default Date value.
    ''' </summary>
    Public Function Busca_DataHora_Servidor(ByVal Comando As Byte) As Date
        Try
            Variaveis.st_Status.Text = "Aguarde... Pesquisando Data e Hora do Servidor."
            Application.DoEvents()
            'DEFINE O DATASET DE MANIPULAÇAO
            Dim rs As New Recordset
            Dim st_Hora_Data As String = ""

            With rs
                .ActiveConnection = Variaveis.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            'DEFINE A STRING TSQL P/ PESQUISA
            Dim sql As String = "SELECT GETDATE() As DT_SERVIDOR"
            rs.Open(sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            sql = String.Empty

            Select Case Comando
                Case Is = 1 'Data
                    ' Keeping only the date means the Date returned by CDate carries a midnight
                    ' time.
                    st_Hora_Data = Format(rs.Fields("DT_SERVIDOR").Value, "dd/MM/yyyy")
                Case Is = 2 'Hora
                    ' With no date part, CDate fills in its own default date, so only the time
                    ' part is meaningful for cases 2 and 3.
                    st_Hora_Data = Format(rs.Fields("DT_SERVIDOR").Value, "HH:mm")
                Case Is = 3 'Hora com Segundos
                    st_Hora_Data = Format(rs.Fields("DT_SERVIDOR").Value, "HH:mm:ss")
                Case Is = 4 'Data + hora com Segundos
                    st_Hora_Data = Format(rs.Fields("DT_SERVIDOR").Value, "dd/MM/yyyy HH:mm:ss")
                Case Is = 5 'Data + hora completa
                    ' Case 5 and any other Comando both convert the full value to a string and
                    ' back, so precision is limited to what that string holds.
                    st_Hora_Data = rs.Fields("DT_SERVIDOR").Value
                Case Else
                    st_Hora_Data = rs.Fields("DT_SERVIDOR").Value
            End Select

            rs.Close()
            rs = Nothing

            Variaveis.st_Status.Text = "Pronto."
            Return CDate(st_Hora_Data)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
        End Try
    End Function

    Public Function Busca_Identity(ByVal Tabela As String) As Long
        Try
            If Len(Tabela) = 0 Then
                Exit Function
            End If

            Variaveis.st_Status.Text = "Aguarde... Buscando Código da Tabela."
            Application.DoEvents()
            'DEFINE O DATASET DE MANIPULAÇAO
            Dim ds As New Recordset
            Dim sql As String

            With ds
                .ActiveConnection = Variaveis.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            'DEFINE A STRING TSQL P/ PESQUISA
            sql = "SELECT @@IDENTITY AS CD_IDENTY "
            ds.Open(sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            sql = String.Empty

            Dim CD_Identy As Long = ds.Fields("CD_IDENTY").Value
            ds.Close()
            ds = Nothing
            Return CD_Identy
        Catch ex As Exception
            ' Handed on to the caller, which reports it; returning 0 would give it a wrong key.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the next number after the largest Campo value, for use as a new item code.
    ''' </summary>
    Public Function Busca_MaxItem(ByVal Campo As String, ByVal Tabela As String, ByVal Filtro As String) As Long
        Try
            If Len(Tabela) = 0 Then
                Exit Function
            End If

            'DEFINE O DATASET DE MANIPULAÇAO
            Dim ds As New Recordset
            With ds
                .ActiveConnection = Variaveis.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            'DEFINE A STRING TSQL P/ PESQUISA
            Dim sql As String = ""

            If Trim(Filtro) <> "" Then
                ' ISNULL turns an empty match into 0, so the first item gets 1. If the maximum is
                ' 7, the result is 8.
                sql = "SELECT ISNULL(MAX(" & Campo & "),0) AS MAX FROM " & Tabela & " WHERE " & Filtro
            Else
                sql = "SELECT ISNULL(MAX(" & Campo & "),0) AS MAX FROM " & Tabela
            End If

            ds.Open(sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            sql = String.Empty

            ' An empty Tabela or an error returns 0, which a caller can tell apart from a real
            ' next number because that is always at least 1.
            Dim CD_Item As Long = ds.Fields("MAX").Value + 1
            ds.Close()
            ds = Nothing
            Return CD_Item
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
        End Try
    End Function

    ''' <summary>
    ''' Keeps only letters, digits and spaces. Accented letters count as letters, so "São-Paulo/SP"
    ''' becomes "SãoPauloSP". There is no Try block here, so a Nothing Texto raises an exception to
    ''' the caller.
    ''' </summary>
    Public Function Tira_CaracteresEspeciais(ByVal Texto As String) As String
        Dim SB As New System.Text.StringBuilder()

        For Each c As Char In Texto
            If (Char.IsLetterOrDigit(c) OrElse c = " "c) Then
                SB.Append(c)
            End If
        Next
        Return SB.ToString()
    End Function
End Module
