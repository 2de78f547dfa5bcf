' Checks whether a table column in the local or log database already matches an update's expected
' type, nullability and default, and drops the column's check or default constraint when it does
' not. It also writes a row to an update history table and opens a remote connection. All three
' methods use the form's shared ADO connections: the column check reads the constraint name
' through CnBanco_Limpa, and both Historico_Atualizacao and Conectar_Remoto reopen CnBanco_Limpa
' with their own connection strings. Whichever of those ran last decides which database that
' lookup queries. Progress goes to st_Status, and DoEvents lets the label repaint during long
' steps.
Imports ICSharpCode.SharpZipLib
Imports System.Security.Cryptography

Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the stored type text, Nullable value and default all equal the passed
    ''' values. Otherwise it tries to drop a matching constraint and returns False. If an exception
    ''' occurs, the error goes to Trata_Erros and the result stays at the Boolean default of False,
    ''' which looks the same as a mismatch. X_Log picks CnBanco_Log instead of CnBanco.
    ''' Constraint_Name_Default receives the name found through CnBanco_Limpa, and is cleared when
    ''' none is found or the drop fails.
    ''' </summary>
    Private Function Get_DataType_Coluna_Tabela_Local(ByVal Data_Type_Atualizao As String, ByVal Campo_Nulo As String, ByVal Dados_Padrao As String, ByVal Tabela As String, ByVal Coluna_Tabela As String, ByRef Constraint_Name_Default As String, ByVal X_Log As Boolean) As Boolean

        Dim X_RS_Local As New ADODB.Recordset
        Dim RS_Local As ADODB.Recordset = Nothing

        Try
            Dim X_Data_Type As String = ""
            Dim X_Data_Type_Principal As String = ""
            Dim X_Campo_Nulo As String = ""
            Dim X_Dados_Default As String = ""

            Dim SQL As String = ""

            If Not X_Log Then
                X_RS_Local.ActiveConnection = CnBanco
            Else
                X_RS_Local.ActiveConnection = CnBanco_Log
            End If
            X_RS_Local.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            st_Status.Text = "Dados das colunas Locais - Atualizando TOOLBOX"
            System.Windows.Forms.Application.DoEvents()

            If X_RS_Local.State = 1 Then X_RS_Local.Close()

            ' This first read only captures the bare Data_Type of the first matching row. If no
            ' row matches, it is left empty, which later skips the " NULL" suffix.
            SQL = "Select [Data_Type], [Dados_Default] From [All_Tab_Columns] Where [Table_Name] = '" & Replace(Tabela, "'", "''") & "' and [Column_Name] = '" & Replace(Coluna_Tabela, "'", "''") & "'"
            X_RS_Local.Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
            SQL = String.Empty
            If X_RS_Local.RecordCount > 0 Then
                X_Data_Type_Principal = X_RS_Local.Fields("Data_Type").Value

            Else
                X_Data_Type_Principal = ""
            End If

            If X_RS_Local.State = 1 Then X_RS_Local.Close()

            SQL = "Select [Data_Type], [Dados_Longos], [Data_Precision], [Data_Scale], [Nullable], [Dados_Default] From [All_Tab_Columns] Where [Table_Name] = '" & Replace(Tabela, "'", "''") & "' and [Column_Name] = '" & Replace(Coluna_Tabela, "'", "''") & "'"
            X_RS_Local.Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
            SQL = String.Empty
            If X_RS_Local.RecordCount > 0 Then
                ' The branches test the Data_Type value itself against Y/Yes and N/No. For
                ' example, Data_Type "N" with Data_Precision 10 and Data_Scale 2 builds "N(10,2)",
                ' and "Y" with Dados_Longos 50 builds "Y(50)". Any other type is used as is.
                Dim Tipo_Dado As Object = X_RS_Local.Fields("Data_Type").Value

                If Tipo_Dado = "Y" OrElse Tipo_Dado = "Yes" Then
                    X_Data_Type = X_RS_Local.Fields("Data_Type").Value & "(" & X_RS_Local.Fields("Dados_Longos").Value & ")"

                ElseIf Tipo_Dado = "N" OrElse Tipo_Dado = "No" Then
                    X_Data_Type = X_RS_Local.Fields("Data_Type").Value & "(" & X_RS_Local.Fields("Data_Precision").Value & "," & X_RS_Local.Fields("Data_Scale").Value & ")"

                Else
                    X_Data_Type = X_RS_Local.Fields("Data_Type").Value

                End If

                ' Both queries use the same table and column filter. So when each first row has
                ' the same Data_Type, " NULL" is appended, turning "VARCHAR" into "VARCHAR NULL".
                ' Data_Type_Atualizao must carry the same suffix to compare equal.
                If X_Data_Type_Principal <> "" Then
                    If X_Data_Type_Principal = X_RS_Local.Fields("Data_Type").Value Then
                        X_Data_Type = X_Data_Type & " NULL"
                    End If
                End If

                X_Campo_Nulo = X_RS_Local.Fields("Nullable").Value

                If Not IsDBNull(X_RS_Local.Fields("Dados_Default").Value) Then
                    'Informações defaults das colunas do Atual
                    X_Dados_Default = X_RS_Local.Fields("Dados_Default").Value
                Else
                    X_Dados_Default = ""
                End If

            End If

            Coluna_Tabela = Coluna_Tabela

            ' Plain Or evaluates all three string comparisons. When no local row was found, all
            ' three local values stay empty, so any non-empty expected value takes the mismatch
            ' path.
            If Data_Type_Atualizao <> X_Data_Type Or Campo_Nulo <> X_Campo_Nulo Or Dados_Padrao <> X_Dados_Default Then


                ' This recordset uses CnBanco_Limpa rather than the local connection. The name it
                ' returns therefore comes from whichever database that connection currently points
                ' to.
                RS_Local = New ADODB.Recordset

                RS_Local.ActiveConnection = CnBanco_Limpa
                RS_Local.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                If RS_Local.State = 1 Then RS_Local.Close()
                ' Only constraints of type C or D on this exact column and table are considered.
                ' The first row returned is the one whose name is kept.
                SQL = "Select A.constraint_name From user_cons_columns A, user_constraints B where A.constraint_name = B.constraint_name and B.constraint_type IN('C', 'D') and A.column_name = '" & Replace(Coluna_Tabela, "'", "''") & "' and A.table_name = '" & Replace(Tabela, "'", "''") & "'"
                RS_Local.Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                SQL = String.Empty

                If RS_Local.RecordCount > 0 Then
                    Constraint_Name_Default = RS_Local.Fields("constraint_name").Value

                    ' Both branches re-run the same lookup through X_RS_Local, so on CnBanco or
                    ' CnBanco_Log. The constraint actually dropped is the first one found in that
                    ' database, which can differ from the name stored in Constraint_Name_Default.
                    With X_RS_Local
                        If .State = 1 Then .Close()
                        SQL = "Select A.constraint_name From user_cons_columns A, user_constraints B where A.constraint_name = B.constraint_name and B.constraint_type IN('C', 'D') and A.column_name = '" & Replace(Coluna_Tabela, "'", "''") & "' and A.table_name = '" & Replace(Tabela, "'", "''") & "'"
                        .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                        SQL = String.Empty
                        If .RecordCount > 0 Then
                            Dim SQLConstraint As String = ""
                            st_Status.Text = "Excluindo constraint (" & .Fields("constraint_name").Value & ")"
                            Application.DoEvents()
                            ' Tabela and the constraint name are concatenated unquoted into the
                            ' DDL. Cascade also drops objects that depend on the constraint.
                            SQLConstraint &= "Alter table " & Tabela & " drop constraint"
                            SQLConstraint = SQLConstraint & " " & .Fields("constraint_name").Value & " cascade"
                            Try
                                If Not X_Log Then
                                    CnBanco.Execute(SQLConstraint)
                                Else
                                    Dim testAdoLog As ADODB.Recordset = CnBanco_Log.Execute(SQLConstraint)
                                End If
                            Catch ex As Exception
                                ' A failed drop is swallowed and only clears the returned name.
                                ' The method still reports False.
                                Constraint_Name_Default = ""
                            End Try
                        End If
                        .Close()
                        ' X_RS_Local is released here, so the error handler and the match branch
                        ' both check it before closing.
                        X_RS_Local = Nothing
                    End With
                Else
                    ' Cleared first because nothing was found through CnBanco_Limpa. A constraint
                    ' found in the local database is still dropped, but its name is not reported
                    ' back.
                    Constraint_Name_Default = ""

                    With X_RS_Local
                        If .State = 1 Then .Close()
                        SQL = "Select A.constraint_name From user_cons_columns A, user_constraints B where A.constraint_name = B.constraint_name and B.constraint_type IN('C', 'D') and A.column_name = '" & Replace(Coluna_Tabela, "'", "''") & "' and A.table_name = '" & Replace(Tabela, "'", "''") & "'"
                        .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                        SQL = String.Empty
                        If .RecordCount > 0 Then
                            Dim SQLConstraint As String = ""
                            st_Status.Text = "Excluindo constraint (" & .Fields("constraint_name").Value & ")"
                            Application.DoEvents()
                            SQLConstraint &= "Alter table " & Tabela & " drop constraint"
                            SQLConstraint = SQLConstraint & " " & .Fields("constraint_name").Value & " cascade"
                            Try
                                If Not X_Log Then
                                    Dim testAdoLocal As ADODB.Recordset = CnBanco.Execute(SQLConstraint)
                                Else
                                    Dim testAdoLog As ADODB.Recordset = CnBanco_Log.Execute(SQLConstraint)
                                End If
                            Catch ex As Exception
                                Constraint_Name_Default = ""
                            End Try
                        End If
                        .Close()
                        X_RS_Local = Nothing
                    End With
                End If

                If RS_Local.State = 1 Then RS_Local.Close()
                RS_Local = Nothing

                ' False tells the caller that the column differs from the update definition.
                Get_DataType_Coluna_Tabela_Local = False
            Else
                If X_RS_Local.State = 1 Then X_RS_Local.Close()
                X_RS_Local = Nothing
                Get_DataType_Coluna_Tabela_Local = True
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & " Funçăo: " & System.Reflection.MethodBase.GetCurrentMethod().Name)
            ' Cleanup closes each recordset only when it still exists and is open, since either
            ' may already have been set to Nothing.
            If X_RS_Local IsNot Nothing AndAlso X_RS_Local.State = 1 Then X_RS_Local.Close()
            X_RS_Local = Nothing
            If RS_Local IsNot Nothing AndAlso RS_Local.State = 1 Then RS_Local.Close()
            RS_Local = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Records one update event in tb_historico_atualizacao. It closes and reopens CnBanco_Limpa
    ''' with the version database string, so any earlier target of that connection is lost.
    ''' </summary>
    Private Sub Historico_Atualizacao(ByVal Versao As String, ByVal Tipo_Atualizacao As String)

        Try
            Dim Local_Banco_Remoto As String = ""

            Local_Banco_Remoto = "<CONNECTION_STRING_VERSAO>"
            st_Status.Text = "Conectando no Banco SIGLAS do Sistema"
            Application.DoEvents()

            ' ADO rejects a new ConnectionString on an open connection, so the connection is
            ' closed before it is reassigned.
            If CnBanco_Limpa.State = 1 Then CnBanco_Limpa.Close()
            ' Both connect and command waits are set to 120 seconds for the remote server.
            CnBanco_Limpa.ConnectionTimeout = 120
            CnBanco_Limpa.CommandTimeout = 120
            CnBanco_Limpa.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            CnBanco_Limpa.ConnectionString = Local_Banco_Remoto
            CnBanco_Limpa.Open()
            Local_Banco_Remoto = String.Empty

            st_Status.Text = "Carregando variáveis do sistema"
            Application.DoEvents()
            Dim Chave As String = Procedures.Busca_Campo_Tabela("TP_CHAVE_HISTORICO", "Descricao", "where [Sigla_gov] = 'MDS_DS_IGDPBF_V5'")

            st_Status.Text = "Carregando dados de usuário do sistema"
            Application.DoEvents()
            ' The user name is read from storage and passed through clsCrypto with False before it
            ' is used.
            Dim User_Name As String = Procedures.Busca_Campo_Tabela("IGD_PBF.Historico_Atualizacao", "Descricao", "where [Sigla_gov] = 'MDS_DS_IGDPBF_V5'")

            Dim X_Encrypt As New Cryptografia
            User_Name = X_Encrypt.clsCrypto(User_Name, False)

            ' The insert stamps Data_Hora and Data_Log with the server's getdate(). It sets both
            ' BRARENIA flags to 0 and doubles single quotes in each text value.
            st_Status.Text = "Inserindo alteraçőes no histórico de atualizaçăo"
            Application.DoEvents()

            'Insert do histórico de mudanças
            CnBanco_Limpa.Execute("Insert into tb_historico_atualizacao ([User_Name], [Chave], [Versao], [Data_Hora], [Tipo_Atualizacao], [Data_Log], [BRARENIA_Updated], [BRARENIA_ID_Ult_Modificacao]) values ('" & Replace(User_Name, "'", "''") & "', '" & Replace(Chave, "'", "''") & "', '" & Replace(Versao, "'", "''") & "', getdate(), '" & Replace(Tipo_Atualizacao, "'", "''") & "', getdate(), 0, 0)")

            st_Status.Text = "Alterações gravadas..."

        Catch ex As Exception
            ' Failures do not propagate. The message is added to the list and the last item is
            ' selected so it scrolls into view. The error text is appended to the shared Erros
            ' string.
            Dim Indice As Integer = lst_Atualizacao.Items.Add("Error.: Erro ao gravar alteraçőes do usuário do sistema")
            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
            Erros &= vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name & " Erro ao gravar as alteraçőes do usuário do sistema." & vbCrLf
        End Try

    End Sub

    ''' <summary>
    ''' Opens CnBanco_Limpa on the remote connection string using the same 120-second settings. On
    ''' failure Trata_Erros is called and the connection stays closed, so later queries on
    ''' CnBanco_Limpa will fail.
    ''' </summary>
    Private Sub Conectar_Remoto()

        Try
            Dim Local_Banco_Remoto As String = ""

            Local_Banco_Remoto = "<CONNECTION_STRING_REMOTO>"
            st_Status.Text = "Conectando no Banco SIGLAS do Sistema"
            Application.DoEvents()

            If CnBanco_Limpa.State = 1 Then CnBanco_Limpa.Close()
            CnBanco_Limpa.ConnectionTimeout = 120
            CnBanco_Limpa.CommandTimeout = 120
            CnBanco_Limpa.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            CnBanco_Limpa.ConnectionString = Local_Banco_Remoto
            CnBanco_Limpa.Open()
            Local_Banco_Remoto = String.Empty

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & vbCrLf & " Funçăo: " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Sub
End Class
