' Deletes the rows of a named table that match a caller-supplied condition, issuing one DELETE per
' selected row and logging each step to the form's list box and status bar. The two routines share
' one flow and differ only in the key column: IDX in Excluir_PK and IDX_UNIDADE in Excluir_FK.
' Both use the shared connection CnBanco after calling Conectar. Failures are added to the shared
' Erros text instead of being rethrown, so a caller can run several deletions and read Erros
' afterwards. Application.DoEvents calls let the window repaint during long loops.
Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filtro_IN is pasted verbatim after WHERE, so it must be a complete condition; for example,
    ''' Tabela "T" with "IDX IN (1,2)" gives SELECT * FROM T WHERE IDX IN (1,2).
    ''' </summary>
    Private Sub Excluir_PK(ByVal Tabela As String, ByVal Filtro_IN As String)
        Dim rs As ADODB.Recordset = Nothing
        Try
            Cursor.Current = Cursors.WaitCursor
            lbl_Informacao.Text = "Exclusão pela chave primária da tabela " & Tabela & ".."
            st_Status.Text = "Exclusão pela chave primária da tabela " & Tabela & ".."
            Application.DoEvents()
            rs = New ADODB.Recordset
            Dim Sql As String = ""

            Conectar()
            With rs
                .ActiveConnection = CnBanco
                ' A client-side cursor loads the matching rows locally. This makes RecordCount a
                ' real count, and lets the loop keep walking its own copy while the DELETEs change
                ' the table.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Sql = "SELECT * FROM " & Tabela & " WHERE " & Filtro_IN
                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                Sql = String.Empty
                ' When no row matches, nothing is logged or deleted.
                If rs.RecordCount > 0 Then
                    While Not .EOF
                        Try
                            ' The "EXCLUÍDA" line is written before the DELETE runs. If the DELETE
                            ' then fails, the catch adds an error line right after it.
                            lst_Atualizacao.Items.Add(">> CHAVE [" & .Fields("IDX").Value & "] EXCLUÍDA DA TABELA " & Tabela)
                            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                            st_Status.Text = "CHAVE [" & .Fields("IDX").Value & "] EXCLUÍDA DA TABELA " & Tabela & "."
                            Application.DoEvents()
                            Dim Sql_Del As String = "DELETE FROM " & Tabela & vbNewLine
                            ' The key value is concatenated without quotes, giving for example
                            ' DELETE FROM T WHERE IDX = 7.
                            Sql_Del = Sql_Del & " WHERE IDX = " & .Fields("IDX").Value
                            Dim RSEXECBD As ADODB.Recordset = CnBanco.Execute(Sql_Del)
                        Catch ex As Exception
                            lst_Atualizacao.Items.Add(">> ERRO AO TENTAR EXCLUIR A CHAVE [" & .Fields("IDX").Value & "] DA TABELA " & Tabela)
                            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                            Erros = Erros & "----> " & Reflection.MethodBase.GetCurrentMethod().Name & vbNewLine & ">> ERRO AO TENTAR EXCLUIR A CHAVE [" & .Fields("IDX").Value & "] DA TABELA " & Tabela & ": " & ex.Message & vbNewLine
                        End Try
                        ' MoveNext sits outside the inner Try, so a failed DELETE still moves on
                        ' to the next row instead of retrying it.
                        .MoveNext()
                    End While
                End If
            End With
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            lst_Atualizacao.Items.Add("----> OCORREU ALGUM ERRO AO TENTAR REALIZAR A MANUTENÇÃO DA TABELA " & Reflection.MethodBase.GetCurrentMethod().Name & ".")
            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
            ' Reaching here means an error outside the per-row handler, such as a failed SELECT.
            ' Any rows not yet processed are skipped.
            Erros += "----> " & Reflection.MethodBase.GetCurrentMethod().Name & ": " & ex.Message & vbNewLine
        Finally
            ' The recordset is closed only if Open succeeded, since a failed Open leaves it
            ' closed.
            If rs IsNot Nothing AndAlso rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
        End Try
    End Sub
    ''' <summary>
    ''' This follows the same flow as Excluir_PK but keys each DELETE by IDX_UNIDADE. If several
    ''' selected rows share one value, the first DELETE removes all of them. The later rows in the
    ''' local copy then run a DELETE that matches nothing, yet still log an exclusion.
    ''' </summary>
    Private Sub Excluir_FK(ByVal Tabela As String, ByVal Filtro_IN As String)
        Dim rs As ADODB.Recordset = Nothing
        Try
            Cursor.Current = Cursors.WaitCursor
            lbl_Informacao.Text = "Exclusão pela chave estrangeira [IDX_UNIDADE] da tabela " & Tabela & ".."
            st_Status.Text = "Exclusão pela chave estrangeira [IDX_UNIDADE] da tabela " & Tabela & ".."
            Application.DoEvents()
            rs = New ADODB.Recordset
            Dim Sql As String = ""

            Conectar()
            With rs
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Sql = "SELECT * FROM " & Tabela & " WHERE " & Filtro_IN
                .Open(Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                Sql = String.Empty
                If rs.RecordCount > 0 Then
                    While Not .EOF
                        Try
                            lst_Atualizacao.Items.Add(">> CHAVE [" & .Fields("IDX_UNIDADE").Value & "] EXCLUÍDA DA TABELA " & Tabela)
                            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                            st_Status.Text = "CHAVE [" & .Fields("IDX_UNIDADE").Value & "] EXCLUÍDA DA TABELA " & Tabela & "."
                            Application.DoEvents()
                            Dim Sql_Del As String = "DELETE FROM " & Tabela & vbNewLine
                            Sql_Del = Sql_Del & " WHERE IDX_UNIDADE = " & .Fields("IDX_UNIDADE").Value
                            Dim RSEXECBD As ADODB.Recordset = CnBanco.Execute(Sql_Del)
                        Catch ex As Exception
                            lst_Atualizacao.Items.Add(">> ERRO AO TENTAR EXCLUIR A CHAVE [" & .Fields("IDX_UNIDADE").Value & "] DA TABELA " & Tabela)
                            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                            Erros = Erros & "----> " & Reflection.MethodBase.GetCurrentMethod().Name & vbNewLine & ">> ERRO AO TENTAR EXCLUIR A CHAVE [" & .Fields("IDX_UNIDADE").Value & "] DA TABELA " & Tabela & ": " & ex.Message & vbNewLine
                        End Try
                        ' As in Excluir_PK, the advance happens even when that row's DELETE raised
                        ' an error.
                        .MoveNext()
                    End While
                End If
            End With
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            lst_Atualizacao.Items.Add("----> OCORREU ALGUM ERRO AO TENTAR REALIZAR A MANUTENÇÃO DA TABELA " & Reflection.MethodBase.GetCurrentMethod().Name & ".")
            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
            Erros += "----> " & Reflection.MethodBase.GetCurrentMethod().Name & ": " & ex.Message & vbNewLine
        Finally
            If rs IsNot Nothing AndAlso rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
        End Try
    End Sub
End Class
