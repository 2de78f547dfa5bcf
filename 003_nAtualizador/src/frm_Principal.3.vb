' Drops Oracle foreign key constraints: it finds them in the user_constraints and
' user_cons_columns dictionary views through an ADODB recordset on the shared connection CnBanco,
' then runs ALTER TABLE ... DROP constraint for each match. Both methods call Conectar before
' querying. They report progress through lbl_Informacao, st_Status and lst_Atualizacao, and call
' DoEvents so the form repaints during long work. Errors are never rethrown; they are added to the
' shared Erros text and listed in lst_Atualizacao, so callers must check Erros afterwards to learn
' whether anything failed.
#Region " Option Statements "

Option Explicit On

#End Region

#Region " Imports "

Imports System.Reflection
Imports ADODB

#End Region

Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

#Region " Methods "

    ''' <summary>
    ''' Drops at most one constraint, because only the first recordset row is read and there is no
    ''' MoveNext loop. A match is a constraint on Tabela_FK that involves column Coluna_FK and
    ''' references a primary key of Tabela_PK whose index name matches Coluna_PK.
    ''' </summary>
    Private Sub Excluir_FK_PK(ByVal Tabela_FK As String _
                              , ByVal Coluna_FK As String _
                              , ByVal Tabela_PK As String _
                              , ByVal Coluna_PK As String _
                              )

        Try

            Cursor.Current = Cursors.WaitCursor
            lbl_Informacao.Text = "Excluindo chave estrangeira na tabela " & Tabela_FK & " na Coluna " & Coluna_FK & "."
            st_Status.Text = "Excluindo chave estrangeira na tabela " & Tabela_FK & " na Coluna " & Coluna_FK & "."
            Application.DoEvents()

            Dim rs_Excluir_FK_Mesma_Tabela As New Recordset
            Dim Sql As String = ""

            ' Conectar is called before CnBanco is used, so the connection is expected to be open
            ' from here on.
            Call Conectar()

            With rs_Excluir_FK_Mesma_Tabela
                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount return the real row count, which the
                ' check below depends on.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Single quotes in the filter values are doubled, so O'X becomes O''X. Coluna_PK is
            ' compared with LIKE, so any % or _ in it acts as a wildcard. All other comparisons
            ' need an exact, case-sensitive match with the names stored in the dictionary.
            Sql = "select t.constraint_name from user_constraints t where t.table_name = '" & Replace(Tabela_FK, "'", "''") & "' and t.constraint_name in (select c.constraint_name from user_cons_columns c where c.column_name = '" & Replace(Coluna_FK, "'", "''") & "') and t.r_constraint_name in (select t2.constraint_name from user_constraints t2 where t2.table_name ='" & Replace(Tabela_PK, "'", "''") & "' and t2.constraint_type = 'P' and t2.index_name like '" & Replace(Coluna_PK, "'", "''") & "')"
            rs_Excluir_FK_Mesma_Tabela.Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

            Sql = String.Empty

            ' If no row matches, nothing is dropped and nothing is logged to the list.
            If rs_Excluir_FK_Mesma_Tabela.RecordCount > 0 Then

                Try

                    With lst_Atualizacao
                        .Items.Add("ALTER TABLE " & rs_Excluir_FK_Mesma_Tabela.Fields.Item("constraint_name").Value & " na tabela " & Tabela_FK)
                        .SetSelected(lst_Atualizacao.Items.Count - 1, True)
                    End With

                    st_Status.Text = "Selecionando " & rs_Excluir_FK_Mesma_Tabela.Fields.Item("constraint_name").Value & " na tabela " & Tabela_FK & "."
                    Application.DoEvents()

                    Sql = "ALTER TABLE " & Tabela_FK & vbNewLine

                    ' The constraint name comes from the first row of the recordset.
                    Sql &= " DROP constraint " & rs_Excluir_FK_Mesma_Tabela.Fields.Item("constraint_name").Value

                    Dim Retorno = CnBanco.Execute(Sql, , -1)

                Catch ex As Exception

                    With lst_Atualizacao
                        .Items.Add("Não Selecionado FK: " & rs_Excluir_FK_Mesma_Tabela.Fields.Item("constraint_name").Value & " na tabela " & Tabela_FK)
                        .SetSelected(lst_Atualizacao.Items.Count - 1, True)
                        Erros &= "Erro no método " & MethodBase.GetCurrentMethod.Name & vbNewLine & "Não Selecionado FK: " & rs_Excluir_FK_Mesma_Tabela.Fields.Item("constraint_name").Value & " na tabela " & Tabela_FK & ". Erro: " & ex.Message & vbNewLine

                    End With

                End Try

            End If

            rs_Excluir_FK_Mesma_Tabela.Close()

            Cursor.Current = Cursors.Default

        Catch ex As Exception

            ' This handler catches failures from the query or the connection, for example when
            ' Conectar fails or the SELECT is rejected.
            lst_Atualizacao.Items.Add("Erro no método " & MethodBase.GetCurrentMethod.Name & ".")
            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
            Erros &= "Erro no método " & MethodBase.GetCurrentMethod.Name & "." & vbNewLine & "Erro: " & ex.Message & vbNewLine

        End Try

    End Sub

    ''' <summary>
    ''' Drops every self-referencing foreign key on Tabela, meaning each constraint that references
    ''' the primary key of the same table that owns it.
    ''' </summary>
    Private Sub Excluir_FK_Mesma_Tabela(ByVal Tabela As String)

        Try

            Cursor.Current = Cursors.WaitCursor
            lbl_Informacao.Text = "Excluindo chave estrangeira na tabela " & Tabela & "."
            st_Status.Text = "Excluindo chave estrangeira na tabela " & Tabela & "."
            Application.DoEvents()

            Dim rs_Excluir_FK_Mesma_Tabela As New Recordset
            Dim Sql As String = ""

            Call Conectar()

            With rs_Excluir_FK_Mesma_Tabela
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The correlation t2.table_name = t.table_name keeps only self-references. For
            ' example, a table whose PARENT_ID column references its own primary key ID is
            ' matched, while foreign keys that other tables point at this table are not.
            Sql = "select t.constraint_name from user_constraints t where t.r_constraint_name in (select t2.constraint_name from user_constraints t2 where t2.table_name = t.table_name and t2.constraint_type = 'P' and t2.table_name = '" & Replace(Tabela, "'", "''") & "')"
            rs_Excluir_FK_Mesma_Tabela.Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

            Sql = String.Empty

            If rs_Excluir_FK_Mesma_Tabela.RecordCount > 0 Then
                While Not rs_Excluir_FK_Mesma_Tabela.EOF
                    ' Each row has its own handler, so one failed DROP does not stop the remaining
                    ' constraints from being processed.
                    Try
                        With lst_Atualizacao
                            .Items.Add("ALTER TABLE " & rs_Excluir_FK_Mesma_Tabela.Fields.Item("constraint_name").Value & " na tabela " & Tabela)
                            .SetSelected(lst_Atualizacao.Items.Count - 1, True)
                        End With

                        st_Status.Text = "Selecionando " & rs_Excluir_FK_Mesma_Tabela.Fields.Item("constraint_name").Value & " na tabela " & Tabela & "."
                        Application.DoEvents()

                        Sql = "ALTER TABLE " & Tabela & vbNewLine

                        Sql &= " DROP constraint " & rs_Excluir_FK_Mesma_Tabela.Fields.Item("constraint_name").Value

                        Dim Retorno = CnBanco.Execute(Sql, , -1)

                    Catch ex As Exception

                        With lst_Atualizacao
                            .Items.Add("Não Selecionado FK: " & rs_Excluir_FK_Mesma_Tabela.Fields.Item("constraint_name").Value & " na tabela " & Tabela)
                            .SetSelected(lst_Atualizacao.Items.Count - 1, True)
                            Erros &= "Erro no método " & MethodBase.GetCurrentMethod.Name & vbNewLine & "Não Selecionado FK: " & rs_Excluir_FK_Mesma_Tabela.Fields.Item("constraint_name").Value & " na tabela " & Tabela & ". Erro: " & ex.Message & vbNewLine

                        End With

                    End Try

                    ' MoveNext sits outside the inner Try, so the loop still advances after a
                    ' failed drop and cannot repeat the same row forever.
                    rs_Excluir_FK_Mesma_Tabela.MoveNext()

                End While

            End If

            ' The recordset is closed only after all rows have been processed.
            rs_Excluir_FK_Mesma_Tabela.Close()

            Cursor.Current = Cursors.Default

        Catch ex As Exception

            ' This handler reports query or connection failures using the same list and Erros
            ' format as Excluir_FK_PK.
            lst_Atualizacao.Items.Add("Erro no método " & MethodBase.GetCurrentMethod.Name & ".")
            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
            Erros &= "Erro no método " & MethodBase.GetCurrentMethod.Name & "." & vbNewLine & "Erro: " & ex.Message & vbNewLine

        End Try

    End Sub

#End Region

End Class
