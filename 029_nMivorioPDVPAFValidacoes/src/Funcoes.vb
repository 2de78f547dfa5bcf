' Reads single values from the database through ADO. Busca_Campo_Tabela builds a SELECT, opens it
' on the shared CnBanco connection through Abrir_RecordSet, and returns the first row's value as
' text. Abrir_RecordSet adds a NOLOCK hint and reopens the query after a one-second pause, decided
' by Get_DeadLock. Errors, empty results and nulls all come back as an empty string.
Imports System.Threading
Imports ADODB

Public Module Funcoes

    Public Sub Abrir_RecordSet(ByVal Ds_Natureza_Evento As String,
                                ByVal Ds_Formulario As String,
                                ByRef Tabela As ADODB.Recordset,
                                ByVal SqlPesq As String)
        Try
            ' The hint is added only when no JOIN appears, checked case-insensitively; the replace
            ' itself is case-sensitive, so every uppercase " WHERE " gets the hint but a lowercase
            ' " where " does not.
            If SqlPesq.ToUpper.IndexOf(" JOIN ") < 0 Then
                SqlPesq = Replace(SqlPesq, " WHERE ", " WITH (NOLOCK) WHERE ", 1)
            End If
    ' Retry point: the open repeats for as long as each failure counts as a deadlock, with no cap
    ' on attempts.
    Entra_De_Novo:

            With Tabela
                Try
                    .Open(SqlPesq, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                Catch ex As Exception
                    If Get_DeadLock(Ds_Natureza_Evento, Ds_Formulario, ex.Message) Then GoTo Entra_De_Novo
                    Throw
                End Try
            End With

        Catch ex As Exception
            Throw
        End Try

    End Sub
    Public Function Get_DeadLock(ByVal Ds_Natureza_Evento As String, ByVal Ds_Formulario As String, ByVal Erro As String) As Boolean
        Try

            ' Only a message containing lowercase "deadlock" counts; any other error is rethrown
            ' by Abrir_RecordSet.
            If Trim(Erro.ToString.IndexOf("deadlock") < 0) Then
                Get_DeadLock = False
                Exit Function
            End If
            ' Blocks the calling thread for one second before the retry.
            Thread.Sleep(1000)
            Get_DeadLock = True
        Catch ex As Exception
            Get_DeadLock = False
        End Try

    End Function
    Public Function Busca_Campo_Tabela(ByVal Ds_Funcao_Chamou As String,
                                                    ByVal Formulario As String,
                                                    ByVal Chave As String,
                                                    ByVal Tabela As String,
                                                    ByVal Filtro As String,
                                                    Optional ByVal Ds_Calculo As String = "",
                                                    Optional ByVal Ordem As String = ""
                                                   ) As String
        Dim Sql As String = ""
        Dim TAB As ADODB.Recordset = Nothing
        Try
            If Len(Tabela) = 0 Then Return ""
            Dim Retorno As String = ""
            TAB = New ADODB.Recordset
            With TAB
                ' Depends on the shared CnBanco already being open; if the open fails, the catch
                ' returns an empty string.
                .ActiveConnection = CnBanco
                ' A client-side cursor gives a real RecordCount, which the row check below relies
                ' on.
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = ObjectStateEnum.adStateOpen Then .Close()
            End With
            With TAB
                ' Example: Chave "Nome", Tabela "Clientes", Filtro "Id = 5" gives "SELECT Nome
                ' FROM Clientes WHERE Id = 5", which becomes "...Clientes WITH (NOLOCK) WHERE Id =
                ' 5"; Ordem is added after one space, so it must include its own ORDER BY.
                If Trim(Ds_Calculo) = "" Then
                    If Filtro <> "" Then
                        Sql = "SELECT " & Chave & " FROM " & Tabela & " WHERE " & Filtro & IIf(Trim(Ordem) <> "", " " & Ordem, "")
                    Else
                        Sql = "SELECT " & Chave & " FROM " & Tabela & IIf(Trim(Ordem) <> "", " " & Ordem, "")
                    End If
                Else
                    ' The expression is aliased as Chave so the field lookup below still finds it.
                    If Filtro <> "" Then
                        Sql = "SELECT " & Ds_Calculo & " AS " & Chave & " FROM " & Tabela & " WHERE " & Filtro & IIf(Trim(Ordem) <> "", " " & Ordem, "")
                    Else
                        Sql = "SELECT " & Ds_Calculo & " AS " & Chave & " FROM " & Tabela & IIf(Trim(Ordem) <> "", " " & Ordem, "")
                    End If
                End If
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, "", TAB, Sql)
                Sql = String.Empty
                If .State = ObjectStateEnum.adStateOpen Then
                    If .RecordCount > 0 Then
                        If Not IsDBNull(TAB.Fields(Chave).Value) Then
                            ' Only the first row is read, and its value is converted to String
                            ' implicitly.
                            Retorno = .Fields(Chave).Value
                        Else
                            Retorno = ""
                        End If
                    Else
                        Retorno = ""
                    End If
                End If
                If .State = ObjectStateEnum.adStateOpen Then .Close()
            End With
            TAB = Nothing
            Return Retorno
        Catch ex As Exception
            If TAB IsNot Nothing AndAlso TAB.State = ObjectStateEnum.adStateOpen Then TAB.Close()
            Return ""
        End Try
    End Function

End Module
