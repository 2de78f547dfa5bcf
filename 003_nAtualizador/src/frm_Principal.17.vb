' Rebuilds database views from the script list in Vetor_View_Cryptografa, then refreshes full-text
' metadata for the views whose names contain View_Full. Atualiza_Views runs on the UI thread and
' calls Application.DoEvents after each status change so the labels, list box and both progress
' bars repaint. Each script is reshaped and executed on CnBanco, and the names collected in that
' first pass drive the second pass, which reads through CnBanco_Limpa and runs generated
' statements through sp_executesql. Step failures are appended to the shared Erros text, which is
' copied to Ds_Log_Database at the end, so one failing view does not stop the others.
Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    Private Sub Atualiza_Views()
        Try

            ' Holds the reshaped script of the current view and is cleared once both passes
            ' finish.
            Dim View_Pk_Tabela As String = ""
            Dim Sub_Caminho_Eco As String()
            ' Next free slot in Vetor_View_Full_Text, so it also counts how many View_Full names
            ' the first pass has recorded.
            Dim Count_Views As Long = 0
            Dim Count_Table As Long
            Dim Progresso As Integer
            Dim Count_View_Pk As Long
            Dim Pk_Multi As String
            Dim Cont_Pk_Multi As Long

            ' Conectar_Remoto runs first because every later Execute goes through CnBanco and the
            ' second pass reads through CnBanco_Limpa.
            Conectar_Remoto()

            lbl_Informacao.Text = "Abrindo Viws da Base de Dados . . . "
            st_Status.Text = "Abrindo Viws da Base de Dados . . . "
            Application.DoEvents()

            bar_Progresso.Value = 0
            ' The outer bar moves one step per script entry, whether or not that entry is usable.
            bar_Progresso.Maximum = Vetor_View_Cryptografa.Length

            For Progresso = 0 To Vetor_View_Cryptografa.Length - 1

                bar_Progresso_Tabela.Value = 0

                ' Mid from position 2 drops the first character, and the split is on the literal
                ' two characters backslash and n, not a line break. For example, an entry
                ' "Xvw_A\ncreate view vw_A ..." becomes the parts "vw_A" and "create view vw_A
                ' ...".
                Sub_Caminho_Eco = Split(Mid(Vetor_View_Cryptografa(Progresso), 2, Len(Vetor_View_Cryptografa(Progresso))), "\n", -1)

                ' Entries without a script part after the separator are skipped, and the progress
                ' bar still advances for them.
                If Sub_Caminho_Eco.Length > 1 Then
                    ' The Do While True loop runs exactly once, because both the Try and the Catch
                    ' end with Exit Do. It only gives the block a single exit.
                    Do While True

                        Try

                            lst_Atualizacao.Items.Add("Abrindo View : " & Sub_Caminho_Eco(0))
                            ' Selecting the newest item keeps the list box scrolled to the latest
                            ' message.
                            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)

                            lbl_Informacao.Text = "Abrindo View : "
                            st_Status.Text = "Abrindo View : "
                            Application.DoEvents()

                            Count_View_Pk = 0
                            ' The index count is a LIKE match on the view name, so any index whose
                            ' name contains it also counts. The result only decides which log
                            ' wording is used.
                            Count_View_Pk = Busca_Count("sysindexes", "SELECT COUNT(*) FROM sysindexes WHERE (name like('%" & Sub_Caminho_Eco(0) & "%'))")

                            View_Pk_Tabela = Sub_Caminho_Eco(1)
                            ' Replace is case-sensitive here, so only uppercase GO is removed,
                            ' wherever it appears in the text.
                            View_Pk_Tabela = Replace(View_Pk_Tabela, "GO", "")
                            View_Pk_Tabela = Replace(View_Pk_Tabela, "set ansi_nulls on", "")
                            ' The view name must match the script text exactly, in lowercase
                            ' "create view" or "alter view" form, for WITH VIEW_METADATA AS and a
                            ' carriage return to be inserted after it.
                            View_Pk_Tabela = Replace(View_Pk_Tabela, "create view " & Sub_Caminho_Eco(0), "create view " & Sub_Caminho_Eco(0) & "  WITH VIEW_METADATA AS" & vbCr)
                            View_Pk_Tabela = Replace(View_Pk_Tabela, "alter view " & Sub_Caminho_Eco(0), "alter view " & Sub_Caminho_Eco(0) & "  WITH VIEW_METADATA AS" & vbCr)

                            ' When the script switches QUOTED_IDENTIFIER on and later off, the ON
                            ' line is removed and the OFF line becomes ON, so the setting is left
                            ' on after the view is built.
                            If View_Pk_Tabela.IndexOf("SET QUOTED_IDENTIFIER ON") >= 0 Then
                                View_Pk_Tabela = Replace(View_Pk_Tabela, "SET QUOTED_IDENTIFIER ON", "")
                                View_Pk_Tabela = Replace(View_Pk_Tabela, "SET QUOTED_IDENTIFIER OFF", "SET QUOTED_IDENTIFIER ON")
                            End If

                            If Sub_Caminho_Eco(0).IndexOf("View_Full") >= 0 Then
                                ' Vetor_View_Full_Text must already be large enough. An index past
                                ' its end throws, and the Catch below then logs this view as
                                ' failed before its script has run.
                                Vetor_View_Full_Text(Count_Views) = Sub_Caminho_Eco(0)
                                Count_Views = Count_Views + 1
                            End If

                            ' Both branches run the same two statements and differ only in the
                            ' message shown, so changing one branch alone makes the label disagree
                            ' with the action.
                            If Count_View_Pk > 0 Then

                                lst_Atualizacao.Items.Add("Atualizando View : " & Sub_Caminho_Eco(0))
                                lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)

                                lbl_Informacao.Text = "Atualizando View : "
                                st_Status.Text = "Atualizando View : "
                                Application.DoEvents()

                                ' Extended properties tied to the view's object id are removed
                                ' before the script runs. For a view that does not exist yet,
                                ' OBJECT_ID gives NULL and nothing is deleted.
                                CnBanco.Execute("delete from sysproperties where ID = OBJECT_ID('" & Sub_Caminho_Eco(0) & "')")
                                CnBanco.Execute(View_Pk_Tabela)

                            Else
                                lst_Atualizacao.Items.Add("Criando View : " & Sub_Caminho_Eco(0))
                                lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)

                                lbl_Informacao.Text = "Criando View : "
                                st_Status.Text = "Criando View : "
                                Application.DoEvents()

                                CnBanco.Execute("delete from sysproperties where ID = OBJECT_ID('" & Sub_Caminho_Eco(0) & "')")
                                CnBanco.Execute(View_Pk_Tabela)

                            End If

                            Exit Do
                        Catch exx As Exception

                            lst_Atualizacao.Items.Add("Erro ao Criar View : " & Sub_Caminho_Eco(0))
                            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                            ' GetCurrentMethod.Name yields "Atualiza_Views", so every logged line
                            ' names this routine along with the exception message.
                            Erros &= Chr(9) & "Erro ao Criar View : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ":" & exx.Message & ":"
                            Exit Do
                        End Try

                    Loop

                End If
                bar_Progresso.Value = bar_Progresso.Value + 1

            Next

            ' Length is the array's allocated size, not Count_Views, and the loop below walks
            ' every slot of it.
            If Vetor_View_Full_Text.Length > 0 Then

                Dim Rs_View As New ADODB.Recordset
                Dim Rs_aux As New ADODB.Recordset
                Dim Comando_Script As String = ""
                Dim Sequencia As Integer
                Dim Sub_campo As String()
                Dim Sql_Table As String
                Dim Nome_Tabela As String
                Dim Nome_Indice As String
                Dim Sql_Full_Text As String

                bar_Progresso.Value = 0
                bar_Progresso.Maximum = Vetor_View_Full_Text.Length

                ' The first read of View_FullText_Names only decides whether the full-text pass
                ' runs at all, through the View field of its first row ordered by Sequencia.
                With Rs_View
                    .ActiveConnection = CnBanco_Limpa
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    If .State = 1 Then .Close()
                    Comando_Script = "Select * From View_FullText_Names Order by Sequencia"

                    ' A client-side cursor is set before Open so that RecordCount holds a real row
                    ' count for the checks that follow.
                    .Open(Comando_Script, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                    Comando_Script = String.Empty

                    If .RecordCount > 0 Then

                        If .Fields("View").Value = 1 Then
                            Rs_aux.ActiveConnection = CnBanco_Limpa
                            Rs_aux.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                            ' Each full-text view name gets one step on the outer progress bar,
                            ' reset from the first pass.
                            For Sequencia = 0 To Vetor_View_Full_Text.Length - 1
                                bar_Progresso_Tabela.Value = 0

                                Do While True

                                    Try

                                        lst_Atualizacao.Items.Add("Apagando FullText : " & Vetor_View_Full_Text(Sequencia))
                                        lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                                        st_Status.Text = "Apagando FullText : Aguarde . . ."
                                        Application.DoEvents()

                                        ' Rs_View is closed and reopened here on the sysobjects
                                        ' query, so from this point every .Fields read and
                                        ' MoveNext inside the With refers to the user-table rows
                                        ' for this name, not to View_FullText_Names.
                                        If .State = 1 Then .Close()
                                        Comando_Script = "Select * From Sys.sysobjects where Xtype = 'u' and Name = " & Chr(39) & Vetor_View_Full_Text(Sequencia) & Chr(39)

                                        .Open(Comando_Script, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                                        Comando_Script = String.Empty

                                        If .RecordCount > 0 Then
                                            Count_Table = 0
                                            Sql_Table = ""
                                            Nome_Tabela = ""
                                            ' The per-table bar is sized to the rows matched for
                                            ' this name and advances once per row.
                                            bar_Progresso_Tabela.Maximum = .RecordCount

                                            Do While .EOF = False

                                                Nome_Tabela = .Fields("Name").Value

                                                lst_Atualizacao.Items.Add(Chr(9) & Chr(9) & "Criando Propriedades da Tabela : " & "[" & Vetor_View_Full_Text(Sequencia) & "]  Com   [" & Nome_Tabela)
                                                lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)

                                                st_Status.Text = "Criando Propriedades da Table : " & Nome_Tabela & " Aguarde . . . "
                                                Application.DoEvents()

                                                ' Count_Table is refilled from Busca_Count for each
                                                ' table and name pair before the statement is built.
                                                Count_Table = Busca_Count("View_FullText_Names", "Select Text_Fields from View_FullText_Names where Name in('" & Nome_Tabela & "') and Table_Names in('" & Vetor_View_Full_Text(Sequencia) & "')")

                                                Pk_Multi = .Fields("Text_Fields").Value

                                                ' Text_Fields is split on commas. A list such as "a,
                                                ' b" becomes "'a','b'" after each part is trimmed,
                                                ' quoted and joined, and the last comma is cut off
                                                ' by Mid. A single value is quoted without trimming.
                                                Sub_campo = Split(Pk_Multi, ",", -1, CompareMethod.Binary)

                                                If Sub_campo.Length > 1 Then
                                                    Pk_Multi = ""
                                                    For Cont_Pk_Multi = 0 To Sub_campo.Length - 1
                                                        Pk_Multi &= "'" & Trim(Sub_campo(Cont_Pk_Multi)) & "',"
                                                    Next Cont_Pk_Multi

                                                    Pk_Multi = Mid$(Pk_Multi, 1, Len(Pk_Multi) - 1)

                                                Else
                                                    Pk_Multi = "'" & .Fields("Text_Fields").Value & "'"

                                                End If

                                                st_Status.Text = "Criando Propriedades da Tabela : " & Nome_Tabela & " Aguarde . . . "
                                                Application.DoEvents()

                                                If .Fields("View_Possiveis").Value = True Then
                                                    ' The statement is guarded by IF NOT EXISTS on an
                                                    ' FC-type sysproperties row named FullTextIndex
                                                    ' whose value matches the table name, for the view's
                                                    ' object id, so running it again adds nothing
                                                    ' already present.
                                                    Sql_Table = "If NOT exists(Select * from sysproperties where (type = 'FC')and ([name] like ('FullTextIndex')) and([value] like('" & Nome_Tabela & "')) and id = OBJECT_ID('" & Vetor_View_Full_Text(Sequencia) & "')) " & vbCr
                                                Else
                                                    Sql_Table = "If NOT exists(Select * from sysproperties where (type = 'FC') and ([name] like ('FullTextIndex')) and([value] like('" & Nome_Tabela & "')) and id = OBJECT_ID('" & Vetor_View_Full_Text(Sequencia) & "')) " & vbCr
                                                End If

                                                Sql_Table &= "Begin " & vbCr
                                                Sql_Table &= Pk_Multi
                                                Sql_Table &= "End" & vbCr

                                                ' Extra text is appended after a colon only when the
                                                ' field read is not blank after trimming.
                                                If Trim(.Fields("").Value) <> "" Then
                                                    Sql_Table = Sql_Table & ":" & "" & .Fields("").Value & ""
                                                End If

                                                If Trim(.Fields("").Value) <> "" Then
                                                    Sql_Table = Sql_Table & ":" & "" & .Fields("").Value & ""
                                                End If

                                                If Count_Table > 0 Then
                                                    Sql_Table &= ""
                                                End If

                                                Do While True
                                                    Try
                                                        ' Single quotes are doubled before the text is
                                                        ' wrapped as an N'' literal for sp_executesql. For
                                                        ' example, 'a','b' becomes N'''a'',''b'''. Sql_Table
                                                        ' is overwritten with the wrapped form, so the error
                                                        ' text logs that form.
                                                        Sql_Table = "SYS.sp_executesql N'" & Replace(Sql_Table, "'", "''") & "'"
                                                        CnBanco.Execute(Sql_Table)
                                                        Exit Do
                                                    Catch ex As Exception
                                                        Erros &= Chr(9) & "Erro ao Excluir Full_Text : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ":" & ex.Message & "" & Sql_Table & ":"
                                                        Exit Do
                                                    End Try
                                                Loop

                                                ' Rs_aux is reopened for each table row, and the
                                                ' statements below depend on it returning at least
                                                ' one row for the current full-text view name.
                                                With Rs_aux
                                                    Do While True
                                                        Try
                                                            If .State = 1 Then .Close()
                                                            Comando_Script = "" & Vetor_View_Full_Text(Sequencia) & "%'))"

                                                            .Open(Comando_Script, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                                                            Comando_Script = String.Empty

                                                            If .RecordCount > 0 Then
                                                                Nome_Indice = ""
                                                                Sql_Full_Text = ""

                                                                Do While True
                                                                    Try
                                                                        Try
                                                                            ' Each of these three commands sits in its own empty
                                                                            ' Try, so a failure in one is ignored and the next
                                                                            ' still runs.
                                                                            CnBanco.Execute("" & Vetor_View_Full_Text(Sequencia) & "")
                                                                        Catch
                                                                        End Try

                                                                        Try
                                                                            CnBanco.Execute("" & Vetor_View_Full_Text(Sequencia))
                                                                        Catch
                                                                        End Try

                                                                        Try
                                                                            CnBanco.Execute("" & Vetor_View_Full_Text(Sequencia))
                                                                        Catch
                                                                        End Try

                                                                        ' Nome_Indice comes from the current Rs_aux row
                                                                        ' before the recordset is reopened. The command that
                                                                        ' uses it has no inner Try, so its failure jumps to
                                                                        ' the Catch below and skips the rebuild.
                                                                        Nome_Indice = .Fields("").Value
                                                                        CnBanco.Execute("" & Nome_Indice & "")

                                                                        If .State = 1 Then .Close()
                                                                        Comando_Script = "" & Vetor_View_Full_Text(Sequencia) & "%'))"

                                                                        .Open(Comando_Script, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                                                                        Comando_Script = String.Empty

                                                                        If .RecordCount > 0 Then
                                                                            Sql_Full_Text = "" & Vetor_View_Full_Text(Sequencia) & ""
                                                                            Sql_Full_Text &= ""

                                                                            ' One field from every returned row is joined with
                                                                            ' commas. For rows x and y the text ends with
                                                                            ' "x,y,", and the next step cuts the last comma and
                                                                            ' appends a colon.
                                                                            Do While Not .EOF
                                                                                Sql_Full_Text = Sql_Full_Text & .Fields("").Value & ","
                                                                                .MoveNext()
                                                                            Loop

                                                                            Sql_Full_Text = Mid(Sql_Full_Text, 1, Len(Sql_Full_Text) - 1) & ":"
                                                                            Sql_Full_Text &= ""
                                                                            ' The table and index names read earlier are
                                                                            ' appended, and the whole text is then quoted the
                                                                            ' same way as the sp_executesql call above.
                                                                            Sql_Full_Text = Sql_Full_Text & "" & Nome_Tabela & "" & Nome_Indice & ":"
                                                                            Sql_Full_Text &= ""

                                                                            Sql_Full_Text = "SYS.sp_executesql N'" & Replace(Sql_Full_Text, "'", "''") & "'"
                                                                            CnBanco.Execute(Sql_Full_Text)
                                                                        End If

                                                                        Exit Do
                                                                    Catch ex As Exception
                                                                        ' Unlike the other handlers, this entry is added
                                                                        ' without a leading tab or a message prefix.
                                                                        Erros &= "" & System.Reflection.MethodInfo.GetCurrentMethod.Name & ":" & ex.Message & ":"
                                                                        Exit Do
                                                                    End Try
                                                                Loop

                                                            End If

                                                            Exit Do
                                                        Catch ex As Exception
                                                            ' Failures in opening or reading Rs_aux are logged
                                                            ' here and the code moves on to the next table row.
                                                            Erros &= Chr(9) & "Erro ao Criar Views : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ":" & ex.Message & ":"
                                                            Exit Do
                                                        End Try
                                                    Loop
                                                End With

                                                ' The row counter advances and MoveNext runs on the
                                                ' sysobjects rows even when the Rs_aux steps above
                                                ' failed.
                                                bar_Progresso_Tabela.Value = bar_Progresso_Tabela.Value + 1
                                                .MoveNext()

                                            Loop

                                        End If

                                        Exit Do

                                    Catch ex As Exception
                                        ' An error on this full-text name ends its processing, and
                                        ' the loop goes on to the next name.
                                        Erros &= Chr(9) & "Erro ao Criar Erro Caminho : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ":" & ex.Message & ":"
                                        Exit Do
                                    End Try

                                Loop

                                bar_Progresso.Value = bar_Progresso.Value + 1

                            Next

                        End If

                    End If

                End With

                ' Both recordsets are closed only if they are open, then released. This is skipped
                ' when the whole second pass did not run.
                If Rs_View.State = 1 Then Rs_View.Close()
                Rs_View = Nothing

                If Rs_aux.State = 1 Then Rs_aux.Close()
                Rs_aux = Nothing

            End If

            View_Pk_Tabela = String.Empty
            ' Ds_Log_Database receives all collected error text, including the first-pass entries,
            ' even when nothing failed.
            Ds_Log_Database = Erros
            st_Status.Text = "Finalizando a Criação das Viws da Base de Dados."

        Catch ex As Exception
            ' An error outside the inner handlers ends the routine. It is logged like the others,
            ' the log is published, and Trata_Erros is also called with the message and method
            ' name.
            Erros &= Chr(9) & "Erro ao Criar Views : " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ":" & ex.Message & ":"
            Ds_Log_Database = Erros
            Trata_Erros(ex.Message & ":" & System.Reflection.MethodInfo.GetCurrentMethod.Name)
        End Try
    End Sub

End Class
