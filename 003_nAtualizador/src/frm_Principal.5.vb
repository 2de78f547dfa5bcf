' Checks database structure against a reference before update scripts run, and records any failure
' in the form's update list instead of throwing it. Compara_Tabelas reads every user and system
' table from the CnBanco_Limpa connection and looks up each name in CnBanco. Compara_Tabelas_Log
' does the same with CnBanco as the reference and the log database on CnBanco_Log as the target.
' Both gather the names that are missing or differ into the form-level Vetor_Tabela array, then
' hand over to Atualiza_Scripts or Atualiza_Scripts_Log. Verifica_Database_Log wraps
' Gerar_Database_Log with status text and the same error logging.
Imports ADODB
Imports ICSharpCode.SharpZipLib.Zip
Imports Microsoft.Win32.SafeHandles

Partial Public Class frm_Principal

   Inherits System.Windows.Forms.Form

#Region " Variáveis Globais "

#End Region

#Region "Procedures"

#Region "Banco de Dados"

    ''' <summary>
    ''' Walks the reference table list one row at a time and queries the target for each name, so it
    ''' makes one round trip per reference table. The differences it finds end up in Vetor_Tabela,
    ''' and then Atualiza_Scripts(True) runs.
    ''' </summary>
    Private Sub Compara_Tabelas()

        ' Declared outside the Try so the Catch block can still close whichever recordsets were
        ' opened.
        Dim Qr As ADODB.Recordset = Nothing, Qr1 As ADODB.Recordset = Nothing
        Try
            Dim strSql As String
            Dim Tabela As String
            Dim Tabela_Dif() As String
            Dim Tabelas, Views As Long
            Dim QtdeTabelaDif As Long

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' Runs before either recordset is bound, because both bind to connection fields below.
            Conectar_Remoto()

            lbl_Informacao.Text = "Validando a tabela de versão do sistema."
            st_Status.Text = "Validando a tabela de versão do sistema."
            ' DoEvents lets the label and status bar repaint, since this loop runs on the UI
            ' thread.
            Application.DoEvents()

            strSql = ""
            ' Qr1 holds the reference list from CnBanco_Limpa. A client-side cursor makes
            ' RecordCount a real count, and both the progress bar and the array size depend on it.
            Qr1 = New ADODB.Recordset
            Qr1.ActiveConnection = CnBanco_Limpa
            Qr1.CursorLocation = CursorLocationEnum.adUseClient

            ' Qr is reopened once per reference table against CnBanco, the database being checked.
            Qr = New ADODB.Recordset
            Qr.ActiveConnection = CnBanco
            Qr.CursorLocation = CursorLocationEnum.adUseClient

            With Qr1
                ' Only user tables (U) and system tables (S) are listed, minus names matching the
                ' two NOT LIKE patterns, in name order.
                strSql = "Select object_name(object_id) As [Name], type As TABLE_TYPE, schema_name(schema_id) As TABLE_SCHEMA" & vbNewLine &
                                 "from sys.objects" & vbNewLine &
                                 "where (type='U' OR type='S') AND object_name(object_id) NOT LIKE '__Microsoft%' AND object_name(object_id) NOT LIKE 'trace_%'" & vbNewLine &
                                 "Order by object_name(object_id)"
                .Open(strSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                strSql = String.Empty
                ' If the reference returns no rows, nothing below runs: Vetor_Tabela and
                ' Vetor_View keep their old contents and Atualiza_Scripts is not called.
                If Qr1.RecordCount > 0 Then
                    Tabela = ""
                    bar_Progresso.Value = 0
                    bar_Progresso.Maximum = Qr1.RecordCount
                    QtdeTabelaDif = 0

                    ' ReDim takes an upper bound, so the array gets RecordCount + 1 slots.
                    ' Differences fill it from index 0 with no gaps, and the unused slots stay
                    ' Nothing.
                    ReDim Tabela_Dif(Qr1.RecordCount)

                    ' Vetor_Tabela is reset to a single empty slot. It keeps that shape when no
                    ' difference is found.
                    ReDim Vetor_Tabela(0)
                    ReDim Vetor_View(0)
                    Vetor_View(0) = "Update_ALU_MODULO"

                    Do While Not Qr1.EOF
                        Tabela = Qr1.Fields(0).Value
                        st_Status.Text = "Verificando existência da tabela " & Tabela & "."
                        Application.DoEvents()
                        With Qr

                            ' State 1 is adStateOpen. The recordset must be closed before it can
                            ' be opened again with the next query.
                            If Qr.State = 1 Then Qr.Close()

                            ' Single quotes in the name are doubled so the name stays inside the
                            ' SQL string literal.
                            strSql = "select object_name(object_id) As [Name], type As TABLE_TYPE, schema_name(schema_id) As TABLE_SCHEMA from sys.objects where (type='U' OR type='S') AND object_name(object_id) = '" & Replace(Tabela, "'", "''") & "'"

                            .Open(strSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                            strSql = String.Empty

                            ' A matching name was found, so name, type and schema are compared in
                            ' turn. The first mismatch records the table, and the later checks are
                            ' skipped.
                            If Qr.RecordCount > 0 Then
                                'Verifica se as tabelas existem
                                st_Status.Text = "Verificando o valor do campo Nome da tabela " & Tabela & "."
                                Application.DoEvents()
                                ' Only the first returned row is compared, even if the same name
                                ' exists in more than one schema.
                                If Qr1.Fields("Name").Value <> Qr.Fields("Name").Value Then
                                    st_Status.Text = "Tabela não existe: " & Tabela & "."
                                    Application.DoEvents()
                                    ' A mismatch records the target's name as found in CnBanco.
                                    ' The not-found branch records the reference name instead.
                                    Tabela_Dif(QtdeTabelaDif) = Qr.Fields(0).Value
                                    QtdeTabelaDif += 1
                                Else
                                    st_Status.Text = "Verificando o valor do campo TABLE_TYPE da tabela " & Tabela & "."
                                    Application.DoEvents()
                                    If Qr1.Fields("TABLE_TYPE").Value <> Qr.Fields("TABLE_TYPE").Value Then
                                        st_Status.Text = "Tabela não existe: " & Tabela & "."
                                        Application.DoEvents()
                                        Tabela_Dif(QtdeTabelaDif) = Qr.Fields(0).Value
                                        QtdeTabelaDif += 1
                                    Else
                                        st_Status.Text = "Verificando o valor do campo TABLE_SCHEMA da tabela " & Tabela & "."
                                        Application.DoEvents()
                                        If Qr1.Fields("TABLE_SCHEMA").Value <> Qr.Fields("TABLE_SCHEMA").Value Then
                                            st_Status.Text = "Tabela não existe: " & Tabela & "."
                                            Application.DoEvents()
                                            Tabela_Dif(QtdeTabelaDif) = Qr.Fields(0).Value
                                            QtdeTabelaDif += 1
                                        End If
                                    End If
                                End If
                            Else
                                st_Status.Text = "Tabela não existe: " & Tabela & "."
                                Application.DoEvents()
                                ' No row in the target means the table is missing, so the
                                ' reference name is recorded.
                                Tabela_Dif(QtdeTabelaDif) = Tabela
                                QtdeTabelaDif += 1

                            End If
                        End With

                        ' One step per reference row, so the bar reaches Maximum exactly when the
                        ' loop ends.
                        bar_Progresso.Value = bar_Progresso.Value + 1
                        .MoveNext()
                    Loop

                    'Verifica se faltou algo no primeiro laço.
                    QtdeTabelaDif = 0
                    ' Counts the filled slots. In VB a string that is Nothing compares equal to
                    ' vbNullString, so unused slots are not counted.
                    For Views = 0 To CInt(Tabela_Dif.Length - 1)
                        If Tabela_Dif(Views) <> vbNullString Then
                            QtdeTabelaDif = QtdeTabelaDif + 1
                        End If
                    Next

                    If QtdeTabelaDif > 0 Then
                        ' Turns the count into an upper bound. For example, 5 reference tables
                        ' give 6 slots; with 2 filled, the count 2 becomes 1, and ReDim
                        ' Vetor_Tabela(1) holds exactly those 2.
                        QtdeTabelaDif = QtdeTabelaDif - 1

                        ReDim Vetor_Tabela(QtdeTabelaDif)

                        'Listar as tabelas que não existem.
                        For Tabelas = 0 To CInt(Vetor_Tabela.Length - 1)
                            ' Because the differences were stored contiguously from index 0, the
                            ' first count slots of Tabela_Dif are exactly the filled ones.
                            If Tabela_Dif(Tabelas) <> vbNullString Then
                                Vetor_Tabela(Tabelas) = Tabela_Dif(Tabelas)
                            End If
                        Next

                    End If

                    lbl_Informacao.Text = "Atualizando os Scripts de bancos de dados"
                    st_Status.Text = "Atualizando os Scripts de bancos de dados"
                    Application.DoEvents()
                    ' Runs only when the reference returned rows, after Vetor_Tabela has been
                    ' rebuilt.
                    Atualiza_Scripts(True)

                End If
            End With

            ' Closing each recordset and releasing it before resetting the cursor frees both
            ' result sets once the comparison is done.
            If Qr1.State = 1 Then Qr1.Close()
            Qr1 = Nothing
            If Qr.State = 1 Then Qr.Close()
            Qr = Nothing

            System.Windows.Forms.Cursor.Current = Cursors.Default

        Catch ex As Exception
            ' The Nothing checks cover a failure before a recordset was created. The State check
            ' covers one that was created but never opened.
            If Qr1 IsNot Nothing AndAlso Qr1.State = 1 Then Qr1.Close()
            If Qr IsNot Nothing AndAlso Qr.State = 1 Then Qr.Close()
            System.Windows.Forms.Cursor.Current = Cursors.Default
            lst_Atualizacao.Items.Add("Erro na Rotina: " & System.Reflection.MethodBase.GetCurrentMethod().Name & ".")
            lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
            ' Errors accumulates every failure as function name plus message. The exception is not
            ' rethrown, so the caller carries on.
            Erros = Erros & "Função: " & System.Reflection.MethodBase.GetCurrentMethod().Name & vbNewLine & "Erro: " & ex.Message & vbNewLine
        End Try

    End Sub

    ''' <summary>
    ''' Same comparison as Compara_Tabelas, with CnBanco as the reference and the log database as
    ''' the target. The schema is not compared, Vetor_View(0) is left empty, and
    ''' Atualiza_Scripts_Log runs at the end.
    ''' </summary>
    Private Sub Compara_Tabelas_Log()
        Dim Qr1 As ADODB.Recordset = Nothing, Qr As ADODB.Recordset = Nothing
        Try
            Dim strSql As String
            Dim Tabela As String
            Dim Tabela_Dif() As String
            Dim Tabelas, Views As Long

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Conectar_Remoto()
            ' The log database name comes from the main connection's default database plus "_log".
            ' A main database X is paired with X_log.
            Conectar_Log(CnBanco.DefaultDatabase & "_log")

            lbl_Informacao.Text = "Validando a tabela de Versão do Sistema."
            st_Status.Text = "Validando a tabela de Versão do Sistema."
            Application.DoEvents()

            strSql = ""
            Qr1 = New ADODB.Recordset
            ' The roles shift from Compara_Tabelas: the main database is now the reference list
            ' and the log database is the one searched.
            Qr1.ActiveConnection = CnBanco
            Qr1.CursorLocation = CursorLocationEnum.adUseClient
            Qr = New ADODB.Recordset
            Qr.ActiveConnection = CnBanco_Log
            Qr.CursorLocation = CursorLocationEnum.adUseClient

            With Qr1
                strSql = "Select object_name(object_id) As [Name], type As TABLE_TYPE, schema_name(schema_id) As TABLE_SCHEMA" & vbNewLine &
                                     "from sys.objects" & vbNewLine &
                                     "where (type='U' OR type='S') AND object_name(object_id) NOT LIKE '__Microsoft%' AND object_name(object_id) NOT LIKE 'trace_%'" & vbNewLine &
                                     "Order by object_name(object_id)"

                .Open(strSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                strSql = String.Empty

                If Qr1.RecordCount > 0 Then
                    bar_Progresso.Value = 0
                    bar_Progresso.Maximum = Qr1.RecordCount
                    Dim QtdeTabelaDif As Long = 0

                    ' Sized as in Compara_Tabelas, with RecordCount + 1 slots filled from index 0.
                    ReDim Tabela_Dif(Qr1.RecordCount)

                    ReDim Vetor_Tabela(0)
                    ReDim Vetor_View(0)
                    Tabela = ""

                    Do While Not Qr1.EOF
                        Tabela = Qr1.Fields(0).Value
                        st_Status.Text = "Verificando existência da tabela " & Tabela & " no banco de Log."
                        Application.DoEvents()

                        With Qr
                            If Qr.State = 1 Then Qr.Close()

                            strSql = "select object_name(object_id) As [Name], type As TABLE_TYPE, schema_name(schema_id) As TABLE_SCHEMA from sys.objects where (type='U' OR type='S') AND object_name(object_id) = '" & Replace(Tabela, "'", "''") & "'"
                            .Open(strSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                            strSql = String.Empty
                            If Qr.RecordCount > 0 Then
                                'Verifica se as tabelas existem
                                st_Status.Text = "Verificando o valor do campo Nome da tabela " & Tabela & " no banco de Log."
                                Application.DoEvents()
                                ' Here only the name and TABLE_TYPE decide a difference. A table
                                ' in another schema with the same name counts as present.
                                If Qr1.Fields("Name").Value <> Qr.Fields("Name").Value Then
                                    st_Status.Text = "Tabela não existe: " & Tabela & "."
                                    Application.DoEvents()
                                    Tabela_Dif(QtdeTabelaDif) = Qr.Fields(0).Value
                                    QtdeTabelaDif += 1
                                Else
                                    st_Status.Text = "Verificando o valor do campo TABLE_TYPE da tabela " & Tabela & " no banco de Log."
                                    Application.DoEvents()
                                    If Qr1.Fields("TABLE_TYPE").Value <> Qr.Fields("TABLE_TYPE").Value Then
                                        st_Status.Text = "Tabela não existe: " & Tabela & " no banco de Log."
                                        Application.DoEvents()
                                        Tabela_Dif(QtdeTabelaDif) = Qr.Fields(0).Value
                                        QtdeTabelaDif += 1
                                    End If
                                End If
                            Else
                                st_Status.Text = "Tabela não existe: " & Tabela & " no banco de Log."
                                Application.DoEvents()
                                ' A table missing from the log database is recorded under its name
                                ' in the main database.
                                Tabela_Dif(QtdeTabelaDif) = Tabela
                                QtdeTabelaDif += 1

                            End If
                        End With

                        bar_Progresso.Value = bar_Progresso.Value + 1

                        .MoveNext()
                    Loop

                    'Verifica se faltou algo no primeiro laço.
                    QtdeTabelaDif = 0
                    For Views = 0 To CInt(Tabela_Dif.Length - 1)
                        If Tabela_Dif(Views) <> vbNullString Then
                            QtdeTabelaDif = QtdeTabelaDif + 1
                        End If
                    Next

                    If QtdeTabelaDif > 0 Then
                        QtdeTabelaDif = QtdeTabelaDif - 1

                        ' Same count-to-upper-bound step as in Compara_Tabelas, leaving exactly
                        ' the filled entries in Vetor_Tabela.
                        ReDim Vetor_Tabela(QtdeTabelaDif)

                        'Listar as tabelas que não existem.
                        For Tabelas = 0 To CInt(Vetor_Tabela.Length - 1)
                            If Tabela_Dif(Tabelas) <> vbNullString Then
                                Vetor_Tabela(Tabelas) = Tabela_Dif(Tabelas)
                            End If
                        Next

                    End If

                    lbl_Informacao.Text = "Atualizando os Scripts de bancos de Log"
                    st_Status.Text = "Atualizando os Scripts de bancos de Log"
                    Application.DoEvents()
                    ' Runs only when the main database listed at least one table.
                    Atualiza_Scripts_Log()

                End If
            End With

            ' Closing each recordset and releasing it before resetting the cursor frees both
            ' result sets once the comparison is done.
            If Qr1.State = 1 Then Qr1.Close()
            Qr1 = Nothing
            If Qr.State = 1 Then Qr.Close()
            Qr = Nothing

            System.Windows.Forms.Cursor.Current = Cursors.Default

        Catch ex As Exception
            ' Same cleanup and logging as in Compara_Tabelas, so a failure here leaves an entry in
            ' Erros and in lst_Atualizacao.
            If Qr1 IsNot Nothing AndAlso Qr1.State = 1 Then Qr1.Close()
            If Qr IsNot Nothing AndAlso Qr.State = 1 Then Qr.Close()
            System.Windows.Forms.Cursor.Current = Cursors.Default

            lst_Atualizacao.Items.Add("Erro na Rotina: " & System.Reflection.MethodBase.GetCurrentMethod().Name & ".")
            lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
            Erros = Erros & "Função: " & System.Reflection.MethodBase.GetCurrentMethod().Name & vbNewLine & "Erro: " & ex.Message & vbNewLine
        End Try

    End Sub

    ''' <summary>
    ''' Shows the status text, then delegates the log database work to Gerar_Database_Log.
    ''' </summary>
    Public Function Verifica_Database_Log() As Boolean
        Try
            lbl_Informacao.Text = "Verificando se o banco de Log existe."
            st_Status.Text = "Verificando se o banco de Log existe."
            Application.DoEvents()

            Gerar_Database_Log()

        Catch ex As Exception

            ' Failures from Gerar_Database_Log are logged here under this function's name and are
            ' not passed on to the caller.
            lst_Atualizacao.Items.Add("Erro na Função: " & System.Reflection.MethodBase.GetCurrentMethod().Name & ".")
            lst_Atualizacao.SetSelected((lst_Atualizacao.Items.Count - 1), True)
            Erros = Erros & "Função: " & System.Reflection.MethodBase.GetCurrentMethod().Name & vbNewLine & "Erro: " & ex.Message & vbNewLine
        End Try

    End Function

#End Region

#End Region


End Class
