' Copies per-row "if not exists" SQL from a set of database tables into the log database, then
' replays the Tb_Log rows back against the main database. One client-side ADODB recordset is
' reused. It first walks each name in Vetor_Tabela, reading rows from CnBanco and running the
' built SQL on CnBanco_Log. It is then reopened over Tb_Log to drive statements on CnBanco.
' Progress goes to two progress bars, a list box and a status label, with Application.DoEvents
' keeping the form responsive. Per-row failures are appended to the shared Erros string, which
' ends up in Ds_Log_Database.
Imports ADODB
Imports Microsoft.Win32
Imports ICSharpCode.SharpZipLib.Zip
Imports IWshRuntimeLibrary

Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Erros is only appended to here, never reset, so messages left by earlier calls are carried
    ''' into Ds_Log_Database as well.
    ''' </summary>
    Private Sub Atualiza_Scripts_Log()

        Dim Sql As String
        Dim Sql_Select As String
        Dim Sql_Update As String
        Dim Item_Old_Database As String
        Dim Item_Nome_Tabela As String
        Dim Campo As String
        Dim Tipo_Dado As String
        Dim Valor As String
        Dim rst_Antiga_Base As Recordset
        Dim Total_Registros As Long
        Dim Total_Registros_Tabela As Long

        Try

            ''-------------------------Busca o Item antigo do database---------------------------------------
            Item_Old_Database = CnBanco.DefaultDatabase & "{916B6EBB-994B-42D5-847B-63A266966902}"
            Sql_Update = ""
            Sql_Select = ""
            Valor = ""
            ''----------------------------------------------------------------
            st_Status.Text = "Atualizando scripts de insert no banco de dados de log"
            Application.DoEvents()

            rst_Antiga_Base = New Recordset
            Sql = ""
            Campo = ""
            Tipo_Dado = ""

            With rst_Antiga_Base
                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount a real row count, which the progress bar
                ' maximum and the "> 0" checks depend on.
                .CursorLocation = CursorLocationEnum.adUseClient

                bar_Progresso.Value = 0
                ' The bar advances only for non-empty entries, so blanks keep it short of full;
                ' with 5 entries and one empty, it stops at 4 of 5.
                bar_Progresso.Maximum = Vetor_Tabela.Length
                For X = 0 To Vetor_Tabela.Length - 1

                    ' Empty entries are skipped entirely: no query, no progress step.
                    If Vetor_Tabela(X) <> "" Then
                        bar_Progresso_Tabela.Value = 0

                        lst_Atualizacao.Items.Add("Atualizando a tabela -  " & Vetor_Tabela(X) & "  -")
                        lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)

                        st_Status.Text = "Verificando se o script pertence a {916B6EBB-994B-42D5-847B-63A266966902}"
                        Application.DoEvents()

                        ' For Tb_Log only the status text changes; the table is still opened and
                        ' processed like any other below.
                        If Vetor_Tabela(X) = "Tb_Log" Then
                            st_Status.Text = "Não é possivel buscar os scripts de atualização do(a) " & Vetor_Tabela(X) & ""
                        End If

                        ' The same recordset is reused for every table, and ADO refuses Open on an
                        ' already open recordset, so it is closed first.
                        If .State = ObjectStateEnum.adStateOpen Then .Close()
                        Sql = "Select * from " & Vetor_Tabela(X) & " "
                        .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                        Sql = ""
                        Total_Registros = 0
                        If .RecordCount > 0 Then

                            st_Status.Text = "Buscando a quantidade de registros na tabela de inserts de log"
                            Application.DoEvents()

                            ' Counts Tb_Log rows whose Tabela equals the current table name. This
                            ' choice decides which of the two SQL-building branches each row
                            ' takes.
                            Total_Registros = Busca_Count_Log("", "Select Count(*) as Total from Tb_Log where Tabela = '" & Vetor_Tabela(X) & "' ")

                            bar_Progresso_Tabela.Maximum = .RecordCount

                            Do Until .EOF
                                Valor = ""

                                Campo = .Fields("Name").Value
                                ' A null type_name becomes an empty Tipo_Dado. That falls to Case
                                ' Else and leaves Sql_Select empty as well.
                                If IsDBNull(.Fields("type_name").Value) Then
                                    Tipo_Dado = ""
                                Else
                                    Tipo_Dado = .Fields("type_name").Value
                                End If

                                bar_Progresso_Tabela.Value = bar_Progresso_Tabela.Value + 1

                                ' Sql_Select is assembled from type_name plus further columns,
                                ' with the number of extra columns depending on the type family.
                                Select Case Tipo_Dado
                                    Case "varchar", "nvarchar"
                                        Sql_Select = .Fields("type_name").Value & "" & .Fields("").Value & ""
                                    Case "char"
                                        Sql_Select = .Fields("type_name").Value & ""
                                    Case "int", "bit"
                                        Sql_Select = .Fields("type_name").Value & "" & .Fields("").Value & "" & .Fields("").Value & ""
                                    Case Else
                                        Sql_Select = Tipo_Dado
                                End Select
                                st_Status.Text = "Verificando se a consulta vai retornar algo"
                                Application.DoEvents()
                                Sql_Update = ""

                                If Total_Registros > 0 Then
                                    st_Status.Text = "Fazendo consulta SQL"
                                    Application.DoEvents()

                                    ' Guarded text is only built when the count query on the
                                    ' current table, filtered by Campo, returns zero or less.
                                    If Busca_Count_Log("", "Select Count(*) as Total From " & Vetor_Tabela(X) & " where " & Campo & " ") <= 0 Then
                                        Sql_Update = Sql_Update & "if not exists (Select * from " & Vetor_Tabela(X) & " "
                                        ' With no type name, the ", type" fragment is left out of
                                        ' the built text.
                                        If Trim(Tipo_Dado) = "" Then
                                            ' Single quotes in Entry_Name are doubled so the value
                                            ' stays inside its quoted SQL literal.
                                            Sql_Update = Sql_Update & "where " & Campo & " = " & Sql_Select & "values ('" & Replace("" & .Fields("Entry_Name").Value, "'", "''") & "') "
                                        Else
                                            Sql_Update = Sql_Update & "where " & Campo & " = " & Sql_Select & ", " & Tipo_Dado & "values ('" & Replace("" & .Fields("Entry_Name").Value, "'", "''") & "') "
                                        End If
                                    Else

                                        If Get_DataType_Coluna_Tabela_Local(Sql_Select, .Fields("Entry_Name").Value, IIf(Trim(Tipo_Dado) = "", "", Tipo_Dado), Vetor_Tabela(X), Campo, Valor, True) = False Then
                                            Sql_Update = Sql_Update & "if not exists (Select * from " & Vetor_Tabela(X) & " "
                                            Sql_Update = Sql_Update & "" & Campo & " = " & Sql_Select & "values ('" & Replace("" & .Fields("Entry_Name").Value, "'", "''") & "') "

                                            If Trim(Valor) <> "" Then
                                                Sql_Update = Sql_Update & "if not exists (Select * from " & Vetor_Tabela(X) & " "
                                                Sql_Update = Sql_Update & "" & Valor & ", " & Tipo_Dado & " where " & Campo & "') "
                                            End If

                                        End If

                                    End If
                                Else
                                    st_Status.Text = "Buscando a quantidade de registros do script"
                                    Application.DoEvents()
                                    If Busca_Count_Log("", "Select Count(*) as Total From " & Vetor_Tabela(X) & " where " & Campo & " ") <= 0 Then
                                        Sql_Update = Sql_Update & "if not exists (Select * from " & Vetor_Tabela(X) & " "
                                        Sql_Update = Sql_Update & " "

                                        If Trim(Tipo_Dado) = "" Then
                                            Sql_Update = Sql_Update & "where ( " & Campo & " = " & Sql_Select & "values ('" & Replace("" & .Fields("Entry_Name").Value, "'", "''") & "') "
                                        Else
                                            Sql_Update = Sql_Update & "where ( " & Campo & " = " & Sql_Select & ", " & Tipo_Dado & "values ('" & Replace("" & .Fields("Entry_Name").Value, "'", "''") & "') "
                                        End If
                                        Sql_Update = Sql_Update & vbCrLf
                                    End If

                                    ' Forcing the count to 1 means only the first row of a table
                                    ' with no Tb_Log entries takes this branch. For a 3-row table
                                    ' with a count of 0, row 1 comes here and rows 2 and 3 take
                                    ' the branch above.
                                    Total_Registros = 1

                                End If

                                ' Nothing is executed when no SQL was built; the row is just
                                ' skipped by MoveNext.
                                If Trim(Sql_Update) <> "" Then

                                    lst_Atualizacao.Items.Add("" & Vetor_Tabela(X) & "")
                                    lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)

                                    ' MoveNext is called in both the success path and the Catch.
                                    ' Without it, a failing statement would leave the cursor on
                                    ' the same row and Do Until .EOF would never end.
                                    Try

                                        st_Status.Text = "Atualizanda a Tb_Log de acordo com a tabela " & Vetor_Tabela(X) & ""
                                        Application.DoEvents()
                                        ' Runs on the log connection CnBanco_Log, not on CnBanco
                                        ' where the rows were read.
                                        CnBanco_Log.Execute(Sql_Update)
                                        .MoveNext()

                                    Catch ex As Exception
                                        Erros = Erros & "Erro" & vbTab & System.Reflection.MethodBase.GetCurrentMethod().Name & " - " & ex.Message & vbCrLf
                                        .MoveNext()
                                    End Try

                                Else

                                    .MoveNext()

                                End If

                            Loop

                        End If

                        ' The overall bar is stepped once per processed table, whether or not it
                        ' had rows.
                        bar_Progresso.Value = bar_Progresso.Value + 1

                    End If

                Next


                ''-------------------------------------Atualização da tabela de log---------------------
                Dim Sql_Consulta_Item As String
                Try

                    Item_Nome_Tabela = ""
                    lst_Atualizacao.Items.Add("Atualizando a tabela -  Tb_Log  -")
                    lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                    st_Status.Text = "Verificando ocorrencia da tabela 'Tb_Log' "
                    Application.DoEvents()
                    ' The table-walk recordset is closed and reused for Tb_Log, reading it through
                    ' CnBanco.
                    If .State = ObjectStateEnum.adStateOpen Then .Close()
                    Sql = "Select * from Tb_Log "
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    Sql = ""
                    Total_Registros_Tabela = 0
                    If .RecordCount > 0 Then

                        bar_Progresso_Tabela.Value = 0
                        ' The maximum is one more than the row count, so after 10 rows the bar
                        ' sits at 10 of 11.
                        bar_Progresso_Tabela.Maximum = .RecordCount + 1
                        Sql_Consulta_Item = ""

                        Do Until .EOF

                            Item_Nome_Tabela = .Fields("Tabela").Value
                            Sql_Consulta_Item = ""
                            ' Builds a guarded statement from the row's Tabela value. It embeds
                            ' Item_Old_Database in both the St_Tipo_Log and the Chave_Pk
                            ' comparisons.
                            Sql_Consulta_Item = "if not Exists (select * from " & Item_Nome_Tabela & "" & Item_Nome_Tabela & " "
                            Sql_Consulta_Item = Sql_Consulta_Item & " "
                            Sql_Consulta_Item = Sql_Consulta_Item & ""
                            Sql_Consulta_Item = Sql_Consulta_Item & ""
                            Sql_Consulta_Item = Sql_Consulta_Item & ""
                            Sql_Consulta_Item = Sql_Consulta_Item & ""
                            Sql_Consulta_Item = Sql_Consulta_Item & "St_Tipo_Log = '" & Item_Old_Database & "' and " & Item_Nome_Tabela & ""
                            Sql_Consulta_Item = Sql_Consulta_Item & ""
                            Sql_Consulta_Item = Sql_Consulta_Item & "Chave_Pk = '" & Item_Old_Database & "" & Item_Nome_Tabela & "') "
                            Sql_Consulta_Item = Sql_Consulta_Item & ""
                            Sql_Consulta_Item = Sql_Consulta_Item & ""
                            Sql_Consulta_Item = Sql_Consulta_Item & " "

                            Try

                                ' Every listed case is the empty string, so only rows with an
                                ' empty Tabela take this branch. They execute the table name text
                                ' directly.
                                Select Case Item_Nome_Tabela
                                    Case "", "", "", "", ""
                                        st_Status.Text = ""
                                        Application.DoEvents()
                                        CnBanco.Execute("" & Item_Nome_Tabela & "")
                                    Case Else
                                        st_Status.Text = ""
                                        Application.DoEvents()
                                        ' Counts through Busca_Count on the main database rather
                                        ' than through Busca_Count_Log used in the first stage.
                                        Total_Registros_Tabela = Busca_Count("", "" & Item_Nome_Tabela & "")
                                        lst_Atualizacao.Items.Add("" & Item_Nome_Tabela & "")
                                        lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                                        If Total_Registros_Tabela > 0 Then
                                            st_Status.Text = ""
                                            Application.DoEvents()
                                            ' When the count is positive, the leading "if not
                                            ' Exists (select * from " is stripped, so the
                                            ' remainder runs without that existence guard.
                                            CnBanco.Execute(Replace(Sql_Consulta_Item, "if not Exists (select * from ", ""))
                                        Else
                                            st_Status.Text = ""
                                            Application.DoEvents()
                                            CnBanco.Execute(Sql_Consulta_Item)
                                        End If
                                End Select

                                bar_Progresso_Tabela.Value = bar_Progresso_Tabela.Value + 1
                                .MoveNext()

                            Catch ex As Exception
                                ' As in the first stage, the Catch still advances the cursor so
                                ' one failing row does not stall the loop.
                                Erros = Erros & "Erro" & vbTab & System.Reflection.MethodBase.GetCurrentMethod().Name & " - " & ex.Message & vbCrLf
                                .MoveNext()
                            End Try

                        Loop

                    End If

                Catch ex As Exception
                    ' A failure opening or reading Tb_Log is recorded. Execution then continues to
                    ' close the recordset below instead of leaving the method.
                    Erros = Erros & "Erro" & vbTab & System.Reflection.MethodBase.GetCurrentMethod().Name & " - " & ex.Message & vbCrLf
                End Try

                ' Closes whichever table was opened last, whether the loops ended normally or
                ' through the Catch above.
                If .State = ObjectStateEnum.adStateOpen Then .Close()
                rst_Antiga_Base = Nothing
            End With
            ''------------------------------------------------------------------------------------------
            Ds_Log_Database = Erros
            st_Status.Text = "Processo finalizado com sucesso"

        Catch ex As Exception
            ' Outer handler: records the error, copies Erros, and closes the recordset only if it
            ' was created and is still open. It then hands the message and method name to
            ' Trata_Erros.
            Erros = Erros & "Erro" & vbTab & System.Reflection.MethodBase.GetCurrentMethod().Name & " - " & ex.Message & vbCrLf
            Ds_Log_Database = Erros
            If rst_Antiga_Base IsNot Nothing AndAlso rst_Antiga_Base.State = ObjectStateEnum.adStateOpen Then rst_Antiga_Base.Close()
            Trata_Erros(ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try

    End Sub

End Class
