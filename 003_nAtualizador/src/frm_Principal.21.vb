' Brings a database's tables, indexes, foreign keys, triggers and views in line with definitions
' kept in the metadata tables PK_COL, DS_COL, IX_COL, FK_COL, TG_COL, DU_LOG and VW_COL. The
' method body works through a fixed sequence of phases, each looping over the names in
' Vetor_Tabela (or Vetor_View for views), reading that name's metadata rows and building DDL text
' for whatever INFORMATION_SCHEMA shows as missing or different. Every query and statement goes
' through the single connection Procedures.CnBanco, and one recordset is reopened for each phase.
' Failures are appended to the form-level text Erros, which ends up in Ds_Log_Database, while
' lst_Atualizacao, st_Status and the two progress bars report progress as it goes.
Imports ADODB


Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The phases run in this order: columns, unique indexes, foreign keys, triggers per table,
    ''' enabling of triggers, the DU_LOG record update, then views. Most statements sit in their own
    ''' Try, so a failed statement is logged in Erros and the loop carries on. Only an error outside
    ''' those inner blocks reaches the outer Catch, which logs it and hands it to
    ''' Procedures.Trata_Erros.
    ''' </summary>
    Private Sub Atualiza_Scripts_PDV(Optional ByVal X_Trigger As Boolean = False)

        Try
            Exit Sub
            Dim Rst_Tabela As ADODB.Recordset
            ' This recordset is reused by every phase and is bound to Procedures.CnBanco, so the
            ' metadata reads and the DDL they produce go through the same connection.
            Dim Rst_Tabela_AX As New ADODB.Recordset
            Rst_Tabela_AX.ActiveConnection = Procedures.CnBanco
            Dim Ds_Select, Ds_Alter, Ds_P_Key, Ds_Campo, Ds_DataType, Ds_Coluna_Anterior, Ds_Campo_Where, Ds_Indice, Ds_Chave, Ds_Script_Trigger, Ds_Trigger, Ds_Script_View As String
            Dim I As Integer
            Dim Ln_Quant_Registro, Ln_Count As Long
            ' Column phase: each table name in Vetor_Tabela is compared, column by column, with
            ' its DS_COL definition.
            For I = 0 To Vetor_Tabela.Length - 1
                bar_Progresso_Tabela.Value = 0
                ' State 1 is ADO's open state, and an ADO recordset cannot be opened again while
                ' it is open, so each query first closes the previous one.
                If Rst_Tabela_AX.State = 1 Then Rst_Tabela_AX.Close()
                Ds_Select = "SELECT PP_COLU AS DS_COLU FROM PK_COL WHERE PP_FILE = '" & Vetor_Tabela(I) & "'"
                Rst_Tabela_AX.Open(Ds_Select, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                Ds_Select = ""
                If Rst_Tabela_AX.RecordCount > 0 Then
                    ' The cursor sits on the first row after Open, so only one PK_COL column per
                    ' table is taken as the primary key; with no row the key is empty and no
                    ' column gets PRIMARY KEY.
                    Ds_P_Key = Rst_Tabela_AX.Fields("DS_COLU").Value
                Else
                    Ds_P_Key = ""
                End If
                Dim Ln_Item_Tabela = lst_Atualizacao.Items.Add("** VALIDANDO ALTERAÇÕES NA TABELA " & Vetor_Tabela(I))
                ' Selecting the last entry keeps the newest message in view in the list.
                lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                st_Status.Text = "Validando compatibilidade da base dados, aguarde..."
                ' The work runs on the UI thread, so DoEvents lets the form repaint the list and
                ' status text between database calls.
                Application.DoEvents()
                If Rst_Tabela_AX.State = 1 Then Rst_Tabela_AX.Close()
                Ds_Select = "SELECT * FROM DS_COL WHERE DS_FILE = '" & Vetor_Tabela(I) & "'"
                Rst_Tabela_AX.Open(Ds_Select, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                Ds_Select = ""
                Ln_Quant_Registro = 0
                If Rst_Tabela_AX.RecordCount > 0 Then
                    st_Status.Text = "Validando campos..."
                    Application.DoEvents()
                    ' Counts tables with this name: 0 means the table does not exist yet and sends
                    ' each column into the CREATE TABLE branch below, while any other count sends
                    ' it into the ADD/MODIFY branch.
                    Ln_Quant_Registro = Procedures.Busca_Count("COUNT", "SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = '" & Vetor_Tabela(I) & "'")
                    bar_Progresso_Tabela.Maximum = Rst_Tabela_AX.RecordCount
                    Do While Not Rst_Tabela_AX.EOF
                        ' Cleared for each column so that a previous-column name left over from
                        ' the last row cannot produce a CHANGE COLUMN statement for this one.
                        Ds_Coluna_Anterior = ""
                        Ds_Campo = Rst_Tabela_AX.Fields("DS_COLU").Value
                        ' A null DS_CAMP becomes an empty string so the Trim tests below can treat
                        ' "no default" uniformly.
                        If IsDBNull(Rst_Tabela_AX.Fields("DS_CAMP").Value) Then
                            Ds_Campo_Where = ""
                        Else
                            Ds_Campo_Where = Rst_Tabela_AX.Fields("DS_CAMP").Value
                        End If
                        bar_Progresso_Tabela.Value += 1
                        ' The type text starts with the DS_TYPE code itself, for example DS_TYPE
                        ' "C" with DS_LEN 10 gives "C(10)", "D" gives "D DATETIME", and "B" with
                        ' DS_PREC 12 and DS_DEC 2 gives "B(12,2)"; any other code is used as it
                        ' stands.
                        Select Case Rst_Tabela_AX.Fields("DS_TYPE").Value
                            Case "C", "N"
                                Ds_DataType = Rst_Tabela_AX.Fields("DS_TYPE").Value & "(" & Rst_Tabela_AX.Fields("DS_LEN").Value & ")"
                            Case "D"
                                Ds_DataType = Rst_Tabela_AX.Fields("DS_TYPE").Value & " DATETIME"
                            Case "B", "L"
                                Ds_DataType = Rst_Tabela_AX.Fields("DS_TYPE").Value & "(" & Rst_Tabela_AX.Fields("DS_PREC").Value & "," & Rst_Tabela_AX.Fields("DS_DEC").Value & ")"
                            Case Else
                                Ds_DataType = Rst_Tabela_AX.Fields("DS_TYPE").Value
                        End Select
                        ' Adds PRIMARY KEY only to the column whose name matches the single PK_COL
                        ' column read above.
                        If Ds_P_Key <> "" Then
                            If Ds_P_Key = Ds_Campo Then
                                Ds_DataType &= " PRIMARY KEY"
                            End If
                        End If
                        st_Status.Text = "Validando compatibilidade da base dados..."
                        Application.DoEvents()
                        Ds_Alter = ""
                        If Ln_Quant_Registro > 0 Then
                            st_Status.Text = "Verificando campos padrão..."
                            Application.DoEvents()
                            ' A count of 0 means the column is absent, so an ADD COLUMN is built
                            ' and placed after DS_ANTERIOR, e.g. "ALTER TABLE T ADD COLUMN X C(10)
                            ' AFTER Y", with DEFAULT inserted before AFTER when DS_CAMP is filled.
                            If Procedures.Busca_Count("COUNT", "SELECT COUNT(*) FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = '" & Vetor_Tabela(I) & "' AND COLUMN_NAME = '" & Ds_Campo & "'") <= 0 Then
                                Ds_Alter = Ds_Alter & "ALTER TABLE " & Vetor_Tabela(I) & " "
                                If Trim(Ds_Campo_Where) = "" Then
                                    Ds_Alter = Ds_Alter & "ADD COLUMN " & Ds_Campo & " " & Ds_DataType & " AFTER " & Rst_Tabela_AX.Fields("DS_ANTERIOR").Value & Chr(10)
                                Else
                                    Ds_Alter = Ds_Alter & "ADD COLUMN " & Ds_Campo & " " & Ds_DataType & " DEFAULT " & Ds_Campo_Where & " AFTER " & Rst_Tabela_AX.Fields("DS_ANTERIOR").Value & Chr(10)
                                End If
                            ElseIf Not Get_DataType_Coluna_Tabela_Local(Ds_DataType, Rst_Tabela_AX.Fields("DS_ANTERIOR").Value, IIf(Trim(Ds_Campo_Where) = "", "", Ds_Campo_Where), Vetor_Tabela(I), Ds_Campo, Ds_Coluna_Anterior, False) Then
                                Ds_Alter = Ds_Alter & "ALTER TABLE " & Vetor_Tabela(I) & " "
                                Ds_Alter = Ds_Alter & "MODIFY COLUMN " & Ds_Campo & " " & Ds_DataType & " AFTER " & Rst_Tabela_AX.Fields("DS_ANTERIOR").Value & Chr(10)
                                ' When Ds_Coluna_Anterior is non-empty after the comparison, a
                                ' second statement is appended to the same text with CHANGE COLUMN
                                ' for that column.
                                If Trim(Ds_Coluna_Anterior) <> "" Then
                                    Ds_Alter = Ds_Alter & "ALTER TABLE " & Vetor_Tabela(I) & " "
                                    Ds_Alter = Ds_Alter & "CHANGE COLUMN " & Ds_Coluna_Anterior & " DEFAULT " & Ds_Campo_Where & " AFTER COLUMN " & Ds_Campo & Chr(10)
                                End If
                            End If
                        Else
                            ' Reached while the table is still missing from
                            ' INFORMATION_SCHEMA.TABLES.
                            st_Status.Text = "Verificando ordem dos campo..."
                            Application.DoEvents()
                            ' The table is created holding just this one column, with its type and
                            ' optional default.
                            If Procedures.Busca_Count("COUNT", "SELECT COUNT(*) FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = '" & Vetor_Tabela(I) & "' AND COLUMN_NAME = '" & Ds_Campo & "'") <= 0 Then
                                Ds_Alter = Ds_Alter & "CREATE TABLE " & Vetor_Tabela(I) & " "
                                Ds_Alter &= " ("
                                If Trim(Ds_Campo_Where) = "" Then
                                    Ds_Alter = Ds_Alter & " " & Ds_Campo & " " & Ds_DataType & Chr(10)
                                Else
                                    Ds_Alter = Ds_Alter & " " & Ds_Campo & " " & Ds_DataType & " DEFAULT " & Ds_Campo_Where & Chr(10)
                                End If
                                Ds_Alter &= ")"
                            End If
                            ' Marks the table as existing once the first column has gone through
                            ' this branch, so later columns of the same table take the ADD COLUMN
                            ' path. With columns A, B and C for a missing table, A yields CREATE
                            ' TABLE and B and C each yield ALTER TABLE ... ADD COLUMN.
                            Ln_Quant_Registro = 1
                        End If
                        ' An empty Ds_Alter means the column already matches and nothing is
                        ' executed.
                        If Trim(Ds_Alter) <> "" Then
                            Dim Ln_Item_Alter = lst_Atualizacao.Items.Add("\__ALTERACAO NA TABELA " & Vetor_Tabela(I))
                            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                            ' The While True runs its body only once: both the success and the
                            ' Catch path advance the recordset and leave, so a failing statement
                            ' is logged and the next column is still processed.
                            While True
                                Try
                                    st_Status.Text = "Modificando a tabela " & Vetor_Tabela(I)
                                    Application.DoEvents()
                                    Procedures.CnBanco.Execute(Ds_Alter)
                                    Rst_Tabela_AX.MoveNext()
                                    Exit While
                                Catch ex As Exception
                                    ' Each logged error adds the method name and the exception
                                    ' message, separated by Chr(10) line feeds, to the running
                                    ' Erros text.
                                    Erros &= Chr(10) & "FUNÇÃO - " & System.Reflection.MethodBase.GetCurrentMethod().Name & Chr(10) & ex.Message & Chr(10)
                                    Rst_Tabela_AX.MoveNext()
                                    Exit While
                                End Try
                            End While
                        Else
                            ' Every branch must call MoveNext, otherwise the Do While would keep
                            ' revisiting the same DS_COL row and never reach EOF.
                            Rst_Tabela_AX.MoveNext()
                        End If
                    Loop
                End If
                ' The outer bar counts finished tables, one step per entry in Vetor_Tabela.
                bar_Progresso.Value += 1
            Next

            'Cria indexação
            bar_Progresso.Value = 0
            ' Index phase: the outer bar restarts with one step per table.
            bar_Progresso.Maximum = Vetor_Tabela.Length
            For I = 0 To Vetor_Tabela.Length - 1
                bar_Progresso_Tabela.Value = 0
                lst_Atualizacao.Items.Add("** PROCESSANDO INDEXAÇÃO NA TABELA " & Vetor_Tabela(I))
                lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                st_Status.Text = "Validando índices..."
                Application.DoEvents()
                If Rst_Tabela_AX.State = 1 Then Rst_Tabela_AX.Close()
                ' ORDER BY IX_SEQ sets the order in which the columns appear in the unique
                ' constraint.
                Ds_Select = "SELECT * FROM IX_COL WHERE IX_FILE = '" & Vetor_Tabela(I) & "' ORDER BY IX_SEQ ASC"
                Rst_Tabela_AX.Open(Ds_Select, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                Ds_Select = ""
                If Rst_Tabela_AX.RecordCount > 0 Then
                    bar_Progresso_Tabela.Maximum = Rst_Tabela_AX.RecordCount
                    Ln_Count = 0
                    ' The constraint name comes from the first IX_COL row only, and its presence
                    ' is checked in INFORMATION_SCHEMA.TABLE_CONSTRAINTS; when a constraint with
                    ' that name exists, nothing is done for this table.
                    Ds_Indice = Rst_Tabela_AX.Fields("IX_NOME").Value
                    Ln_Count = Procedures.Busca_Count("COUNT", "SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLE_CONSTRAINTS WHERE CONSTRAINT_NAME = '" & Ds_Indice & "'")
                    ' All IX_COL rows of the table go into one UNIQUE constraint, so the rows are
                    ' read only on this path and the per-table bar moves only when a constraint is
                    ' built.
                    If Ln_Count <= 0 Then
                        Dim Ln_Item_Indice = lst_Atualizacao.Items.Add("** CRIANDO INDEXAÇÃO NA TABELA " & Vetor_Tabela(I))
                        lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                        st_Status.Text = "Criando indexação..."
                        Application.DoEvents()
                        Ds_Alter = ""
                        Ds_Alter = Ds_Alter & "ALTER TABLE " & Vetor_Tabela(I) & " "
                        Ds_Alter = Ds_Alter & "ADD CONSTRAINT " & Ds_Indice & " UNIQUE"
                        Ds_Alter &= " ("
                        Do While Not Rst_Tabela_AX.EOF
                            bar_Progresso_Tabela.Value += 1
                            ' Each column is followed by a comma, leaving one extra comma after
                            ' the last column that is stripped below.
                            Ds_Alter = Ds_Alter & " " & Rst_Tabela_AX.Fields("DS_COLU").Value & ","
                            Rst_Tabela_AX.MoveNext()
                        Loop
                        ' For columns A and B the text is "... UNIQUE ( A, B," and becomes "...
                        ' UNIQUE ( A, B)" once the last comma is cut off and the parenthesis is
                        ' closed.
                        If Strings.Right(Ds_Alter, 1) = "," Then
                            Ds_Alter = Mid(Ds_Alter, 1, Len(Ds_Alter) - 1)
                        End If
                        Ds_Alter &= ")"
                        ' Runs once; a failed constraint is logged and the loop goes on to the
                        ' next table.
                        While True
                            Try
                                Dim Rst_Indice = Procedures.CnBanco.Execute(Ds_Alter)
                                Exit While
                            Catch ex As Exception
                                Erros &= Chr(10) & "FUNÇÃO - " & System.Reflection.MethodBase.GetCurrentMethod().Name & Chr(10) & ex.Message & Chr(10)
                                Exit While
                            End Try
                        End While
                    End If
                End If
                bar_Progresso.Value += 1
            Next

            bar_Progresso.Value = 0
            bar_Progresso.Maximum = Vetor_Tabela.Length
            ' Foreign key phase: each FK_COL row of a table describes one constraint.
            For I = 0 To Vetor_Tabela.Length - 1
                bar_Progresso_Tabela.Value = 0
                Dim Ln_Item_Chave = lst_Atualizacao.Items.Add("** PROCESSANDO CHAVES NA TABELA " & Vetor_Tabela(I))
                lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                st_Status.Text = "Validando chaves..."
                Application.DoEvents()
                If Rst_Tabela_AX.State = 1 Then Rst_Tabela_AX.Close()
                Ds_Select = "SELECT * FROM FK_COL WHERE FK_FILE = '" & Vetor_Tabela(I) & "'"
                Rst_Tabela_AX.Open(Ds_Select, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                Ds_Select = ""
                If Rst_Tabela_AX.RecordCount > 0 Then
                    Ln_Count = 0
                    bar_Progresso_Tabela.Maximum = Rst_Tabela_AX.RecordCount
                    Do While Not Rst_Tabela_AX.EOF
                        Ds_Chave = Rst_Tabela_AX.Fields("FK_NOME").Value
                        bar_Progresso_Tabela.Value += 1
                        ' Each constraint name is checked on its own, so already existing keys are
                        ' skipped and only missing ones are created.
                        Ln_Count = Procedures.Busca_Count("COUNT", "SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLE_CONSTRAINTS WHERE CONSTRAINT_NAME = '" & Ds_Chave & "'")
                        If Ln_Count <= 0 Then
                            Dim Ln_Item_Constraint = lst_Atualizacao.Items.Add("** CRIANDO CHAVE NA TABELA " & Vetor_Tabela(I))
                            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                            st_Status.Text = "Criando chave estrangeira..."
                            Application.DoEvents()
                            Ds_Alter = ""
                            Ds_Alter = Ds_Alter & "ALTER TABLE " & Vetor_Tabela(I) & " "
                            ' Produces, for example, "ALTER TABLE T ADD CONSTRAINT FK1 FOREIGN KEY
                            ' (C) REFERENCES R (ID)" from FK_NOME, FK_COLU, FK_REF_FILE and
                            ' FK_REF_COLU.
                            Ds_Alter = Ds_Alter & "ADD CONSTRAINT " & Ds_Chave & " FOREIGN KEY (" & Rst_Tabela_AX.Fields("FK_COLU").Value & ") REFERENCES " & Rst_Tabela_AX.Fields("FK_REF_FILE").Value & " (" & Rst_Tabela_AX.Fields("FK_REF_COLU").Value & ")" & Chr(10)
                            While True
                                Try
                                    Procedures.CnBanco.Execute(Ds_Alter)
                                    ' MoveNext sits in both the Try and the Catch so the row is
                                    ' left whether or not the statement succeeds.
                                    Rst_Tabela_AX.MoveNext()
                                    Exit While
                                Catch ex As Exception
                                    Erros &= Chr(10) & "FUNÇÃO - " & System.Reflection.MethodBase.GetCurrentMethod().Name & Chr(10) & ex.Message & Chr(10)
                                    Rst_Tabela_AX.MoveNext()
                                    Exit While
                                End Try
                            End While
                        Else
                            Rst_Tabela_AX.MoveNext()
                        End If
                    Loop
                End If
                bar_Progresso.Value += 1
            Next

            bar_Progresso.Value = 0
            bar_Progresso.Maximum = Vetor_Tabela.Length
            ' Trigger phase per table, run from the scripts stored in TG_COL.
            For I = 0 To Vetor_Tabela.Length - 1
                bar_Progresso_Tabela.Value = 0
                ' The Try wraps the whole loop for the table, so an error on one trigger skips
                ' that table's remaining triggers and moves on to the next table.
                While True
                    Try
                        lst_Atualizacao.Items.Add("** PROCESSANDO TRIGGER NA TABELA " & Vetor_Tabela(I))
                        lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                        st_Status.Text = "Validando triggers..."
                        Application.DoEvents()
                        If Rst_Tabela_AX.State = 1 Then Rst_Tabela_AX.Close()
                        Ds_Select = "SELECT * FROM TG_COL WHERE TG_FILE = '" & Vetor_Tabela(I) & "'"
                        Rst_Tabela_AX.Open(Ds_Select, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                        Ds_Select = ""
                        Ln_Count = 0
                        If Rst_Tabela_AX.RecordCount > 0 Then
                            bar_Progresso_Tabela.Maximum = Rst_Tabela_AX.RecordCount
                            st_Status.Text = "Validando Trigger..."
                            Application.DoEvents()
                            ' The trigger name and script are read from each TG_COL row in the
                            ' loop, so each row runs its own statement.
                            Do While Not Rst_Tabela_AX.EOF
                                ' A trigger with this name already in INFORMATION_SCHEMA.TRIGGERS
                                ' is altered, otherwise it is created.
                                Ln_Count = Procedures.Busca_Count("COUNT", "SELECT COUNT(*) FROM INFORMATION_SCHEMA.TRIGGERS WHERE TRIGGER_NAME = '" & Rst_Tabela_AX.Fields("TG_NAME").Value & "'")
                                Ds_Script_Trigger = Rst_Tabela_AX.Fields("DS_SCRIPT").Value
                                lst_Atualizacao.Items.Add("** PROCESSO TRIGGER DA TABELA " & Vetor_Tabela(I))
                                lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                                If Ln_Count > 0 Then
                                    st_Status.Text = "Alterando Trigger..."
                                    Application.DoEvents()
                                    ' The stored script's first six characters are replaced:
                                    ' "CREATE TRIGGER TG_X ..." keeps " TRIGGER TG_X ..." from
                                    ' position 7 and becomes "ALTER TRIGGER TG_X ...". Mid simply
                                    ' returns the rest when the length goes past the end.
                                    Procedures.CnBanco.Execute("ALTER" & Mid(Ds_Script_Trigger, 7, Len(Ds_Script_Trigger)))
                                Else
                                    st_Status.Text = "Criando Trigger..."
                                    Application.DoEvents()
                                    ' Same cut as above with CREATE in front, so the stored script
                                    ' can begin with either six-letter keyword.
                                    Dim Rst_Trigger = Procedures.CnBanco.Execute("CREATE" & Mid(Ds_Script_Trigger, 7, Len(Ds_Script_Trigger)))
                                End If
                                bar_Progresso_Tabela.Value += 1
                                Rst_Tabela_AX.MoveNext()
                            Loop
                        End If
                        Exit While
                    Catch ex As Exception
                        Erros &= Chr(10) & "FUNÇÃO - " & System.Reflection.MethodBase.GetCurrentMethod().Name & Chr(10) & ex.Message & Chr(10)
                        Exit While
                    End Try
                End While
                bar_Progresso.Value += 1
            Next

            ' Enabling phase: reads every TG_COL row, not only those of tables in Vetor_Tabela,
            ' and enables each trigger that now exists.
            Try
                Dim Ln_Item_Trigger = lst_Atualizacao.Items.Add("** PROCESSANDO TRIGGER ONLINE **")
                lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                st_Status.Text = "Monta Trigger do banco online..."
                Application.DoEvents()
                If Rst_Tabela_AX.State = 1 Then Rst_Tabela_AX.Close()
                Ds_Select = "SELECT * FROM TG_COL"
                Rst_Tabela_AX.Open(Ds_Select, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                Ds_Select = ""
                Ln_Count = 0
                If Rst_Tabela_AX.RecordCount > 0 Then
                    bar_Progresso.Value = 0
                    ' Here the outer bar counts TG_COL rows rather than tables.
                    bar_Progresso.Maximum = Rst_Tabela_AX.RecordCount
                    Do While Not Rst_Tabela_AX.EOF
                        Ds_Trigger = Rst_Tabela_AX.Fields("TG_NAME").Value
                        st_Status.Text = "Validando Trigger..."
                        Application.DoEvents()
                        Ln_Count = Procedures.Busca_Count("COUNT", "SELECT COUNT(*) FROM INFORMATION_SCHEMA.TRIGGERS WHERE TRIGGER_NAME = '" & Ds_Trigger & "'")
                        If Ln_Count > 0 Then
                            Dim Ln_Item_Habilita = lst_Atualizacao.Items.Add("** HABILITANDO TRIGGER " & Ds_Trigger)
                            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                            st_Status.Text = "Habilitando Trigger " & Ds_Trigger & "..."
                            Application.DoEvents()
                            ' The table comes from the row's TG_FILE, e.g. "ALTER TABLE T ENABLE
                            ' TRIGGER TG_X".
                            Dim Rst_Habilita = Procedures.CnBanco.Execute("ALTER TABLE " & Rst_Tabela_AX.Fields("TG_FILE").Value & " ENABLE TRIGGER " & Ds_Trigger)
                        End If
                        bar_Progresso.Value += 1
                        Rst_Tabela_AX.MoveNext()
                    Loop
                End If
            Catch ex As Exception
                Erros &= Chr(10) & "FUNÇÃO - " & System.Reflection.MethodBase.GetCurrentMethod().Name & Chr(10) & ex.Message & Chr(10)
            End Try

            'Update
            bar_Progresso.Value = 0
            ' Update phase: the DU_LOG rows for each table, processed in DU_KEY order.
            bar_Progresso.Maximum = Vetor_Tabela.Length
            For I = 0 To Vetor_Tabela.Length - 1
                bar_Progresso_Tabela.Value = 0
                While True
                    Try
                        Dim Ln_Item_Update = lst_Atualizacao.Items.Add("** PROCESSANDO UPDATE NA TABELA " & Vetor_Tabela(I))
                        lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                        st_Status.Text = "Validando registros..."
                        Application.DoEvents()
                        If Rst_Tabela_AX.State = 1 Then Rst_Tabela_AX.Close()
                        Ds_Select = "SELECT * FROM DU_LOG WHERE DU_FILE = '" & Vetor_Tabela(I) & "' ORDER BY DU_KEY ASC"
                        Rst_Tabela_AX.Open(Ds_Select, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                        Ds_Select = ""
                        If Rst_Tabela_AX.RecordCount > 0 Then
                            bar_Progresso_Tabela.Maximum = Rst_Tabela_AX.RecordCount
                            Do While Not Rst_Tabela_AX.EOF
                                Dim Ln_Item_Registro = lst_Atualizacao.Items.Add("** ESTOU ATUALIZANDO REGISTRO DA TABELA " & Vetor_Tabela(I))
                                lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                                st_Status.Text = "Montando atualização de registro..."
                                Application.DoEvents()
                                ' The per-row Try lets a failed update be logged while the
                                ' remaining DU_LOG rows of the table are still processed.
                                While True
                                    Try
                                        ' DU_BANCO qualifies the table name, for example DU_BANCO
                                        ' "DB1" and DU_KEY 15 give "UPDATE DB1.T SET D_E_L = ''
                                        ' WHERE R_E_C_N_O = '15'".
                                        Dim Rst_Update = Procedures.CnBanco.Execute("UPDATE " & Rst_Tabela_AX.Fields("DU_BANCO").Value & "." & Vetor_Tabela(I) & " SET D_E_L = '' WHERE R_E_C_N_O = '" & Rst_Tabela_AX.Fields("DU_KEY").Value & "'")
                                        bar_Progresso_Tabela.Value += 1
                                        Rst_Tabela_AX.MoveNext()
                                        Exit While
                                    Catch erro As Exception
                                        ' The bar and the cursor advance in the Catch as well, so
                                        ' they stay in step with the rows already handled.
                                        bar_Progresso_Tabela.Value += 1
                                        Erros &= Chr(10) & "FUNÇÃO - " & System.Reflection.MethodBase.GetCurrentMethod().Name & Chr(10) & erro.Message & Chr(10)
                                        Rst_Tabela_AX.MoveNext()
                                        Exit While
                                    End Try
                                End While
                            Loop
                        End If
                        Exit While
                    Catch ex As Exception
                        Erros &= Chr(10) & "FUNÇÃO - " & System.Reflection.MethodBase.GetCurrentMethod().Name & Chr(10) & ex.Message & Chr(10)
                        Exit While
                    End Try
                End While
                bar_Progresso.Value += 1
            Next

            'Cria views
            bar_Progresso.Value = 0
            ' View phase: works from Vetor_View, so the outer bar is resized to the number of
            ' views.
            bar_Progresso.Maximum = Vetor_View.Length
            For I = 0 To Vetor_View.Length - 1
                bar_Progresso_Tabela.Value = 0
                While True
                    Try
                        Dim Ln_Item_View = lst_Atualizacao.Items.Add("** PROCESSANDO VIEW " & Vetor_View(I))
                        lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                        st_Status.Text = "Validando View..."
                        Application.DoEvents()
                        If Rst_Tabela_AX.State = 1 Then Rst_Tabela_AX.Close()
                        Ds_Select = "SELECT * FROM VW_COL WHERE VW_NAME = '" & Vetor_View(I) & "'"
                        Rst_Tabela_AX.Open(Ds_Select, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                        Ds_Select = ""
                        Ln_Count = 0
                        If Rst_Tabela_AX.RecordCount > 0 Then
                            ' Only the first VW_COL row's script is used for a view, and the
                            ' per-table bar moves at most one step.
                            Ds_Script_View = Rst_Tabela_AX.Fields("DS_SCRIPT").Value
                            bar_Progresso_Tabela.Maximum = Rst_Tabela_AX.RecordCount
                            ' A view already listed in INFORMATION_SCHEMA.VIEWS is altered,
                            ' otherwise it is created.
                            Ln_Count = Procedures.Busca_Count("COUNT", "SELECT COUNT(*) FROM INFORMATION_SCHEMA.VIEWS WHERE TABLE_NAME = '" & Vetor_View(I) & "'")
                            Dim Itens = lst_Atualizacao.Items.Add("** PROCESSO VIEW " & Vetor_View(I))
                            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)

                            If Ln_Count > 0 Then
                                st_Status.Text = "Alterando View..."
                                Application.DoEvents()
                                ' Uses the same six-character cut as the trigger scripts, turning
                                ' a stored "CREATE VIEW ..." into "ALTER VIEW ...".
                                Dim Rst_View_Altera = Procedures.CnBanco.Execute("ALTER" & Mid(Ds_Script_View, 7, Len(Ds_Script_View)))
                            Else
                                st_Status.Text = "Criando View..."
                                Application.DoEvents()
                                Dim Rst_View_Cria = Procedures.CnBanco.Execute("CREATE" & Mid(Ds_Script_View, 7, Len(Ds_Script_View)))
                            End If
                            bar_Progresso_Tabela.Value += 1
                        End If
                        Exit While
                    Catch ex As Exception
                        Erros &= Chr(10) & "FUNÇÃO - " & System.Reflection.MethodBase.GetCurrentMethod().Name & Chr(10) & ex.Message & Chr(10)
                        Exit While
                    End Try
                End While
                bar_Progresso.Value += 1
            Next
            ' The shared recordset is closed and released before the accumulated errors are copied
            ' to Ds_Log_Database.
            If Rst_Tabela_AX.State = 1 Then Rst_Tabela_AX.Close()
            Rst_Tabela = Nothing
            Rst_Tabela_AX = Nothing
            Ds_Log_Database = Erros
            st_Status.Text = "**BASE CONFIGURADA**"
        Catch ex As Exception
            ' Anything not handled by the inner blocks ends the whole run here; the error is still
            ' added to Erros and Ds_Log_Database before being passed to Procedures.Trata_Erros.
            Erros &= Chr(10) & "FUNÇÃO - " & System.Reflection.MethodBase.GetCurrentMethod().Name & Chr(10) & ex.Message & Chr(10)
            Ds_Log_Database = Erros
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

End Class
