' Drops a column or an index from the database during an update run, using the main connection or,
' when X_Log is True, the log connection. Each procedure first counts matching rows in the SQL
' Server catalog and drops only when the count is above zero, so running the same step again on an
' already updated database does nothing. Progress goes to lst_Atualizacao and st_Status. Any
' failure is caught, listed and appended to the shared Erros text rather than raised, so the
' caller's sequence of steps continues.
#Region "Imports"

Imports ADODB
Imports System.Environment
Imports Microsoft.Win32
Imports System.Reflection
Imports System.Drawing
Imports System.Data.OleDb
Imports System.Security.Cryptography

#End Region
Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

#Region "Propriedades"

#End Region

#Region "Procedimentos"

    Private Sub Excluir_Coluna(ByVal X_Log As Boolean, ByVal Tabela As String, ByVal Coluna_Name As String)

        Try

            If X_Log = False Then
                ' The catalog filter limits the lookup to user tables (xtype 'U') with the given
                ' table name, then to a column of that name. Doubling single quotes keeps the
                ' names valid inside the filter's string literals.
                If Busca_Count("Syscolumns", "Id in (select Id from Sysobjects where xtype='U' and name = '" & Replace(Tabela, "'", "''") & "') and name = '" & Replace(Coluna_Name, "'", "''") & "'") > 0 Then
                    lst_Atualizacao.Items.Add("Excluído coluna: " & Coluna_Name & " da tabela: " & Tabela)
                    lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                    st_Status.Text = "Excluindo campo: " & Coluna_Name & " da tabela: " & Tabela & " ..."
                    ' DoEvents lets the list and status bar repaint before the possibly slow ALTER
                    ' TABLE blocks the UI thread.
                    Application.DoEvents()
                    Dim S As String
                    S = "alter table " & Tabela & " "
                    S = S & "drop column " & Coluna_Name
                    CnBanco.Execute(S)
                End If
            Else
                If Busca_Count_Log("Syscolumns", "Id in (select Id from Sysobjects where xtype='U' and name = '" & Replace(Tabela, "'", "''") & "') and name = '" & Replace(Coluna_Name, "'", "''") & "'") > 0 Then
                    lst_Atualizacao.Items.Add("Excluído coluna: " & Coluna_Name & " da tabela: " & Tabela)
                    lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                    st_Status.Text = "Excluindo campo: " & Coluna_Name & " da tabela: " & Tabela & " ..."
                    Application.DoEvents()
                    Dim S As String
                    S = "alter table " & Tabela & " "
                    S = S & "drop column " & Coluna_Name
                    CnBanco_Log.Execute(S)
                End If
            End If


        Catch ex As Exception
            lst_Atualizacao.Items.Add("Erro ao excluir coluna: " & Coluna_Name)
            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
            ' Each error block names the method and the column between dashed separators, so the
            ' accumulated Erros text can be read entry by entry.
            Erros = Erros & vbCrLf & "--------------------" & vbCrLf & MethodBase.GetCurrentMethod().Name & vbCrLf & "Coluna: " & Coluna_Name & vbCrLf & ex.Message & vbCrLf & "--------------------"
        End Try

    End Sub

    Private Sub Excluir_Index(ByVal X_Log As Boolean, ByVal Tabela As String, ByVal Index_Name As String)

        Try
            If X_Log = False Then
                ' sys.indexes is matched on the index name alone, in any table. If that name
                ' belongs only to another table, the DROP INDEX on Tabela fails and lands in the
                ' Catch.
                If Busca_Count("sys.indexes", "name = '" & Replace(Index_Name, "'", "''") & "'") > 0 Then
                    lst_Atualizacao.Items.Add("Excluindo índice: " & Index_Name)
                    lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                    st_Status.Text = "Excluindo índice: " & Index_Name & " ..."
                    Application.DoEvents()
                    CnBanco.Execute("drop index " & Index_Name & " " & "on " & Tabela & " ")
                End If
            Else
                If Busca_Count_Log("sys.indexes", "name = '" & Replace(Index_Name, "'", "''") & "'") > 0 Then
                    lst_Atualizacao.Items.Add("Excluindo índice: " & Index_Name)
                    lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
                    st_Status.Text = "Excluindo índice: " & Index_Name & " ..."
                    Application.DoEvents()
                    CnBanco_Log.Execute("drop index " & Index_Name & " " & "on " & Tabela & " ")
                End If
            End If
        Catch ex As Exception
            lst_Atualizacao.Items.Add("Erro ao excluir numero: " & Index_Name)
            lst_Atualizacao.SetSelected(lst_Atualizacao.Items.Count - 1, True)
            Erros = Erros & vbCrLf & "--------------------" & vbCrLf & MethodBase.GetCurrentMethod().Name & vbCrLf & "Index: " & Index_Name & vbCrLf & ex.Message & vbCrLf & "--------------------"
        End Try

    End Sub

#End Region

End Class
