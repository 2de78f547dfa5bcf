' Saves each user's column visibility for the grids of a search form in
' TBL_CONFIGURACOES_PESQUISAS and reapplies it when the form is set up. Configura_Colunas_Pesquisa
' reads the user's rows for the form through the shared connection CnBanco. With no rows it saves
' the columns that are visible now; with a stale column count it rebuilds the rows, carrying saved
' visibility over by column name; otherwise it uses the rows as they are. The resulting rows go to
' Aplica_Colunas_Salvas once per grid, and that method rewinds the same recordset each time. Only
' DataGridViews that sit directly in the form's Controls collection are scanned.
Imports ADODB

Partial Public Module Procedures

    ''' <summary>
    ''' Applies the user's saved search columns (all rows of R1) to one grid. CD_INDICE_COLUNA is the
    ''' grid's column index at the time the row was written. A row whose index and name do not match
    ''' a column of this grid belongs to another grid and is skipped.
    ''' </summary>
    Private Sub Aplica_Colunas_Salvas(ByVal Grade As DataGridView, ByVal R1 As ADODB.Recordset)
        ' The caller passes the same recordset to each grid in turn, so it must be rewound here,
        ' or every grid after the first would start at EOF and get nothing.
        R1.MoveFirst()
        While R1.EOF = False
            Dim Coluna_Atual As Integer = R1.Fields("CD_INDICE_COLUNA").Value

            ' AndAlso keeps Columns(Coluna_Atual) from being indexed when the saved index is past
            ' this grid's last column. The name check then rejects rows whose index lands on a
            ' different column.
            If Coluna_Atual < Grade.ColumnCount AndAlso Grade.Columns(Coluna_Atual).Name = CStr(R1.Fields("DS_COLUNA").Value) Then
                ' Rows stored with X_VISIVEL 0 hide the column and rows stored with 1 show it.
                ' Columns that have no row keep their current Visible value.
                If R1.Fields("X_VISIVEL").Value = True Then
                    Grade.Columns(Coluna_Atual).Visible = True
                Else
                    Grade.Columns(Coluna_Atual).Visible = False
                End If
            End If
            R1.MoveNext()
        End While
    End Sub

    ''' <summary>
    ''' Formulario_Pesquisa is a shared field and is set here, so later code in the module sees the
    ''' last form configured.
    ''' </summary>
    Private Sub Configura_Colunas_Pesquisa(ByVal Formulario As Form)
        ' This is the sum of ColumnCount over all grids on the form, visible or not. It is stored
        ' in NR_COLUNAS on every row and used later to detect that the form's grids changed.
        Dim Total_Colunas As Long = 0
        Dim Contador_Geral As Integer
        Dim C1 As Object
        Dim R1 As Recordset
        Dim SQLG As String
        Dim C2 As Object
        Dim Coluna_Visivel As Object
        ' This value is written as X_VISIVEL in every inserted row, so freshly saved rows always
        ' mark their column as visible.
        Dim INC As Long = 1I
        Dim X_SQL As String
        Dim X_SQL2 As String
        Try
            Contador_Geral = 0
            Formulario_Pesquisa = Formulario
            st_Status.Text = "Aguarde... Buscando Configurações da Colunas."
            System.Windows.Forms.Application.DoEvents()
            R1 = New Recordset

            R1.ActiveConnection = CnBanco
            ' A client-side cursor makes RecordCount return the real row count, and the branches
            ' below depend on that.
            R1.CursorLocation = CursorLocationEnum.adUseClient
            SQLG = "SELECT * FROM DBO.TBL_CONFIGURACOES_PESQUISAS WHERE (DS_FORM_PESQUISA = '" & Formulario_Pesquisa.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            R1.Open(SQLG, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
            SQLG = ""
            ' This is the first run for this user and form. Only the currently visible columns are
            ' stored, so the saved set equals the designer's defaults.
            If R1.RecordCount = 0 Then
                For Each C1 In Formulario_Pesquisa.Controls
                    If TypeName(C1) = "DataGridView" Then
                        ' Counting happens in a separate pass because every inserted row needs the
                        ' final total. For example, grids of 6 and 4 columns give 10 on every row.
                        For Coluna_Visivel = 0 To C1.ColumnCount - 1
                            Total_Colunas = (Total_Colunas + 1I)
                        Next
                    End If
                Next
                For Each C1 In Formulario_Pesquisa.Controls
                    If TypeName(C1) = "DataGridView" Then
                        For Coluna_Visivel = 0 To C1.ColumnCount - 1
                            If C1.Columns(Coluna_Visivel).Visible = True Then
                                st_Status.Text = "Aguarde... Gravando Configurações da Colunas."
                                System.Windows.Forms.Application.DoEvents()
                                CnBanco.Execute("INSERT INTO " & _
                                "DBO.TBL_CONFIGURACOES_PESQUISAS(    CD_CODUSUARIO," & _
                                "          CD_INDICE_COLUNA, " & _
                                " DS_FORM_PESQUISA, " & _
                                "                  DS_COLUNA, " & _
                                "                            DS_COLUNA_DATA_PROPERTY, " & _
                                "                           X_VISIVEL, " & _
                                "           NR_COLUNAS, " & _
                                "                DS_COLUNA_HEADER)" & _
                                "VALUES                                     (" & Codigo_Usuario & ", " & _
                                "" & Coluna_Visivel & ", '" & _
                                "" & Formulario_Pesquisa.Name & "', '" & _
                                "" & C1.Columns(Coluna_Visivel).Name & "', '" & _
                                "" & C1.Columns(Coluna_Visivel).DataPropertyName & "', " & _
                                "" & INC & ", " & _
                                "   " & Total_Colunas & ", '" & Replace(C1.Columns(Coluna_Visivel).HeaderText, "'", "''") & "')")
                            End If
                        Next Coluna_Visivel
                    End If
                Next
                ' The table is read again so the rows just inserted are applied to the grids. If
                ' no column was visible, nothing is inserted and nothing is applied.
                If R1.State = CInt(ObjectStateEnum.adStateOpen) Then
                    R1.Close()
                End If
                SQLG = "SELECT * FROM DBO.TBL_CONFIGURACOES_PESQUISAS WHERE (DS_FORM_PESQUISA = '" & Formulario_Pesquisa.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                R1.Open(SQLG, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                SQLG = ""
                If R1.RecordCount > 0 Then
                    For Each C1 In Formulario_Pesquisa.Controls
                        If TypeName(C1) = "DataGridView" Then
                            Aplica_Colunas_Salvas(C1, R1)
                        End If
                    Next C1
                End If
            Else
                For Each C2 In Formulario_Pesquisa.Controls
                    If TypeName(C2) = "DataGridView" Then
                        For Coluna_Visivel = 0 To C2.ColumnCount - 1
                            Total_Colunas = (Total_Colunas + 1I)
                        Next
                    End If
                Next
                ' Every row carries the same NR_COLUNAS, so checking the first row is enough. For
                ' example, a saved 8 against a current 10 means columns were added, and the rows
                ' are rebuilt.
                If R1.Fields("NR_COLUNAS").Value <> Total_Colunas Then
                    st_Status.Text = "Aguarde... Pesquisa Configuração da Pesquisa."
                    System.Windows.Forms.Application.DoEvents()
                    If R1.State = CInt(ObjectStateEnum.adStateOpen) Then
                        R1.Close()
                    End If
                    SQLG = "SELECT * FROM DBO.TBL_CONFIGURACOES_PESQUISAS WHERE (DS_FORM_PESQUISA = '" & Formulario_Pesquisa.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                    R1.Open(SQLG, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    SQLG = ""
                    X_SQL = ""
                    X_SQL2 = ""
                    If R1.RecordCount > 0 Then
                        While R1.EOF = False
                            ' Each saved row becomes one UPDATE that restores its X_VISIVEL by
                            ' column name, not by index. This way a column keeps the user's choice
                            ' even if its position moved.
                            X_SQL = X_SQL & "UPDATE DBO.TBL_CONFIGURACOES_PESQUISAS SET X_VISIVEL = " & Convert.ToInt32(R1.Fields("X_VISIVEL").Value) & " WHERE (DS_FORM_PESQUISA = '" & Formulario_Pesquisa.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ") AND (DS_COLUNA = '" & R1.Fields("DS_COLUNA").Value & "')" & vbNewLine
                            ' A single UPDATE is built that hides every column whose name is not
                            ' among the saved rows. For saved names A and B it ends with "AND
                            ' (DS_COLUNA <> 'A') AND (DS_COLUNA <> 'B')", so columns new to the
                            ' form start hidden.
                            If X_SQL2 = "" Then
                                X_SQL2 = X_SQL2 & "UPDATE DBO.TBL_CONFIGURACOES_PESQUISAS SET X_VISIVEL = 0 WHERE (DS_FORM_PESQUISA = '" & Formulario_Pesquisa.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ") AND (DS_COLUNA <> '" & R1.Fields("DS_COLUNA").Value & "') " & vbNewLine
                            Else
                                X_SQL2 = X_SQL2 & "AND (DS_COLUNA <> '" & R1.Fields("DS_COLUNA").Value & "')" & vbNewLine
                            End If
                            R1.MoveNext()
                        End While
                    End If
                    st_Status.Text = "Aguarde... Excluindo Configuração da Atuais da Pesquisa."
                    System.Windows.Forms.Application.DoEvents()
                    ' The old rows are deleted before reinserting. Otherwise the new inserts would
                    ' duplicate rows for the same user, form and column.
                    CnBanco.Execute("DELETE DBO.TBL_CONFIGURACOES_PESQUISAS WHERE CD_CODUSUARIO = " & Codigo_Usuario & " AND DS_FORM_PESQUISA = '" & Formulario_Pesquisa.Name & "'")
                    ' This reinserts one row per currently visible column, with the new index and
                    ' the new total, so a later run finds NR_COLUNAS equal and skips the rebuild.
                    For Each C2 In Formulario_Pesquisa.Controls
                        If TypeName(C2) = "DataGridView" Then
                            For Coluna_Visivel = 0 To C2.ColumnCount - 1
                                If C2.Columns(Coluna_Visivel).Visible = True Then
                                    st_Status.Text = "Aguarde... Gravando Configurações da Colunas."
                                    System.Windows.Forms.Application.DoEvents()
                                    CnBanco.Execute("INSERT INTO " & _
                                    "DBO.TBL_CONFIGURACOES_PESQUISAS(    CD_CODUSUARIO," & _
                                    "          CD_INDICE_COLUNA, " & _
                                    " DS_FORM_PESQUISA, " & _
                                    "                  DS_COLUNA, " & _
                                    "                             DS_COLUNA_DATA_PROPERTY, " & _
                                    "                          X_VISIVEL, " & _
                                    "        NR_COLUNAS, " & _
                                    "         DS_COLUNA_HEADER)" & _
                                    "VALUES                                     (" & Codigo_Usuario & ", " & _
                                    Coluna_Visivel & ", '" & _
                                    Formulario_Pesquisa.Name & "', '" & _
                                    C2.Columns(Coluna_Visivel).Name & "', '" & _
                                    "" & C2.Columns(Coluna_Visivel).DataPropertyName & "', " & _
                                    "" & INC & ", " & _
                                    Total_Colunas & ", '" & _
                                    Replace(C2.Columns(Coluna_Visivel).HeaderText, "'", "''") & "')")
                                End If
                            Next Coluna_Visivel
                        End If
                    Next C2
                    st_Status.Text = "Aguarde... Restaurando Configurações da Pesquisa."
                    System.Windows.Forms.Application.DoEvents()
                    ' The steps run in this order: mark all rows visible, then restore each saved
                    ' flag by name (X_SQL), then hide names that were never saved (X_SQL2).
                    ' Reversing the last two would let X_SQL's restores be overwritten only where
                    ' a name was absent, but the order keeps the restore as the final word for
                    ' known columns.
                    CnBanco.Execute("UPDATE DBO.TBL_CONFIGURACOES_PESQUISAS SET X_VISIVEL = 1 WHERE (DS_FORM_PESQUISA = '" & Formulario_Pesquisa.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")")
                    CnBanco.Execute((X_SQL))
                    CnBanco.Execute((X_SQL2))
                    If R1.State = CInt(ObjectStateEnum.adStateOpen) Then
                        R1.Close()
                    End If
                    ' The table is reread so the grids receive the rebuilt and restored rows
                    ' rather than the pre-delete recordset.
                    SQLG = "SELECT * FROM DBO.TBL_CONFIGURACOES_PESQUISAS WHERE (DS_FORM_PESQUISA = '" & Formulario_Pesquisa.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                    R1.Open(SQLG, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    SQLG = ""
                    If R1.RecordCount > 0 Then
                        For Each C2 In Formulario_Pesquisa.Controls
                            If TypeName(C2) = "DataGridView" Then
                                Aplica_Colunas_Salvas(C2, R1)
                            End If
                        Next C2
                    End If
                Else
                    ' The count matches, so the rows read at the start are applied unchanged.
                    ' RecordCount is already known to be nonzero here, so MoveFirst has a row to
                    ' land on.
                    For Each C2 In Formulario_Pesquisa.Controls
                        If TypeName(C2) = "DataGridView" Then
                            Aplica_Colunas_Salvas(C2, R1)
                        End If
                    Next C2
                End If
            End If
            ' Every branch leaves R1 open at this point, because each path ends with an Open.
            R1.Close()
            R1 = Nothing
        Catch Except As Exception
            ' Any ADO or grid error ends the setup here. The message and this method's name are
            ' passed to Trata_Erros, and the grids keep whatever visibility they had reached.
            Trata_Erros(Except.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "")
        End Try
    End Sub

End Module
