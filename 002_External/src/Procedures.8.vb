' Saves and restores, for each user and form, which columns of the form's grids are shown, keeping
' one row per column in TBL_CONFIGURACOES_GRID through an ADO connection.
' Configura_Colunas_Grid_Normal looks for grids in four fixed nesting layouts under the form and
' counts their columns. With no saved rows it writes one row per visible column. Otherwise it
' compares the saved column total with the current total, and either reapplies the saved
' visibility or deletes and rebuilds the rows, carrying saved visibility over by column and grid
' name. Every text value placed in the SQL goes through Aspas_Sql, and the method shares
' Formulario_Pesquisa, CnBanco, Codigo_Usuario and st_Status with the rest of the module.
Imports ADODB

Partial Public Module Procedures

#Region "Manipulacao de Grid"

#Region "Configuração de Colunas de Grid"
    ''' <summary>
    ''' Runs in three stages on one recordset: read the saved rows, write or rebuild them, then
    ''' apply X_VISIVEL to the grid columns. Grids are found only in four layouts: a
    ''' DataGridViewSummary in Panel &gt; TabControl &gt; TabPage &gt; Panel; a DataGridView in
    ''' Panel &gt; TabControl &gt; TabPage; a DataGridView in TabControl &gt; TabPage; and a
    ''' DataGridView placed directly on the form. TypeName returns the exact runtime class name, so
    ''' a grid of any other class, or at any other depth, is never counted, saved or changed. All
    ''' member access on the Object loop variables is late-bound.
    ''' </summary>
    Private Sub Configura_Colunas_Grid_Normal(ByVal Formulario As Form)
        ' Declared outside the Try so the Catch block can close the recordset if an error occurs
        ' while it is open.
        Dim rs_ As ADODB.Recordset = Nothing
        Try
            ' Total_Colunas counts every column, hidden ones included, across all grids found, and
            ' is written into NR_COLUNAS of each saved row. NR_Colunas stays 1 and is the value
            ' inserted into X_VISIVEL, so each newly saved column starts marked visible.
            ' Indice_Coluna holds the saved column position read back from each row.
            Dim Total_Colunas As Long = 0, Indice_Coluna As Integer, Nome_Grid As String, NR_Colunas As Long = 1
            ' These two strings are filled only on the rebuild path. Each holds a batch of UPDATE
            ' statements built from the rows saved before the delete.
            Dim Propriedade_X_Visivel, Propriedade_X_Oculto As String
            Indice_Coluna = 0
            ' The module-level Formulario_Pesquisa is set here. Every control walk and every query
            ' below reads the form through it, so it must be assigned before the first query is
            ' built.
            Formulario_Pesquisa = Formulario
            ' Each status change is followed by DoEvents so the label repaints before the blocking
            ' database call that follows. DoEvents also processes any other pending UI messages at
            ' that point.
            st_Status.Text = "Aguarde... Buscando Configurações da Colunas."
            Application.DoEvents()
            'Abre a consulta das configurações do grid
            rs_ = New ADODB.Recordset
            With rs_
                ' A client-side cursor lets RecordCount return the real row count and lets Filter
                ' work on the fetched rows in memory. Both are used below to pick branches and to
                ' select one grid's rows.
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' Selects every saved row for this form name and the current user. The form name
                ' is quoted through Aspas_Sql, and the user code is concatenated as a number. The
                ' same text is reopened after each write so the recordset sees the new rows.
                Nome_Grid = "SELECT * FROM DBO.TBL_CONFIGURACOES_GRID WHERE (DS_FORM_PESQUISA = '" & Aspas_Sql(Formulario_Pesquisa.Name) & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                ' With no connection argument, Open uses the ActiveConnection set above.
                .Open(Nome_Grid, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                Nome_Grid = String.Empty

                ' Zero rows means this user has no saved layout for this form. This branch counts
                ' columns, inserts rows, rereads them and applies them. The Else branch handles a
                ' layout that already exists.
                If .RecordCount = 0 Then
                    'VERIFICA SE NAO EXISTIR NENHUMA CONFIGURAÇÃO DE COLUNA, CRIA-SE A PRIMEIRA
                    'VERIFICA AS COLUNAS DE UM DATAGRIDVIEW
                    For Each parentForm As Object In Formulario_Pesquisa.Controls
                        ' First layout, walked four levels deep: Panel, TabControl, TabPage,
                        ' Panel, and then a DataGridViewSummary inside it.
                        If TypeName(parentForm) = "Panel" Then
                            For Each cntrl As Object In parentForm.Controls
                                If TypeName(cntrl) = "TabControl" Then
                                    For Each child As Object In cntrl.Controls
                                        If TypeName(child) = "TabPage" Then
                                            For Each child_panel As Object In child.Controls
                                                If TypeName(child_panel) = "Panel" Then
                                                    For Each child_datagridview As Object In child_panel.Controls
                                                        If TypeName(child_datagridview) = "DataGridViewSummary" Then
                                                            ' The loop adds one per column, so Total_Colunas
                                                            ' grows by ColumnCount. A grid with zero columns
                                                            ' adds nothing because the range 0 to -1 is empty.
                                                            For Indice As Object = 0 To child_datagridview.ColumnCount - 1
                                                                Total_Colunas = Total_Colunas + 1
                                                            Next
                                                        End If
                                                    Next
                                                End If
                                            Next
                                        End If
                                    Next
                                End If
                            Next
                        End If

                        ' Second layout: a DataGridView directly on a TabPage inside a Panel's
                        ' TabControl. This is a separate If rather than an ElseIf, so the same
                        ' Panel is checked for both layouts.
                        If TypeName(parentForm) = "Panel" Then
                            For Each cntrl As Object In parentForm.Controls
                                If TypeName(cntrl) = "TabControl" Then
                                    For Each child As Object In cntrl.Controls
                                        If TypeName(child) = "TabPage" Then
                                            For Each child_panel As Object In child.Controls
                                                If TypeName(child_panel) = "DataGridView" Then
                                                    For Indice As Object = 0 To child_panel.ColumnCount - 1
                                                        Total_Colunas = Total_Colunas + 1
                                                    Next
                                                End If
                                            Next
                                        End If
                                    Next
                                End If
                            Next
                        End If

                        ' Third layout: a TabControl placed directly on the form with a
                        ' DataGridView on one of its TabPages.
                        If TypeName(parentForm) = "TabControl" Then
                            For Each cntrl As Object In parentForm.Controls
                                If TypeName(cntrl) = "TabPage" Then
                                    For Each child As Object In cntrl.Controls
                                        If TypeName(child) = "DataGridView" Then
                                            For Indice As Object = 0 To child.ColumnCount - 1
                                                Total_Colunas = Total_Colunas + 1
                                            Next
                                        End If
                                    Next
                                End If
                            Next
                        End If

                        ' Fourth layout: a DataGridView placed directly on the form.
                        If TypeName(parentForm) = "DataGridView" Then
                            For Indice As Object = 0 To parentForm.ColumnCount - 1
                                Total_Colunas = Total_Colunas + 1
                            Next
                        End If
                    Next

                    'VERIFICA AS COLUNAS DE UM DATAGRID
                    For Each parentForm As Object In Formulario_Pesquisa.Controls
                        ' The count pass above finishes before any insert. That order makes every
                        ' inserted row carry the full total in NR_COLUNAS. Inserting while still
                        ' counting would store partial totals, and the later comparison would then
                        ' always fail.
                        If TypeName(parentForm) = "Panel" Then
                            For Each cntrl As Object In parentForm.Controls
                                If TypeName(cntrl) = "TabControl" Then
                                    For Each child As Object In cntrl.Controls
                                        If TypeName(child) = "TabPage" Then
                                            For Each child_panel As Object In child.Controls
                                                If TypeName(child_panel) = "Panel" Then
                                                    For Each child_datagridview As Object In child_panel.Controls
                                                        If TypeName(child_datagridview) = "DataGridViewSummary" Then
                                                            For Indice As Object = 0 To child_datagridview.ColumnCount - 1
                                                                ' Only columns visible at this moment get a row. A
                                                                ' hidden column gets no row, and the apply passes
                                                                ' below leave it exactly as it already is.
                                                                If child_datagridview.Columns(Indice).Visible = True Then
                                                                    st_Status.Text = "Aguarde... Gravando Configurações da Colunas."
                                                                    Application.DoEvents()

                                                                    ' Values map in order: user code, column position,
                                                                    ' form name, column Name, DataPropertyName,
                                                                    ' NR_Colunas (1) into X_VISIVEL, Total_Colunas into
                                                                    ' NR_COLUNAS, HeaderText, and grid name. For
                                                                    ' example, a grid with 3 columns where column 2 is
                                                                    ' hidden gives Total_Colunas 3 and two rows:
                                                                    ' positions 0 and 1, each with X_VISIVEL 1 and
                                                                    ' NR_COLUNAS 3.
                                                                    CnBanco.Execute("INSERT INTO DBO.TBL_CONFIGURACOES_GRID(    CD_CODUSUARIO,          CD_INDICE_COLUNA,  DS_FORM_PESQUISA,                   DS_COLUNA,                                      DS_COLUNA_DATA_PROPERTY,                                   X_VISIVEL,         NR_COLUNAS,          DS_COLUNA_HEADER,                                     DS_NOME_GRID)VALUES                                (" & Codigo_Usuario & ", " & Indice & ", '" & Aspas_Sql(Formulario_Pesquisa.Name) & "', '" & Aspas_Sql(child_datagridview.Columns(Indice).Name) & "', '" & Aspas_Sql(child_datagridview.Columns(Indice).DataPropertyName) & "', " & NR_Colunas & ", " & Total_Colunas & ", '" & Aspas_Sql(child_datagridview.Columns(Indice).HeaderText) & "', '" & Aspas_Sql(child_datagridview.Name) & "')")
                                                                End If
                                                            Next
                                                        End If
                                                    Next
                                                End If
                                            Next
                                        End If
                                    Next
                                End If
                            Next
                        End If

                        If TypeName(parentForm) = "Panel" Then
                            For Each cntrl As Object In parentForm.Controls
                                If TypeName(cntrl) = "TabControl" Then
                                    For Each child As Object In cntrl.Controls
                                        If TypeName(child) = "TabPage" Then
                                            For Each child_panel As Object In child.Controls
                                                If TypeName(child_panel) = "DataGridView" Then
                                                    For Indice As Object = 0 To child_panel.ColumnCount - 1
                                                        ' Same visible-only rule for the second layout. Here
                                                        ' the loop variable child_panel is itself the
                                                        ' DataGridView.
                                                        If child_panel.Columns(Indice).Visible = True Then
                                                            st_Status.Text = "Aguarde... Gravando Configurações da Colunas."
                                                            Application.DoEvents()

                                                            ' Same row shape as the first layout's insert. The
                                                            ' only difference is that the column data and
                                                            ' DS_NOME_GRID come from child_panel.
                                                            CnBanco.Execute("INSERT INTO DBO.TBL_CONFIGURACOES_GRID(    CD_CODUSUARIO,          CD_INDICE_COLUNA,  DS_FORM_PESQUISA,                   DS_COLUNA,                                      DS_COLUNA_DATA_PROPERTY,                                   X_VISIVEL,            NR_COLUNAS,          DS_COLUNA_HEADER,                                     DS_NOME_GRID)VALUES                                (" & Codigo_Usuario & ", " & Indice & ", '" & Aspas_Sql(Formulario_Pesquisa.Name) & "', '" & Aspas_Sql(child_panel.Columns(Indice).Name) & "', '" & Aspas_Sql(child_panel.Columns(Indice).DataPropertyName) & "', " & NR_Colunas & ",    " & Total_Colunas & ", '" & Aspas_Sql(child_panel.Columns(Indice).HeaderText) & "', '" & Aspas_Sql(child_panel.Name) & "')")
                                                        End If
                                                    Next
                                                End If
                                            Next
                                        End If
                                    Next
                                End If
                            Next
                        End If

                        If TypeName(parentForm) = "TabControl" Then
                            For Each cntrl As Object In parentForm.Controls
                                If TypeName(cntrl) = "TabPage" Then
                                    For Each child As Object In cntrl.Controls
                                        If TypeName(child) = "DataGridView" Then
                                            For Indice As Object = 0 To child.ColumnCount - 1
                                                ' Third layout insert. Here child is the
                                                ' DataGridView found on the TabPage.
                                                If child.Columns(Indice).Visible = True Then
                                                    st_Status.Text = "Aguarde... Gravando Configurações da Colunas."
                                                    Application.DoEvents()
                                                    CnBanco.Execute("INSERT INTO DBO.TBL_CONFIGURACOES_GRID(    CD_CODUSUARIO,          CD_INDICE_COLUNA,  DS_FORM_PESQUISA,                   DS_COLUNA,                                      DS_COLUNA_DATA_PROPERTY,                                   X_VISIVEL,            NR_COLUNAS,          DS_COLUNA_HEADER,                                     DS_NOME_GRID)VALUES                                (" & Codigo_Usuario & ", " & Indice & ", '" & Aspas_Sql(Formulario_Pesquisa.Name) & "', '" & Aspas_Sql(child.Columns(Indice).Name) & "', '" & Aspas_Sql(child.Columns(Indice).DataPropertyName) & "', " & NR_Colunas & ",    " & Total_Colunas & ", '" & Aspas_Sql(child.Columns(Indice).HeaderText) & "', '" & Aspas_Sql(child.Name) & "')")
                                                End If
                                            Next
                                        End If
                                    Next
                                End If
                            Next
                        End If

                        If TypeName(parentForm) = "DataGridView" Then
                            For Indice As Object = 0 To parentForm.ColumnCount - 1
                                If parentForm.Columns(Indice).Visible = True Then
                                    st_Status.Text = "Aguarde... Gravando Configurações da Colunas."
                                    Application.DoEvents()
                                    ' Fourth layout insert, for a grid placed directly on the
                                    ' form.
                                    CnBanco.Execute("INSERT INTO DBO.TBL_CONFIGURACOES_GRID(    CD_CODUSUARIO,          CD_INDICE_COLUNA,  DS_FORM_PESQUISA,                   DS_COLUNA,                              DS_COLUNA_DATA_PROPERTY,                           X_VISIVEL,            NR_COLUNAS,          DS_COLUNA_HEADER,                             DS_NOME_GRID)VALUES                                (" & Codigo_Usuario & ", " & Indice & ", '" & Aspas_Sql(Formulario_Pesquisa.Name) & "', '" & Aspas_Sql(parentForm.Columns(Indice).Name) & "', '" & Aspas_Sql(parentForm.Columns(Indice).DataPropertyName) & "', " & NR_Colunas & ",    " & Total_Colunas & ", '" & Aspas_Sql(parentForm.Columns(Indice).HeaderText) & "', '" & Aspas_Sql(parentForm.Name) & "')")
                                End If
                            Next
                        End If
                    Next

                    'ABRE AS CONFIGURAÇÕES ATUAIS
                    If .State = 1 Then .Close()
                    ' The recordset is closed just before this, because ADO raises an error when
                    ' Open is called on a recordset that is already open. Reopening with the same
                    ' query brings back the rows that were just inserted.
                    Nome_Grid = "SELECT * FROM DBO.TBL_CONFIGURACOES_GRID WHERE (DS_FORM_PESQUISA = '" & Aspas_Sql(Formulario_Pesquisa.Name) & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                    .Open(Nome_Grid, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    Nome_Grid = String.Empty

                    'APLICA A VISIBILIDADE GRAVADA NAS COLUNAS DOS GRIDS
                    If .RecordCount > 0 Then
                        'LOCALIZA AS COLUNAS DO DATAGRIDVIEW
                        For Each parentForm As Object In Formulario_Pesquisa.Controls
                            ' Apply pass. For each grid found, the rows are filtered to that
                            ' grid's name and each row sets the visibility of one column.
                            If TypeName(parentForm) = "Panel" Then
                                For Each cntrl As Object In parentForm.Controls
                                    If TypeName(cntrl) = "TabControl" Then
                                        For Each child As Object In cntrl.Controls
                                            If TypeName(child) = "TabPage" Then
                                                For Each child_panel As Object In child.Controls
                                                    If TypeName(child_panel) = "Panel" Then
                                                        For Each child_datagridview As Object In child_panel.Controls
                                                            If TypeName(child_datagridview) = "DataGridViewSummary" Then
                                                                ' The Filter keeps only rows whose DS_NOME_GRID
                                                                ' equals this grid's name, and RecordCount then
                                                                ' counts only those rows. The filter stays in place
                                                                ' until it is replaced for the next grid or the
                                                                ' recordset is closed.
                                                                .Filter = "DS_NOME_GRID = '" & child_datagridview.Name & "'"
                                                                If .RecordCount > 0 Then
                                                                    .MoveFirst()
                                                                    Do While Not .EOF
                                                                        ' Columns are addressed by their saved position, not
                                                                        ' by DS_COLUNA. A position past the grid's last
                                                                        ' column raises an exception, which ends the method
                                                                        ' in the Catch block.
                                                                        Indice_Coluna = .Fields("CD_INDICE_COLUNA").Value
                                                                        ' A true X_VISIVEL shows the column and any other
                                                                        ' value hides it. Columns with no saved row are
                                                                        ' never touched here.
                                                                        If .Fields("X_VISIVEL").Value = True Then
                                                                            child_datagridview.Columns(Indice_Coluna).Visible = True
                                                                        Else
                                                                            child_datagridview.Columns(Indice_Coluna).Visible = False
                                                                        End If
                                                                        ' Steps through every filtered row of this grid
                                                                        ' until EOF.
                                                                        .MoveNext()
                                                                    Loop
                                                                End If
                                                            End If
                                                        Next
                                                    End If
                                                Next
                                            End If
                                        Next
                                    End If
                                Next
                            End If

                            ' Apply pass for the second layout, using the same filter-and-loop
                            ' pattern on the DataGridView found on the TabPage.
                            If TypeName(parentForm) = "Panel" Then
                                For Each cntrl As Object In parentForm.Controls
                                    If TypeName(cntrl) = "TabControl" Then
                                        For Each child As Object In cntrl.Controls
                                            If TypeName(child) = "TabPage" Then
                                                For Each child_panel As Object In child.Controls
                                                    If TypeName(child_panel) = "DataGridView" Then
                                                        .Filter = "DS_NOME_GRID = '" & child_panel.Name & "'"
                                                        If .RecordCount > 0 Then
                                                            .MoveFirst()
                                                            Do While Not .EOF
                                                                Indice_Coluna = .Fields("CD_INDICE_COLUNA").Value
                                                                If .Fields("X_VISIVEL").Value = True Then
                                                                    child_panel.Columns(Indice_Coluna).Visible = True
                                                                Else
                                                                    child_panel.Columns(Indice_Coluna).Visible = False
                                                                End If
                                                                .MoveNext()
                                                            Loop
                                                        End If
                                                    End If
                                                Next
                                            End If
                                        Next
                                    End If
                                Next
                            End If

                            ' Apply pass for the third layout, a TabControl placed directly on the
                            ' form.
                            If TypeName(parentForm) = "TabControl" Then
                                For Each cntrl As Object In parentForm.Controls
                                    If TypeName(cntrl) = "TabPage" Then
                                        For Each child As Object In cntrl.Controls
                                            If TypeName(child) = "DataGridView" Then
                                                .Filter = "DS_NOME_GRID = '" & child.Name & "'"
                                                If .RecordCount > 0 Then
                                                    .MoveFirst()
                                                    Do While Not .EOF
                                                        Indice_Coluna = .Fields("CD_INDICE_COLUNA").Value
                                                        If .Fields("X_VISIVEL").Value = True Then
                                                            child.Columns(Indice_Coluna).Visible = True
                                                        Else
                                                            child.Columns(Indice_Coluna).Visible = False
                                                        End If
                                                        .MoveNext()
                                                    Loop
                                                End If
                                            End If
                                        Next
                                    End If
                                Next
                            End If

                            ' Apply pass for a DataGridView placed directly on the form.
                            If TypeName(parentForm) = "DataGridView" Then
                                .Filter = "DS_NOME_GRID = '" & parentForm.Name & "'"
                                If .RecordCount > 0 Then
                                    .MoveFirst()
                                    Do While Not .EOF
                                        Indice_Coluna = .Fields("CD_INDICE_COLUNA").Value
                                        If .Fields("X_VISIVEL").Value = True Then
                                            parentForm.Columns(Indice_Coluna).Visible = True
                                        Else
                                            parentForm.Columns(Indice_Coluna).Visible = False
                                        End If
                                        .MoveNext()
                                    Loop
                                End If
                            End If
                        Next
                    End If
                Else
                    'CONTA AS COLUNAS DOS GRIDS DO FORMULARIO
                    For Each parentForm As Object In Formulario_Pesquisa.Controls
                        ' Saved rows exist. Columns are counted in all four layouts again, so the
                        ' current total can be compared with the total stored when the rows were
                        ' written.
                        If TypeName(parentForm) = "Panel" Then
                            For Each cntrl As Object In parentForm.Controls
                                If TypeName(cntrl) = "TabControl" Then
                                    For Each child As Object In cntrl.Controls
                                        If TypeName(child) = "TabPage" Then
                                            For Each child_panel As Object In child.Controls
                                                If TypeName(child_panel) = "Panel" Then
                                                    For Each child_datagridview As Object In child_panel.Controls
                                                        If TypeName(child_datagridview) = "DataGridViewSummary" Then
                                                            For Indice As Object = 0 To child_datagridview.ColumnCount - 1
                                                                Total_Colunas = Total_Colunas + 1
                                                            Next
                                                        End If
                                                    Next
                                                End If
                                            Next
                                        End If
                                    Next
                                End If
                            Next
                        End If

                        If TypeName(parentForm) = "Panel" Then
                            For Each cntrl As Object In parentForm.Controls
                                If TypeName(cntrl) = "TabControl" Then
                                    For Each child As Object In cntrl.Controls
                                        If TypeName(child) = "TabPage" Then
                                            For Each child_panel As Object In child.Controls
                                                If TypeName(child_panel) = "DataGridView" Then
                                                    For Indice As Object = 0 To child_panel.ColumnCount - 1
                                                        Total_Colunas = Total_Colunas + 1
                                                    Next
                                                End If
                                            Next
                                        End If
                                    Next
                                End If
                            Next
                        End If

                        If TypeName(parentForm) = "TabControl" Then
                            For Each cntrl As Object In parentForm.Controls
                                If TypeName(cntrl) = "TabPage" Then
                                    For Each child As Object In cntrl.Controls
                                        If TypeName(child) = "DataGridView" Then
                                            For Indice As Object = 0 To child.ColumnCount - 1
                                                Total_Colunas = Total_Colunas + 1
                                            Next
                                        End If
                                    Next
                                End If
                            Next
                        End If

                        If TypeName(parentForm) = "DataGridView" Then
                            For Indice As Object = 0 To parentForm.ColumnCount - 1
                                Total_Colunas = Total_Colunas + 1
                            Next
                        End If
                    Next

                    ' The recordset is still on its first row after Open, and every row written in
                    ' one pass carries the same total, so the first row is enough. For example, a
                    ' stored 3 against a current 4 means the grids changed and the rows are
                    ' rebuilt. Equal totals skip straight to the apply pass in the Else branch.
                    If .Fields("NR_COLUNAS").Value <> Total_Colunas Then
                        st_Status.Text = "Aguarde... Pesquisa Configuração da Pesquisa."
                        Application.DoEvents()
                        ' The recordset is closed and reopened so it starts from the first row
                        ' again. That first row is read by the loop that captures the saved
                        ' visibility.
                        If .State = 1 Then .Close()
                        Nome_Grid = "SELECT * FROM DBO.TBL_CONFIGURACOES_GRID WHERE (DS_FORM_PESQUISA = '" & Aspas_Sql(Formulario_Pesquisa.Name) & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                        .Open(Nome_Grid, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                        Nome_Grid = String.Empty
                        ' Both strings start empty. Each saved row then adds to them, so they hold
                        ' a snapshot of the saved layout taken before the delete.
                        Propriedade_X_Visivel = ""
                        Propriedade_X_Oculto = ""
                        ' If the reopened query returns no rows, both strings stay empty.
                        If .RecordCount > 0 Then
                            Do While Not .EOF
                                ' Adds one UPDATE per saved row, matched by column name and grid
                                ' name rather than position, so a column that moved keeps its
                                ' setting. Convert.ToInt32 turns the stored Boolean into 1 or 0.
                                ' The statements are joined with line breaks and run later as a
                                ' single batch.
                                Propriedade_X_Visivel = Propriedade_X_Visivel & "UPDATE DBO.TBL_CONFIGURACOES_GRID SET X_VISIVEL = " & Convert.ToInt32(.Fields("X_VISIVEL").Value) & " WHERE (DS_FORM_PESQUISA = '" & Aspas_Sql(Formulario_Pesquisa.Name) & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ") AND (DS_COLUNA = '" & Aspas_Sql(.Fields("DS_COLUNA").Value) & "') AND (DS_NOME_GRID = '" & Aspas_Sql(.Fields("DS_NOME_GRID").Value) & "')" & vbCrLf
                                If Propriedade_X_Oculto = "" Then
                                    ' The first saved row starts one UPDATE that sets X_VISIVEL to
                                    ' 0 on rows that do not match its column and grid pair.
                                    Propriedade_X_Oculto = Propriedade_X_Oculto & "UPDATE DBO.TBL_CONFIGURACOES_GRID SET X_VISIVEL = 0 WHERE (DS_FORM_PESQUISA = '" & Aspas_Sql(Formulario_Pesquisa.Name) & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ") AND NOT ((DS_COLUNA = '" & Aspas_Sql(.Fields("DS_COLUNA").Value) & "') AND (DS_NOME_GRID = '" & Aspas_Sql(.Fields("DS_NOME_GRID").Value) & "')) " & vbCrLf
                                Else
                                    ' Each later row adds its own column and grid pair to the same
                                    ' single statement instead of a new UPDATE. So the statement
                                    ' only reaches rows whose column and grid pair matches none of
                                    ' the saved pairs. For saved rows A and B of grid G, the
                                    ' statement hides rows that are neither A of G nor B of G.
                                    Propriedade_X_Oculto = Propriedade_X_Oculto & "AND NOT ((DS_COLUNA = '" & Aspas_Sql(.Fields("DS_COLUNA").Value) & "') AND (DS_NOME_GRID = '" & Aspas_Sql(.Fields("DS_NOME_GRID").Value) & "'))" & vbCrLf
                                End If
                                ' Moves to the next saved row. The loop ends at EOF, after every
                                ' saved row has added to both strings.
                                .MoveNext()
                            Loop
                        End If

                        ' Status shown before the delete of this user's rows for the form.
                        st_Status.Text = "Aguarde... Excluindo Configuração da Atuais da Pesquisa."
                        Application.DoEvents()
                        ' Deletes every saved row for this user and form. From here on, the two
                        ' strings built above are the only copy of the previous visibility, so
                        ' they must be built before this delete.
                        CnBanco.Execute("DELETE DBO.TBL_CONFIGURACOES_GRID WHERE CD_CODUSUARIO = " & Codigo_Usuario & " AND DS_FORM_PESQUISA = '" & Aspas_Sql(Formulario_Pesquisa.Name) & "'")

                        'SALVA TODAS AS CONFIGURAÇÕES DE TODAS AS COLUNAS VISIVEIS
                        For Each parentForm As Object In Formulario_Pesquisa.Controls
                            ' Reinserts rows for every column that is visible now, in the same
                            ' four layouts. NR_COLUNAS gets the new total, so the next call finds
                            ' the totals equal and skips the rebuild.
                            If TypeName(parentForm) = "Panel" Then
                                For Each cntrl As Object In parentForm.Controls
                                    If TypeName(cntrl) = "TabControl" Then
                                        For Each cntrl_tab As Object In cntrl.Controls
                                            If TypeName(cntrl_tab) = "TabPage" Then
                                                For Each child_datagridview As Object In cntrl_tab.Controls
                                                    If TypeName(child_datagridview) = "Panel" Then
                                                        For Each child_datagridview_view As Object In child_datagridview.Controls
                                                            If TypeName(child_datagridview_view) = "DataGridViewSummary" Then
                                                                For Indice As Object = 0 To child_datagridview_view.ColumnCount - 1
                                                                    ' As in the first save, only visible columns are
                                                                    ' written, and each starts with X_VISIVEL 1.
                                                                    If child_datagridview_view.Columns(Indice).Visible = True Then
                                                                        st_Status.Text = "Aguarde... Gravando Configurações da Colunas."
                                                                        Application.DoEvents()

                                                                        ' Same column mapping as the first save, taking the
                                                                        ' column data from the DataGridViewSummary found
                                                                        ' inside the inner Panel.
                                                                        CnBanco.Execute("INSERT INTO DBO.TBL_CONFIGURACOES_GRID(    CD_CODUSUARIO,          CD_INDICE_COLUNA,  DS_FORM_PESQUISA,                   DS_COLUNA,                                             DS_COLUNA_DATA_PROPERTY,                                        X_VISIVEL,         NR_COLUNAS,          DS_COLUNA_HEADER,                                           DS_NOME_GRID)VALUES                                (" & Codigo_Usuario & ", " & Indice & ", '" & Aspas_Sql(Formulario_Pesquisa.Name) & "', '" & Aspas_Sql(child_datagridview_view.Columns(Indice).Name) & "', '" & Aspas_Sql(child_datagridview_view.Columns(Indice).DataPropertyName) & "', " & NR_Colunas & ", " & Total_Colunas & ", '" & Aspas_Sql(child_datagridview_view.Columns(Indice).HeaderText) & "', '" & Aspas_Sql(child_datagridview_view.Name) & "')")
                                                                    End If
                                                                Next
                                                            End If
                                                        Next
                                                    End If
                                                Next
                                            End If
                                        Next
                                    End If
                                Next
                            End If

                            If TypeName(parentForm) = "Panel" Then
                                For Each cntrl As Object In parentForm.Controls
                                    If TypeName(cntrl) = "TabControl" Then
                                        For Each cntrl_tab As Object In cntrl.Controls
                                            If TypeName(cntrl_tab) = "TabPage" Then
                                                For Each child_datagridview As Object In cntrl_tab.Controls
                                                    If TypeName(child_datagridview) = "DataGridView" Then
                                                        For Indice As Object = 0 To child_datagridview.ColumnCount - 1
                                                            ' Second layout reinsert, writing the DataGridView's
                                                            ' visible columns with the new total.
                                                            If child_datagridview.Columns(Indice).Visible = True Then
                                                                st_Status.Text = "Aguarde... Gravando Configurações da Colunas."
                                                                Application.DoEvents()

                                                                CnBanco.Execute("INSERT INTO DBO.TBL_CONFIGURACOES_GRID(    CD_CODUSUARIO,          CD_INDICE_COLUNA,  DS_FORM_PESQUISA,                   DS_COLUNA,                                      DS_COLUNA_DATA_PROPERTY,                                   X_VISIVEL,         NR_COLUNAS,          DS_COLUNA_HEADER,                                     DS_NOME_GRID)VALUES                                (" & Codigo_Usuario & ", " & Indice & ", '" & Aspas_Sql(Formulario_Pesquisa.Name) & "', '" & Aspas_Sql(child_datagridview.Columns(Indice).Name) & "', '" & Aspas_Sql(child_datagridview.Columns(Indice).DataPropertyName) & "', " & NR_Colunas & ", " & Total_Colunas & ", '" & Aspas_Sql(child_datagridview.Columns(Indice).HeaderText) & "', '" & Aspas_Sql(child_datagridview.Name) & "')")
                                                            End If
                                                        Next
                                                    End If
                                                Next
                                            End If
                                        Next
                                    End If
                                Next
                            End If

                            If TypeName(parentForm) = "TabControl" Then
                                For Each cntrl_tab As Object In parentForm.Controls
                                    If TypeName(cntrl_tab) = "TabPage" Then
                                        For Each child_datagridview As Object In cntrl_tab.Controls
                                            If TypeName(child_datagridview) = "DataGridView" Then
                                                For Indice As Object = 0 To child_datagridview.ColumnCount - 1
                                                    ' Third layout reinsert, for a DataGridView on a
                                                    ' TabPage of a TabControl placed directly on the
                                                    ' form.
                                                    If child_datagridview.Columns(Indice).Visible = True Then
                                                        st_Status.Text = "Aguarde... Gravando Configurações da Colunas."
                                                        Application.DoEvents()
                                                        CnBanco.Execute("INSERT INTO DBO.TBL_CONFIGURACOES_GRID(    CD_CODUSUARIO,          CD_INDICE_COLUNA,  DS_FORM_PESQUISA,                   DS_COLUNA,                                      DS_COLUNA_DATA_PROPERTY,                                   X_VISIVEL,         NR_COLUNAS,          DS_COLUNA_HEADER,                                     DS_NOME_GRID)VALUES                                (" & Codigo_Usuario & ", " & Indice & ", '" & Aspas_Sql(Formulario_Pesquisa.Name) & "', '" & Aspas_Sql(child_datagridview.Columns(Indice).Name) & "', '" & Aspas_Sql(child_datagridview.Columns(Indice).DataPropertyName) & "', " & NR_Colunas & ", " & Total_Colunas & ", '" & Aspas_Sql(child_datagridview.Columns(Indice).HeaderText) & "', '" & Aspas_Sql(child_datagridview.Name) & "')")
                                                    End If
                                                Next
                                            End If
                                        Next
                                    End If
                                Next
                            End If

                            If TypeName(parentForm) = "DataGridView" Then
                                For Indice As Object = 0 To parentForm.ColumnCount - 1
                                    ' Fourth layout reinsert, for a DataGridView placed directly
                                    ' on the form.
                                    If parentForm.Columns(Indice).Visible = True Then
                                        st_Status.Text = "Aguarde... Gravando Configurações da Colunas."
                                        Application.DoEvents()
                                        CnBanco.Execute("INSERT INTO DBO.TBL_CONFIGURACOES_GRID(    CD_CODUSUARIO,          CD_INDICE_COLUNA,  DS_FORM_PESQUISA,                   DS_COLUNA,                              DS_COLUNA_DATA_PROPERTY,                           X_VISIVEL,         NR_COLUNAS,          DS_COLUNA_HEADER,                             DS_NOME_GRID)VALUES                                (" & Codigo_Usuario & ", " & Indice & ", '" & Aspas_Sql(Formulario_Pesquisa.Name) & "', '" & Aspas_Sql(parentForm.Columns(Indice).Name) & "', '" & Aspas_Sql(parentForm.Columns(Indice).DataPropertyName) & "', " & NR_Colunas & ", " & Total_Colunas & ", '" & Aspas_Sql(parentForm.Columns(Indice).HeaderText) & "', '" & Aspas_Sql(parentForm.Name) & "')")
                                    End If
                                Next
                            End If
                        Next

                        st_Status.Text = "Aguarde... Restaurando Configurações da Pesquisa."
                        Application.DoEvents()
                        ' Marks every rebuilt row visible first, so the two batches below start
                        ' from a known state. The restore batch touches only rows that match a
                        ' saved pair, and the hide batch touches only rows that match none of
                        ' them. So their relative order does not change the result, but this
                        ' statement must run before both.
                        CnBanco.Execute("UPDATE DBO.TBL_CONFIGURACOES_GRID SET X_VISIVEL = 1 WHERE (DS_FORM_PESQUISA = '" & Aspas_Sql(Formulario_Pesquisa.Name) & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")")
                        ' Puts back the saved X_VISIVEL for each column and grid pair that still
                        ' has a row. Pairs whose column no longer exists match no row and change
                        ' nothing.
                        CnBanco.Execute(Propriedade_X_Visivel)
                        ' Example: saved rows A visible and B hidden, and the grid now has A, B, C
                        ' and D all visible. After the three statements, A is 1, B is 0, and C and
                        ' D are 0. The result is that newly added columns end up hidden.
                        CnBanco.Execute(Propriedade_X_Oculto)

                        'LOCALIZA AS COLUNAS DO DATAGRIDVIEW
                        If .State = 1 Then .Close()
                        ' The recordset is closed just before this and reopened, so it reads the
                        ' rebuilt and updated rows that the apply pass below uses.
                        Nome_Grid = "SELECT * FROM DBO.TBL_CONFIGURACOES_GRID WHERE (DS_FORM_PESQUISA = '" & Aspas_Sql(Formulario_Pesquisa.Name) & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                        .Open(Nome_Grid, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                        Nome_Grid = String.Empty

                        'APLICA A VISIBILIDADE GRAVADA NAS COLUNAS DOS GRIDS
                        If .RecordCount > 0 Then
                            For Each parentForm As Object In Formulario_Pesquisa.Controls
                                If TypeName(parentForm) = "Panel" Then
                                    For Each cntrl As Object In parentForm.Controls
                                        If TypeName(cntrl) = "TabControl" Then
                                            For Each cntrl_tab As Object In cntrl.Controls
                                                If TypeName(cntrl_tab) = "TabPage" Then
                                                    For Each child_datagridview As Object In cntrl_tab.Controls
                                                        If TypeName(child_datagridview) = "Panel" Then
                                                            For Each child_datagridview_view As Object In child_datagridview.Controls
                                                                If TypeName(child_datagridview_view) = "DataGridViewSummary" Then
                                                                    ' Filters the rebuilt rows to this
                                                                    ' DataGridViewSummary. Rows are read back in
                                                                    ' recordset order, and each one sets the Visible
                                                                    ' value of its column position.
                                                                    .Filter = "DS_NOME_GRID = '" & child_datagridview_view.Name & "'"
                                                                    If .RecordCount > 0 Then
                                                                        .MoveFirst()
                                                                        Do While Not .EOF
                                                                            ' The position was written from the current column
                                                                            ' order during the reinsert, so it matches the grid
                                                                            ' as it is now.
                                                                            Indice_Coluna = .Fields("CD_INDICE_COLUNA").Value
                                                                            If .Fields("X_VISIVEL").Value = True Then
                                                                                child_datagridview_view.Columns(Indice_Coluna).Visible = True
                                                                            Else
                                                                                child_datagridview_view.Columns(Indice_Coluna).Visible = False
                                                                            End If
                                                                            .MoveNext()
                                                                        Loop
                                                                    End If
                                                                End If
                                                            Next
                                                        End If
                                                    Next
                                                End If
                                            Next
                                        End If
                                    Next
                                End If

                                If TypeName(parentForm) = "Panel" Then
                                    For Each cntrl As Object In parentForm.Controls
                                        If TypeName(cntrl) = "TabControl" Then
                                            For Each cntrl_tab As Object In cntrl.Controls
                                                If TypeName(cntrl_tab) = "TabPage" Then
                                                    For Each child_datagridview As Object In cntrl_tab.Controls
                                                        If TypeName(child_datagridview) = "DataGridView" Then
                                                            ' Same apply step for a DataGridView on a TabPage
                                                            ' inside a Panel's TabControl.
                                                            .Filter = "DS_NOME_GRID = '" & child_datagridview.Name & "'"
                                                            If .RecordCount > 0 Then
                                                                .MoveFirst()
                                                                Do While Not .EOF
                                                                    Indice_Coluna = .Fields("CD_INDICE_COLUNA").Value
                                                                    If .Fields("X_VISIVEL").Value = True Then
                                                                        child_datagridview.Columns(Indice_Coluna).Visible = True
                                                                    Else
                                                                        child_datagridview.Columns(Indice_Coluna).Visible = False
                                                                    End If
                                                                    .MoveNext()
                                                                Loop
                                                            End If
                                                        End If
                                                    Next
                                                End If
                                            Next
                                        End If
                                    Next
                                End If

                                If TypeName(parentForm) = "TabControl" Then
                                    For Each cntrl As Object In parentForm.Controls
                                        If TypeName(cntrl) = "TabPage" Then
                                            For Each child_datagridview As Object In cntrl.Controls
                                                If TypeName(child_datagridview) = "DataGridView" Then
                                                    ' Same apply step for a DataGridView on a TabPage of
                                                    ' a TabControl placed directly on the form.
                                                    .Filter = "DS_NOME_GRID = '" & child_datagridview.Name & "'"
                                                    If .RecordCount > 0 Then
                                                        .MoveFirst()
                                                        Do While Not .EOF
                                                            Indice_Coluna = .Fields("CD_INDICE_COLUNA").Value
                                                            If .Fields("X_VISIVEL").Value = True Then
                                                                child_datagridview.Columns(Indice_Coluna).Visible = True
                                                            Else
                                                                child_datagridview.Columns(Indice_Coluna).Visible = False
                                                            End If
                                                            .MoveNext()
                                                        Loop
                                                    End If
                                                End If
                                            Next
                                        End If
                                    Next
                                End If

                                If TypeName(parentForm) = "DataGridView" Then
                                    ' Same apply step for a DataGridView placed directly on the
                                    ' form.
                                    .Filter = "DS_NOME_GRID = '" & parentForm.Name & "'"
                                    If .RecordCount > 0 Then
                                        .MoveFirst()
                                        Do While Not .EOF
                                            Indice_Coluna = .Fields("CD_INDICE_COLUNA").Value
                                            If .Fields("X_VISIVEL").Value = True Then
                                                parentForm.Columns(Indice_Coluna).Visible = True
                                            Else
                                                parentForm.Columns(Indice_Coluna).Visible = False
                                            End If
                                            .MoveNext()
                                        Loop
                                    End If
                                End If
                            Next
                        End If
                    Else
                        'APLICA A VISIBILIDADE GRAVADA NAS COLUNAS DOS GRIDS
                        For Each parentForm As Object In Formulario_Pesquisa.Controls
                            ' The totals matched, so nothing is rewritten. The rows come from the
                            ' recordset opened at the start, which is still open and still
                            ' positioned on its first row.
                            If TypeName(parentForm) = "Panel" Then
                                For Each cntrl As Object In parentForm.Controls
                                    If TypeName(cntrl) = "TabControl" Then
                                        For Each cntrl_tab As Object In cntrl.Controls
                                            If TypeName(cntrl_tab) = "TabPage" Then
                                                For Each child_datagridview As Object In cntrl_tab.Controls
                                                    If TypeName(child_datagridview) = "Panel" Then
                                                        For Each child_datagridview_view As Object In child_datagridview.Controls
                                                            If TypeName(child_datagridview_view) = "DataGridViewSummary" Then
                                                                ' Filters the saved rows to this DataGridViewSummary
                                                                ' before applying each saved position and
                                                                ' visibility.
                                                                .Filter = "DS_NOME_GRID = '" & child_datagridview_view.Name & "'"
                                                                If .RecordCount > 0 Then
                                                                    .MoveFirst()
                                                                    Do While Not .EOF
                                                                        Indice_Coluna = .Fields("CD_INDICE_COLUNA").Value
                                                                        If .Fields("X_VISIVEL").Value = True Then
                                                                            child_datagridview_view.Columns(Indice_Coluna).Visible = True
                                                                        Else
                                                                            child_datagridview_view.Columns(Indice_Coluna).Visible = False
                                                                        End If
                                                                        .MoveNext()
                                                                    Loop
                                                                End If
                                                            End If
                                                        Next
                                                    End If
                                                Next
                                            End If
                                        Next
                                    End If
                                Next
                            End If

                            If TypeName(parentForm) = "Panel" Then
                                For Each cntrl As Object In parentForm.Controls
                                    If TypeName(cntrl) = "TabControl" Then
                                        For Each cntrl_tab As Object In cntrl.Controls
                                            If TypeName(cntrl_tab) = "TabPage" Then
                                                For Each child_datagridview As Object In cntrl_tab.Controls
                                                    If TypeName(child_datagridview) = "DataGridView" Then
                                                        ' Applies the saved rows to a DataGridView on a
                                                        ' TabPage inside a Panel's TabControl.
                                                        .Filter = "DS_NOME_GRID = '" & child_datagridview.Name & "'"
                                                        If .RecordCount > 0 Then
                                                            .MoveFirst()
                                                            Do While Not .EOF
                                                                Indice_Coluna = .Fields("CD_INDICE_COLUNA").Value
                                                                If .Fields("X_VISIVEL").Value = True Then
                                                                    child_datagridview.Columns(Indice_Coluna).Visible = True
                                                                Else
                                                                    child_datagridview.Columns(Indice_Coluna).Visible = False
                                                                End If
                                                                .MoveNext()
                                                            Loop
                                                        End If
                                                    End If
                                                Next
                                            End If
                                        Next
                                    End If
                                Next
                            End If

                            If TypeName(parentForm) = "TabControl" Then
                                For Each cntrl As Object In parentForm.Controls
                                    If TypeName(cntrl) = "TabPage" Then
                                        For Each child_datagridview As Object In cntrl.Controls
                                            If TypeName(child_datagridview) = "DataGridView" Then
                                                ' Applies the saved rows to a DataGridView on a
                                                ' TabPage of a TabControl placed directly on the
                                                ' form.
                                                .Filter = "DS_NOME_GRID = '" & child_datagridview.Name & "'"
                                                If .RecordCount > 0 Then
                                                    .MoveFirst()
                                                    Do While Not .EOF
                                                        Indice_Coluna = .Fields("CD_INDICE_COLUNA").Value
                                                        If .Fields("X_VISIVEL").Value = True Then
                                                            child_datagridview.Columns(Indice_Coluna).Visible = True
                                                        Else
                                                            child_datagridview.Columns(Indice_Coluna).Visible = False
                                                        End If
                                                        .MoveNext()
                                                    Loop
                                                End If
                                            End If
                                        Next
                                    End If
                                Next
                            End If

                            If TypeName(parentForm) = "DataGridView" Then
                                ' Applies the saved rows to a DataGridView placed directly on the
                                ' form, which ends the unchanged-layout path.
                                .Filter = "DS_NOME_GRID = '" & parentForm.Name & "'"
                                If .RecordCount > 0 Then
                                    .MoveFirst()
                                    Do While Not .EOF
                                        Indice_Coluna = .Fields("CD_INDICE_COLUNA").Value
                                        If .Fields("X_VISIVEL").Value = True Then
                                            parentForm.Columns(Indice_Coluna).Visible = True
                                        Else
                                            parentForm.Columns(Indice_Coluna).Visible = False
                                        End If
                                        .MoveNext()
                                    Loop
                                End If
                            End If
                        Next
                    End If
                End If

                'Fecha o Recordset
                .Close()
                ' Clearing the reference after the close means the Catch block does not try to
                ' close this recordset a second time.
                rs_ = Nothing
            End With

            ' Total_Colunas is filled on every path that reaches this point. A total of zero means
            ' no grid was found in any of the four layouts, so there is nothing the layout button
            ' could configure.
            If Total_Colunas <= 0 Then
                'Remove o botao de Configuracao de Layout
                For Each cntrl As Object In Formulario.Controls
                    ' TypeName gives the exact class name, so BindingNavigator and ToolStrip are
                    ' both listed. Only toolbars placed directly on the form are searched.
                    If TypeName(cntrl) = "BindingNavigator" Or TypeName(cntrl) = "ToolStrip" Then
                        ' The upper bound is fixed when the loop starts, while the removal below
                        ' shrinks Items.
                        For i As Integer = 0 To cntrl.Items.Count - 1 Step 1
                            If cntrl.Items(i).Name = "btn_Configura_Coluna_Grid" Then
                                ' The button is removed by its key, which is its Name.
                                cntrl.Items.RemoveByKey("btn_Configura_Coluna_Grid")
                                ' Leaving the loop right after the removal is required. Continuing
                                ' would index past the end of the now-shorter Items collection.
                                Exit For
                            End If
                        Next
                    End If
                Next
            End If

        Catch ex As Exception
            ' Any error in the stages above lands here. It is reported through Trata_Erros with
            ' the message and this method's name, and an empty string as the second argument.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
            ' A State of 1 means the recordset is open, so it is closed only when the error
            ' occurred before the normal close.
            If rs_ IsNot Nothing AndAlso rs_.State = 1 Then rs_.Close()
        End Try
    End Sub

    'Duplica as aspas simples de um valor usado em texto SQL
    Private Function Aspas_Sql(ByVal Valor As Object) As String
        ' Doubles each single quote so the value stays inside a quoted SQL literal; for example,
        ' it's becomes it''s. Convert.ToString returns an empty string for Nothing or DBNull, so
        ' those become empty text instead of raising an error.
        Return Convert.ToString(Valor).Replace("'", "''")
    End Function
#End Region

#End Region

End Module
