' Applies the pending update scripts stored in per-table "_ATU" tables and view lists to the
' database reached through CnBanco, in a fixed series of passes over the names in Vetor_Tabela and
' then Vetor_View. Each pass reuses one client-side, read-only ADO recordset bound to
' CnBanco_Limpa to read rows. It turns each row into SQL text and executes it on CnBanco. Progress
' is reported through bar_Progresso (one step per table or view), bar_Progresso_Tabela (one step
' per row), the lst_Atualizacao log and st_Status, with Application.DoEvents keeping the form
' responsive. Statement failures are appended to the shared Erros text instead of stopping the
' run, and that text ends up in Ds_Log_Database.
Imports ADODB

Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

#Region "Atualiza Scripts"
    ''' <summary>
    ''' The passes run strictly in the order written, and each one rebuilds the same recordset, so a
    ''' later pass reads whatever earlier passes left in the database. Conectar_Remoto is called
    ''' before anything else, ahead of binding the recordset to CnBanco_Limpa. Only exceptions that
    ''' escape the inner Try blocks reach the outer handler, which ends the whole run.
    ''' </summary>
    Private Sub Atualiza_Scripts(Optional ByVal X_Trigger As Boolean = False)
        Dim Select_Limpeza, Comando_Limpeza, Comando_Insert_Limpeza, Campo_Limpeza As String
        Dim Campo_Sub_Limpeza, Campo_Parent_Limpeza, Campo_Persist_Limpeza, Tabela_Limpeza_Anterior As String
        Dim Campo_Limpeza_Anterior, Tabela_Limpeza, Campo_Coluna, Campo_Data_Type_Coluna, Campo_Default_Value As String
        Dim Arquivo_Script, Linha As String
        Dim Campo_Auxiliar, Comando_Auxiliar As String
        Dim Rst_Limpeza As Recordset
        Dim i As Integer
        Dim Registro_Tabela As Long
        Dim lngContadorLinhas As Long
        Dim Campo_Editavel As String
        Dim ArrayLinhas As String()
        Dim RegistroEditavel As Long
        Dim VetorCampo As String
        Dim Nome_Trigger, Comando_Trigger As String

        Try

            ' Every string accumulator starts empty, so the first concatenation in each pass
            ' builds on a known value rather than Nothing.
            Comando_Limpeza = ""
            Tabela_Limpeza = ""
            Campo_Limpeza = ""
            Campo_Coluna = ""
            Campo_Default_Value = ""
            Campo_Sub_Limpeza = ""
            Campo_Limpeza_Anterior = ""
            Tabela_Limpeza_Anterior = ""
            Campo_Parent_Limpeza = ""
            Comando_Insert_Limpeza = ""
            Arquivo_Script = ""
            Linha = ""
            Campo_Auxiliar = ""
            Comando_Auxiliar = ""
            Campo_Data_Type_Coluna = ""
            Campo_Editavel = ""
            Campo_Persist_Limpeza = ""

            Conectar_Remoto()

            st_Status.Text = "Efetuando Atualização Scripts - Tabelas"
            Application.DoEvents()

            ' A single recordset object is shared by every pass below. A client-side cursor is
            ' used so RecordCount reports the real row count; the loops rely on it for the "> 0"
            ' checks and for the inner progress bar maximum.
            Rst_Limpeza = New Recordset

            Select_Limpeza = ""

            With Rst_Limpeza
                .ActiveConnection = CnBanco_Limpa
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The outer bar counts tables: its maximum is the number of names, and it advances
            ' once at the end of each iteration, for example 0 to 12 for twelve tables.
            bar_Progresso.Value = 0
            bar_Progresso.Maximum = Vetor_Tabela.Length

            '########################################################
            '################### TABELAS DE PRODUTOS ################
            '########################################################
            For i = 0 To Vetor_Tabela.Length - 1

                bar_Progresso_Tabela.Value = 0
                ' A State of 1 means the recordset is open, and opening an already-open recordset
                ' raises an error, so every pass closes it before reopening.
                If Rst_Limpeza.State = 1 Then
                    Rst_Limpeza.Close()
                End If

                Select_Limpeza = "SELECT * " & _
                                 "  FROM " & Vetor_Tabela(i) & "_ATU"

                ' This first opening only reads CAMPO_EDITAVEL from the first row. That value
                ' becomes the table-wide marker that each row's own CAMPO_EDITAVEL is compared
                ' against further down.
                Rst_Limpeza.Open(Select_Limpeza, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                Select_Limpeza = String.Empty

                ' On an empty _ATU table the marker is blank, which turns off the CD_PERSIST
                ' filter for this table.
                If Rst_Limpeza.RecordCount > 0 Then
                    Campo_Editavel = Rst_Limpeza.Fields("CAMPO_EDITAVEL").Value
                Else
                    Campo_Editavel = ""
                End If

                lst_Atualizacao.Items.Add("UPDATE/DELETE/INSERT - TABELA: " & Vetor_Tabela(i))
                lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                st_Status.Text = "Efetuando Script da Tabela"
                Application.DoEvents()

                If Rst_Limpeza.State = 1 Then
                    Rst_Limpeza.Close()
                End If

                Select_Limpeza = "SELECT * " & _
                                 "  FROM " & Vetor_Tabela(i) & "_ATU"

                ' Reopening gives a fresh recordset positioned on the first row for the row loop
                ' that follows.
                Rst_Limpeza.Open(Select_Limpeza, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                Select_Limpeza = String.Empty

                Registro_Tabela = 0

                If Rst_Limpeza.RecordCount > 0 Then

                    st_Status.Text = "Efetuando around da Tabela"
                    Application.DoEvents()

                    ' Busca_Count returns a row count for the same _ATU table. It decides which
                    ' branch the first row takes; the else branch sets it to 1, so every later row
                    ' takes the first branch.
                    Registro_Tabela = Busca_Count("COUNT(*)", "FROM " & Vetor_Tabela(i) & "_ATU")

                    ' The inner bar is sized to the row count and advanced once per row, before
                    ' the row's command is built.
                    bar_Progresso_Tabela.Maximum = Rst_Limpeza.RecordCount

                    '############################################################
                    '############## PASSA O VETOR PARA FAZER O TRATAMENTO ########
                    '############################################################
                    While Not Rst_Limpeza.EOF

                        Campo_Persist_Limpeza = ""

                        ' Each row supplies its own column name and optional CD_PARENT value. A
                        ' null CD_PARENT becomes blank, which selects the branches without a
                        ' default value below.
                        Campo_Coluna = Rst_Limpeza.Fields("CAMPO_EDITAVEL").Value

                        If IsDBNull(Rst_Limpeza.Fields("CD_PARENT").Value) = True Then
                            Campo_Default_Value = ""
                        Else
                            Campo_Default_Value = Rst_Limpeza.Fields("CD_PARENT").Value
                        End If

                        bar_Progresso_Tabela.Value = bar_Progresso_Tabela.Value + 1

                        ' TIPO_COMANDO picks the fragment held in Campo_Data_Type_Coluna. DELETE
                        ' or a blank value gets " WHERE " plus REG_COMPOSTO, so "DELETE" with
                        ' REG_COMPOSTO "ID = 5" gives "DELETE WHERE ID = 5". UPDATE gets " SET ".
                        ' Any value not listed is used as it stands.
                        Select Case Rst_Limpeza.Fields("TIPO_COMANDO").Value
                            Case "DELETE", ""

                                Campo_Data_Type_Coluna = Rst_Limpeza.Fields("TIPO_COMANDO").Value & " WHERE " & Rst_Limpeza.Fields("REG_COMPOSTO").Value & ""

                            Case "UPDATE"

                                Campo_Data_Type_Coluna = Rst_Limpeza.Fields("TIPO_COMANDO").Value & " SET "

                            Case "INSERT", "HISTORY"

                                Campo_Data_Type_Coluna = Rst_Limpeza.Fields("TIPO_COMANDO").Value & " WHERE " & Rst_Limpeza.Fields("").Value & "" & Rst_Limpeza.Fields("").Value & ""

                            Case Else

                                Campo_Data_Type_Coluna = Rst_Limpeza.Fields("TIPO_COMANDO").Value

                        End Select

                        ' The filter is appended only when this row's column equals the first
                        ' row's marker. With a marker of "PRECO", a "PRECO" row gets " AND
                        ' CD_PERSIST IS NULL" and a "CUSTO" row does not.
                        If Campo_Editavel <> "" Then
                            If Campo_Editavel = Campo_Coluna Then
                                Campo_Data_Type_Coluna = Campo_Data_Type_Coluna & " AND CD_PERSIST IS NULL"
                            End If
                        End If

                        st_Status.Text = "Efetuando o Comando..."
                        Application.DoEvents()

                        ' The command is rebuilt for every row. It stays blank when the count
                        ' check finds rows and Get_DataType_Coluna_Tabela_Local returns True; in
                        ' that case nothing runs and the row is simply skipped.
                        Comando_Limpeza = String.Empty
                        If Registro_Tabela > 0 Then
                            st_Status.Text = "Alterando o Status..."
                            Application.DoEvents()

                            ' A count of zero or less for the name built from the table and the
                            ' column sends the row to a direct insert. That insert carries
                            ' CD_PARENT only when it is nonblank.
                            If Busca_Count("COUNT(*)", "FROM " & Vetor_Tabela(i) & "" & Campo_Coluna & "_ATU") <= 0 Then
                                Comando_Limpeza = Comando_Limpeza & "INSERT INTO " & Vetor_Tabela(i) & "_ATU "
                                If Trim(Campo_Default_Value) = "" Then
                                    Comando_Limpeza = Comando_Limpeza & "" & Campo_Coluna & "" & Campo_Data_Type_Coluna & "" & Rst_Limpeza.Fields("").Value & " - "
                                Else
                                    Comando_Limpeza = Comando_Limpeza & "" & Campo_Coluna & "" & Campo_Data_Type_Coluna & "" & Campo_Default_Value & "" & Rst_Limpeza.Fields("").Value & " - "
                                End If
                            Else
                                ' When the helper returns False, an insert built from the row is
                                ' added. Campo_Persist_Limpeza was cleared at the start of the
                                ' row, so the second insert is added only when the value is
                                ' nonblank after this call.
                                If Not Get_DataType_Coluna_Tabela_Local(Campo_Data_Type_Coluna, CStr(Rst_Limpeza.Fields("").Value), CStr(IIf(Trim(Campo_Default_Value) = "", "", Campo_Default_Value)), Vetor_Tabela(i), Campo_Coluna, Campo_Persist_Limpeza, False) Then
                                    Comando_Limpeza = Comando_Limpeza & "INSERT INTO " & Vetor_Tabela(i) & "_ATU "
                                    Comando_Limpeza = Comando_Limpeza & "" & Campo_Coluna & "" & Campo_Data_Type_Coluna & "" & Rst_Limpeza.Fields("").Value & " - "
                                    If Trim(Campo_Persist_Limpeza) <> "" Then
                                        Comando_Limpeza = Comando_Limpeza & "INSERT INTO " & Vetor_Tabela(i) & "_ATU "
                                        Comando_Limpeza = Comando_Limpeza & "" & Campo_Persist_Limpeza & "" & Campo_Default_Value & "" & Campo_Coluna & " - "
                                    End If
                                End If
                            End If
                        Else
                            ' This branch runs only while Registro_Tabela is not positive, which
                            ' in practice means the first row when the count above was zero.
                            st_Status.Text = ""
                            Application.DoEvents()

                            If Busca_Count("COUNT(*)", "FROM " & Vetor_Tabela(i) & "" & Campo_Coluna & "_ATU") <= 0 Then
                                Comando_Limpeza = Comando_Limpeza & "" & Vetor_Tabela(i) & "_ATU "
                                Comando_Limpeza = Comando_Limpeza & " VALUES ("
                                If Trim(Campo_Default_Value) = "" Then
                                    Comando_Limpeza = Comando_Limpeza & " " & Campo_Coluna & "" & Campo_Data_Type_Coluna & "" & Rst_Limpeza.Fields("").Value & " - "
                                Else
                                    Comando_Limpeza = Comando_Limpeza & " " & Campo_Coluna & "" & Campo_Data_Type_Coluna & "" & Campo_Default_Value & "" & Rst_Limpeza.Fields("").Value & " - "
                                End If
                                Comando_Limpeza = Comando_Limpeza & ")"
                            End If

                            ' Forcing the count to 1 sends the remaining rows of this table
                            ' through the first branch.
                            Registro_Tabela = 1
                        End If

                        ' Blank commands are skipped. MoveNext is called in the success path, the
                        ' failure path and the skip path, so a failing statement never stalls the
                        ' loop. Each failure adds the method name, the message and the SQL text to
                        ' Erros.
                        If Trim(Comando_Limpeza) <> "" Then
                            lst_Atualizacao.Items.Add("" & Vetor_Tabela(i))
                            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)

                            Try
                                st_Status.Text = "" & Vetor_Tabela(i)
                                Application.DoEvents()
                                CnBanco.Execute(Comando_Limpeza)
                                Rst_Limpeza.MoveNext()
                            Catch ex As Exception
                                Erros = Erros & "" & Chr(13) & "Ocorreu o seguinte erro na Rotina: " & Reflection.MethodBase.GetCurrentMethod().Name & " - " & ex.Message & Chr(13) & "Comando SQL: " & Comando_Limpeza & " - "
                                Rst_Limpeza.MoveNext()
                            End Try
                        Else
                            Rst_Limpeza.MoveNext()
                        End If

                    End While

                End If

                bar_Progresso.Value = bar_Progresso.Value + 1

            Next

            ' The second pass reopens the recordset per table and, when a field of its first row
            ' yields a zero count, collapses all of its rows into one INSERT.
            bar_Progresso.Value = 0
            bar_Progresso.Maximum = Vetor_Tabela.Length

            For i = 0 To Vetor_Tabela.Length - 1

                bar_Progresso_Tabela.Value = 0
                lst_Atualizacao.Items.Add("" & Vetor_Tabela(i))
                lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)

                st_Status.Text = ""
                Application.DoEvents()

                If Rst_Limpeza.State = 1 Then Rst_Limpeza.Close()

                Select_Limpeza = "" & Vetor_Tabela(i) & ""

                Rst_Limpeza.Open(Select_Limpeza, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                Select_Limpeza = String.Empty

                If Rst_Limpeza.RecordCount > 0 Then

                    bar_Progresso_Tabela.Maximum = Rst_Limpeza.RecordCount
                    Registro_Tabela = 0
                    ' The field read from the first row decides the count for the whole table.
                    ' Rows after the first only contribute values.
                    Campo_Limpeza = Rst_Limpeza.Fields("").Value
                    Registro_Tabela = Busca_Count("", "" & Campo_Limpeza & "_ATU")

                    If Registro_Tabela <= 0 Then
                        lst_Atualizacao.Items.Add("Registro " & Vetor_Tabela(i))
                        lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                        st_Status.Text = "Alterando o Status... "
                        Application.DoEvents()

                        Comando_Limpeza = String.Empty
                        Comando_Limpeza = Comando_Limpeza & "INSERT INTO " & Vetor_Tabela(i) & "_ATU "
                        Comando_Limpeza = Comando_Limpeza & "( ID_ATUALIZACAO_SCRIPTS_" & Campo_Limpeza & " )"
                        Comando_Limpeza = Comando_Limpeza & " VALUES ("

                        ' Each row appends its CAMPO_EDITAVEL followed by a comma. Two rows "1"
                        ' and "2" give " VALUES ( 1, 2," before the trailing comma is cut.
                        While Not Rst_Limpeza.EOF
                            bar_Progresso_Tabela.Value = bar_Progresso_Tabela.Value + 1
                            Comando_Limpeza = Comando_Limpeza & " " & Rst_Limpeza.Fields("CAMPO_EDITAVEL").Value & ","
                            Rst_Limpeza.MoveNext()
                        End While

                        ' RecordCount was positive, so at least one value and its comma were
                        ' added. Removing the last character turns " 1, 2," into " 1, 2" before
                        ' ")" closes the list.
                        If Microsoft.VisualBasic.Right(Comando_Limpeza, 1) = "," Then
                            Comando_Limpeza = Mid(Comando_Limpeza, 1, Len(Comando_Limpeza) - 1)
                        End If

                        Comando_Limpeza = Comando_Limpeza & ")"

                        ' Only this single statement is guarded. A failure is logged and the loop
                        ' moves on to the next table.
                        Try
                            CnBanco.Execute(Comando_Limpeza)
                        Catch ex As Exception
                            Erros = Erros & "" & Chr(13) & "Ocorreu o seguinte erro na Rotina: " & Reflection.MethodBase.GetCurrentMethod().Name & " - " & ex.Message & Chr(13) & "Comando SQL: " & Comando_Limpeza & " - "
                        End Try

                    End If

                End If

                bar_Progresso.Value = bar_Progresso.Value + 1

            Next

            ' The third pass checks a count for every row, not just the first, and runs one INSERT
            ' per row whose count is zero or less.
            bar_Progresso.Value = 0
            bar_Progresso.Maximum = Vetor_Tabela.Length

            For i = 0 To Vetor_Tabela.Length - 1

                bar_Progresso_Tabela.Value = 0

                lst_Atualizacao.Items.Add("DELETE DUPLICIDADE - TABELA: " & Vetor_Tabela(i))
                lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)

                st_Status.Text = "Efetuando DELETE/INSERT Manual"
                Application.DoEvents()

                If Rst_Limpeza.State = 1 Then
                    Rst_Limpeza.Close()
                End If

                Select_Limpeza = "" & Vetor_Tabela(i) & "_ATU"

                Rst_Limpeza.Open(Select_Limpeza, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                Select_Limpeza = String.Empty

                If Rst_Limpeza.RecordCount > 0 Then

                    Registro_Tabela = 0
                    bar_Progresso_Tabela.Maximum = Rst_Limpeza.RecordCount

                    While Not Rst_Limpeza.EOF

                        ' Tabela_Limpeza changes on each row and drives both the count and the
                        ' inserted text, so each row is judged on its own.
                        Tabela_Limpeza = Rst_Limpeza.Fields("").Value
                        bar_Progresso_Tabela.Value = bar_Progresso_Tabela.Value + 1
                        Registro_Tabela = Busca_Count("", "" & Tabela_Limpeza & "_ATU")

                        If Registro_Tabela <= 0 Then
                            lst_Atualizacao.Items.Add("" & Vetor_Tabela(i))
                            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)

                            st_Status.Text = ""
                            Application.DoEvents()

                            Comando_Limpeza = String.Empty
                            Comando_Limpeza = Comando_Limpeza & "INSERT INTO " & Vetor_Tabela(i) & ""
                            Comando_Limpeza = Comando_Limpeza & "( ID_ATUALIZACAO_SCRIPTS_" & Tabela_Limpeza & "" & Rst_Limpeza.Fields("").Value & "" & Rst_Limpeza.Fields("").Value & "" & Rst_Limpeza.Fields("").Value & "" & " - "

                            ' As in the first pass, MoveNext runs whether the insert succeeds or
                            ' fails, and the SQL text goes into Erros on failure.
                            Try
                                CnBanco.Execute(Comando_Limpeza)
                                Rst_Limpeza.MoveNext()
                            Catch ex As Exception
                                Erros = Erros & "" & Chr(13) & "Ocorreu o seguinte erro na Rotina: " & Reflection.MethodBase.GetCurrentMethod().Name & " - " & ex.Message & Chr(13) & "Comando SQL: " & Comando_Limpeza & " - "
                                Rst_Limpeza.MoveNext()
                            End Try
                        Else
                            Rst_Limpeza.MoveNext()
                        End If

                    End While

                End If

                bar_Progresso.Value = bar_Progresso.Value + 1

            Next

            ' In the fourth pass the Try covers the whole table iteration. The first failing
            ' statement abandons the remaining rows of that table, logs the message without SQL
            ' text, and moves on to the next table.
            bar_Progresso.Value = 0
            bar_Progresso.Maximum = Vetor_Tabela.Length

            For i = 0 To Vetor_Tabela.Length - 1

                bar_Progresso_Tabela.Value = 0

                Try
                    lst_Atualizacao.Items.Add("" & Vetor_Tabela(i))
                    lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)

                    st_Status.Text = ""
                    Application.DoEvents()

                    If Rst_Limpeza.State = 1 Then
                        Rst_Limpeza.Close()
                    End If

                    Select_Limpeza = "" & Vetor_Tabela(i) & "_ATU"

                    Rst_Limpeza.Open(Select_Limpeza, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                    Select_Limpeza = String.Empty

                    Registro_Tabela = 0

                    If Rst_Limpeza.RecordCount > 0 Then

                        bar_Progresso_Tabela.Maximum = Rst_Limpeza.RecordCount

                        st_Status.Text = ""
                        Application.DoEvents()

                        ' The count is taken once, from a field of the first row, before the row
                        ' loop starts.
                        Registro_Tabela = Busca_Count("", "" & Rst_Limpeza.Fields("").Value & "_ATU")
                        ' The statement text is read from each row's NOME_VIEW and executed once
                        ' for that row.

                        While Not Rst_Limpeza.EOF

                            Campo_Limpeza_Anterior = Rst_Limpeza.Fields("NOME_VIEW").Value

                            lst_Atualizacao.Items.Add("" & Vetor_Tabela(i))
                            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)

                            If Registro_Tabela > 0 Then
                                st_Status.Text = ""
                                Application.DoEvents()
                                ' Mid starting at position 7 drops the first six characters of
                                ' NOME_VIEW, so "123456XYZ" runs as "XYZ". Passing the full length
                                ' as the count is harmless because Mid stops at the end of the
                                ' string. Both branches execute the same text.
                                CnBanco.Execute("" & Mid(Campo_Limpeza_Anterior, 7, Len(Campo_Limpeza_Anterior)))
                            Else
                                st_Status.Text = ""
                                Application.DoEvents()
                                CnBanco.Execute("" & Mid(Campo_Limpeza_Anterior, 7, Len(Campo_Limpeza_Anterior)))
                            End If

                            ' The inner bar advances only after a successful Execute. A failure
                            ' leaves the loop through the outer Catch before this line is reached.
                            bar_Progresso_Tabela.Value = bar_Progresso_Tabela.Value + 1
                            Rst_Limpeza.MoveNext()

                        End While

                    End If

                Catch ex As Exception
                    Erros = Erros & "" & Chr(13) & "Ocorreu o seguinte erro na Rotina: " & Reflection.MethodBase.GetCurrentMethod().Name & " - " & ex.Message & " - "
                End Try

                bar_Progresso.Value = bar_Progresso.Value + 1

            Next

            ' This block is not per table. It opens one recordset, and the outer bar is resized to
            ' its row count and reused as a per-row counter.
            Try
                lst_Atualizacao.Items.Add("")
                lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)

                st_Status.Text = ""
                Application.DoEvents()

                If Rst_Limpeza.State = 1 Then
                    Rst_Limpeza.Close()
                End If

                Select_Limpeza = ""

                Rst_Limpeza.Open(Select_Limpeza, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                Select_Limpeza = String.Empty

                Registro_Tabela = 0

                If Rst_Limpeza.RecordCount > 0 Then

                    bar_Progresso.Value = 0
                    bar_Progresso.Maximum = Rst_Limpeza.RecordCount

                    While Not Rst_Limpeza.EOF

                        Campo_Sub_Limpeza = Rst_Limpeza.Fields("").Value

                        st_Status.Text = ""
                        Application.DoEvents()

                        ' Each row gets its own count from Campo_Sub_Limpeza. Only rows with a
                        ' positive count run their two statements.
                        Registro_Tabela = Busca_Count("", "" & Campo_Sub_Limpeza & "_ATU")
                        Campo_Limpeza_Anterior = Rst_Limpeza.Fields("NOME_VIEW").Value

                        If Registro_Tabela > 0 Then
                            lst_Atualizacao.Items.Add("" & Campo_Sub_Limpeza)
                            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)

                            st_Status.Text = "" & Campo_Sub_Limpeza & ""
                            Application.DoEvents()

                            ' Within a row, the statement built from a field and Campo_Sub_Limpeza
                            ' always runs before the NOME_VIEW text trimmed from character 7. If
                            ' the first one fails, the second is never attempted.
                            CnBanco.Execute("" & Rst_Limpeza.Fields("").Value & "" & Campo_Sub_Limpeza)

                            st_Status.Text = ""
                            Application.DoEvents()

                            CnBanco.Execute("" & Mid(Campo_Limpeza_Anterior, 7, Len(Campo_Limpeza_Anterior)))
                        End If

                        bar_Progresso.Value = bar_Progresso.Value + 1
                        Rst_Limpeza.MoveNext()

                    End While

                End If

            Catch ex As Exception
                ' One Try covers the whole block, so the first failure ends it for all remaining
                ' rows. The log entry has no SQL text.
                Erros = Erros & "" & Chr(13) & "Ocorreu o seguinte erro na Rotina: " & Reflection.MethodBase.GetCurrentMethod().Name & " - " & ex.Message & " - "
            End Try

            ' The outer bar is reset to a per-table count here, because the block above repurposed
            ' it for rows.
            bar_Progresso.Value = 0
            bar_Progresso.Maximum = Vetor_Tabela.Length

            For i = 0 To Vetor_Tabela.Length - 1

                bar_Progresso_Tabela.Value = 0

                Try
                    lst_Atualizacao.Items.Add("" & Vetor_Tabela(i))
                    lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)

                    st_Status.Text = ""
                    Application.DoEvents()

                    If Rst_Limpeza.State = 1 Then
                        Rst_Limpeza.Close()
                    End If

                    Select_Limpeza = "" & Vetor_Tabela(i) & ""

                    Rst_Limpeza.Open(Select_Limpeza, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                    Select_Limpeza = String.Empty

                    If Rst_Limpeza.RecordCount > 0 Then

                        bar_Progresso_Tabela.Maximum = Rst_Limpeza.RecordCount

                        While Not Rst_Limpeza.EOF

                            lst_Atualizacao.Items.Add("" & Vetor_Tabela(i))
                            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)

                            st_Status.Text = ""
                            Application.DoEvents()

                            ' Each row's statement has its own Try, so one failing row does not
                            ' stop the others. The inner bar advances in both paths so it still
                            ' reaches its maximum.
                            Try
                                CnBanco.Execute("" & Rst_Limpeza.Fields("").Value & "" & Vetor_Tabela(i) & "" & Rst_Limpeza.Fields("").Value & "_ATU")
                                bar_Progresso_Tabela.Value = bar_Progresso_Tabela.Value + 1
                                Rst_Limpeza.MoveNext()
                            Catch ex As Exception
                                bar_Progresso_Tabela.Value = bar_Progresso_Tabela.Value + 1
                                Erros = Erros & "" & Chr(13) & "Ocorreu o seguinte erro na Rotina: " & Reflection.MethodBase.GetCurrentMethod().Name & " - " & ex.Message & " - "
                                Rst_Limpeza.MoveNext()
                            End Try

                        End While

                    End If

                Catch ex As Exception
                    ' This outer Catch handles failures outside the per-row Try, such as opening
                    ' the recordset, and skips only the current table.
                    Erros = Erros & "" & Chr(13) & "Ocorreu o seguinte erro na Rotina: " & Reflection.MethodBase.GetCurrentMethod().Name & " - " & ex.Message & " - "
                End Try

                bar_Progresso.Value = bar_Progresso.Value + 1

            Next

            '########################################################
            '############ TABELAS SEM ATUALIZAÇÃO DE SCRIPTS #########
            '########################################################
            bar_Progresso.Value = 0
            bar_Progresso.Maximum = Vetor_Tabela.Length

            For i = 0 To Vetor_Tabela.Length - 1

                bar_Progresso_Tabela.Value = 0

                Try
                    lst_Atualizacao.Items.Add("UPDATE / DELETE / INSERT - TABELA: " & Vetor_Tabela(i))
                    lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)

                    st_Status.Text = "Efetuando Script da Tabela - Insert/Update/Delete"
                    Application.DoEvents()

                    If Rst_Limpeza.State = 1 Then Rst_Limpeza.Close()

                    ' Rows are read in ID_ATUALIZACAO_SCRIPTS_TRG order, so their statements
                    ' execute in that order.
                    Select_Limpeza = "SELECT *" & _
                                     "  FROM " & Vetor_Tabela(i) & "_ATU" & _
                                     " ORDER BY ID_ATUALIZACAO_SCRIPTS_TRG"

                    Rst_Limpeza.Open(Select_Limpeza, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                    Select_Limpeza = String.Empty

                    If Rst_Limpeza.RecordCount > 0 Then

                        RegistroEditavel = 0
                        Comando_Trigger = ""
                        Nome_Trigger = ""
                        bar_Progresso_Tabela.Maximum = Rst_Limpeza.RecordCount

                        While Not Rst_Limpeza.EOF

                            ' The TABELA column supplies the name used in the status text, in the
                            ' count and in the statement.
                            Nome_Trigger = Rst_Limpeza.Fields("TABELA").Value

                            lst_Atualizacao.Items.Add("" & Vetor_Tabela(i) & "" & Nome_Trigger)
                            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)

                            st_Status.Text = "Efetuando around da Tabela " & Nome_Trigger & " - "
                            Application.DoEvents()

                            ' RegistroEditavel only decides whether one more piece is appended
                            ' before execution. It does not prevent the statement from running.
                            RegistroEditavel = Busca_Count("", "" & Nome_Trigger & "" & Vetor_Tabela(i) & "")

                            VetorCampo = Rst_Limpeza.Fields("TRIGGER_COMPLETO").Value
                            ' TRIGGER_COMPLETO is split on commas so each item can be trimmed and
                            ' rejoined with single spacing. "A ,B" becomes " A, B" once the
                            ' trailing comma is cut. Text without a comma yields one element and
                            ' is used unchanged after a leading space.
                            ArrayLinhas = Split(VetorCampo, ",")

                            If ArrayLinhas.Length > 1 Then

                                VetorCampo = ""

                                For lngContadorLinhas = 0 To ArrayLinhas.Length - 1
                                    VetorCampo = VetorCampo & " " & Trim(ArrayLinhas(lngContadorLinhas)) & ","
                                Next

                                ' The loop adds a comma after every item, so the last character is
                                ' always a comma and is removed here.
                                VetorCampo = Mid(VetorCampo, 1, Len(VetorCampo) - 1)
                            Else
                                VetorCampo = " " & Rst_Limpeza.Fields("TRIGGER_COMPLETO").Value & ""
                            End If

                            st_Status.Text = "Efetuando Inserts - " & Nome_Trigger & " Registro(s)..."
                            Application.DoEvents()

                            ' FLG_INSERT is compared as a Boolean. Both branches build the same
                            ' text from the TABELA value and the table name.
                            If Rst_Limpeza.Fields("FLG_INSERT").Value = True Then
                                Comando_Trigger = "" & Nome_Trigger & "" & Vetor_Tabela(i) & ""
                            Else
                                Comando_Trigger = "" & Nome_Trigger & "" & Vetor_Tabela(i) & ""
                            End If

                            Comando_Trigger = Comando_Trigger & ""
                            Comando_Trigger = Comando_Trigger & VetorCampo
                            Comando_Trigger = Comando_Trigger & ""

                            ' FLG_UPDATE and FLG_DELETE are each appended after " - " only when
                            ' they are nonblank after trimming.
                            If Trim(Rst_Limpeza.Fields("FLG_UPDATE").Value) <> "" Then
                                Comando_Trigger = Comando_Trigger & " - " & "" & Rst_Limpeza.Fields("FLG_UPDATE").Value & ""
                            End If

                            If Trim(Rst_Limpeza.Fields("FLG_DELETE").Value) <> "" Then
                                Comando_Trigger = Comando_Trigger & " - " & "" & Rst_Limpeza.Fields("FLG_DELETE").Value & ""
                            End If

                            If RegistroEditavel > 0 Then
                                Comando_Trigger = Comando_Trigger & ""
                            End If

                            ' Every statement in this pass has its own Try. Failures record the
                            ' full text, and the progress bar and MoveNext run afterwards in
                            ' either case.
                            Try
                                Comando_Trigger = "" & Comando_Trigger
                                CnBanco.Execute(Comando_Trigger)
                            Catch ex As Exception
                                Erros = Erros & "" & Chr(13) & "Ocorreu o seguinte erro na Rotina: " & Reflection.MethodBase.GetCurrentMethod().Name & " - " & ex.Message & Chr(13) & "Comando SQL: " & Comando_Trigger & " - "
                            End Try

                            bar_Progresso_Tabela.Value = bar_Progresso_Tabela.Value + 1

                            Rst_Limpeza.MoveNext()

                        End While

                    End If

                Catch ex As Exception
                    ' This handler catches failures outside the per-row Try, for example a
                    ' recordset that will not open, and continues with the next table.
                    Erros = Erros & "" & Chr(13) & "Ocorreu o seguinte erro na Rotina: " & Reflection.MethodBase.GetCurrentMethod().Name & " - " & ex.Message & " - "
                End Try

                bar_Progresso.Value = bar_Progresso.Value + 1

            Next

            '########################################################
            '############ TABELAS DE VIEWS         ##################
            '########################################################
            bar_Progresso.Value = 0
            bar_Progresso.Maximum = Vetor_View.Length

            For i = 0 To Vetor_View.Length - 1

                bar_Progresso_Tabela.Value = 0

                Try
                    lst_Atualizacao.Items.Add("INSERT - VIEW: " & Vetor_View(i))
                    lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)

                    st_Status.Text = "Efetuando Script da View"
                    Application.DoEvents()

                    If Rst_Limpeza.State = 1 Then
                        Rst_Limpeza.Close()
                    End If

                    Select_Limpeza = "SELECT * " & _
                                     "  FROM " & Vetor_View(i) & "_ATU"

                    Rst_Limpeza.Open(Select_Limpeza, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                    Select_Limpeza = String.Empty

                    Registro_Tabela = 0

                    If Rst_Limpeza.RecordCount > 0 Then

                        ' Only the first row's NOME_VIEW is used, so at most one statement runs
                        ' per view however many rows the _ATU table holds.
                        Tabela_Limpeza_Anterior = Rst_Limpeza.Fields("NOME_VIEW").Value

                        bar_Progresso_Tabela.Maximum = Rst_Limpeza.RecordCount

                        Registro_Tabela = Busca_Count("COUNT(*)", "FROM " & Vetor_View(i) & "_ATU")

                        lst_Atualizacao.Items.Add("VIEW - " & Vetor_View(i))
                        lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)

                        If Registro_Tabela > 0 Then
                            st_Status.Text = ""
                            Application.DoEvents()
                            ' The leading six characters are dropped exactly as in the fourth
                            ' pass. Both branches run the same statement, so the count only
                            ' affects which branch is taken.
                            CnBanco.Execute("" & Mid(Tabela_Limpeza_Anterior, 7, Len(Tabela_Limpeza_Anterior)))
                        Else
                            st_Status.Text = ""
                            Application.DoEvents()
                            CnBanco.Execute("" & Mid(Tabela_Limpeza_Anterior, 7, Len(Tabela_Limpeza_Anterior)))
                        End If

                        ' The inner bar advances once per view, not once per row, so it can stop
                        ' short of its maximum when the view has several rows.
                        bar_Progresso_Tabela.Value = bar_Progresso_Tabela.Value + 1

                    End If

                Catch ex As Exception
                    ' A failing view statement is logged without SQL text, and the loop continues
                    ' with the next view.
                    Erros = Erros & "" & Chr(13) & "Ocorreu o seguinte erro na Rotina: " & Reflection.MethodBase.GetCurrentMethod().Name & " - " & ex.Message & " - "
                End Try

                bar_Progresso.Value = bar_Progresso.Value + 1

            Next

            ' The shared recordset is closed if still open and released only after every pass has
            ' run.
            If Rst_Limpeza.State = 1 Then Rst_Limpeza.Close()

            Rst_Limpeza = Nothing

            ' Erros is never cleared inside this method, so Ds_Log_Database receives this run's
            ' messages appended to whatever Erros already held.
            Ds_Log_Database = Erros
            st_Status.Text = "Atualização das Tabelas - Concluído"

        Catch ex As Exception
            ' Only exceptions not caught by an inner Try reach this handler, such as a failed Open
            ' in the first three passes. It stops the remaining passes, stores the log and hands
            ' the message plus the method name to Trata_Erros.
            Erros = Erros & "" & Chr(13) & "Ocorreu o seguinte erro na Rotina: " & Reflection.MethodBase.GetCurrentMethod().Name & " - " & ex.Message & " - "
            Ds_Log_Database = Erros
            Trata_Erros(ex.Message & "" & Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Sub
#End Region


End Class
