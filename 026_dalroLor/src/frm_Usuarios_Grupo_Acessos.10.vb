' Grants the include permission (X_INCLUIR = 1) to every form listed in the grid of the selected
' tab, for the group whose code is shown in frm_Usuarios_Grupo.lbl_Cod. The handler picks the grid
' from the tab's caption and builds one newline-separated batch of UPDATE statements, one per grid
' row. It sends the whole batch through ConexaoBd.CnBanco in a single ADODB Execute call and then
' calls Pesquisar(True). Any exception goes to Procedures.Trata_Erros along with the method name.
Imports ADODB

Partial Public Class frm_Usuarios_Grupo_Acessos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every tab follows the same pattern: stop on an empty grid, build one UPDATE per row from the
    ''' form code in cell 0, then run the batch.
    ''' </summary>
    Private Sub btn_Incluir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Incluir.Click
        Try
            Dim i As Integer = 0
            ' Accumulates the statements for the chosen tab; it starts empty, and only one Case
            ' runs per click, so batches from different tabs never mix.
            Dim Controle_SQL As String = ""

            ' Matching is by the visible caption text, so renaming a tab without changing its Case
            ' makes the click skip straight to Pesquisar(True) with no update.
            Select Case tab_Acessos.SelectedTab.Text
                Case "Ajuda"
                    ' An empty grid leaves the sub before Pesquisar(True), so nothing is executed
                    ' or reloaded for that tab.
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then
                        Exit Sub
                    End If

                    For i = 0 To dgv_Acessos_Ajuda.RowCount - 1
                        If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub

                        ' With form codes 5 and 8 in cell 0 and group code 3, the batch becomes
                        ' two lines ending in "CD_FORMULARIO = 5 AND CD_GRUPO = 3" and
                        ' "CD_FORMULARIO = 8 AND CD_GRUPO = 3". If a cell or the label cannot
                        ' convert with CLng, the exception is raised before Execute, so no row of
                        ' that tab is updated.
                        Controle_SQL = Controle_SQL & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Ajuda.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next

                    ' The batch runs only after the loop finishes, so a failure while building it
                    ' leaves the database untouched. Setting the flag to 1 again on rows that
                    ' already have it changes nothing.
                    ConexaoBd.CnBanco.Execute(Controle_SQL)
                Case "Faturamento"
                    If dgv_Acessos_Faturamento.RowCount <= 0 Then
                        Exit Sub
                    End If

                    For i = 0 To dgv_Acessos_Faturamento.RowCount - 1
                        If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub

                        Controle_SQL = Controle_SQL & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Faturamento.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Controle_SQL)
                Case "Financeiro"
                    If dgv_Acessos_Financeiro.RowCount <= 0 Then
                        Exit Sub
                    End If

                    For i = 0 To dgv_Acessos_Financeiro.RowCount - 1
                        ' This tab and the ones after it have no row-count check inside the loop;
                        ' the check before the loop already covers the empty case.
                        Controle_SQL = Controle_SQL & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Financeiro.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Controle_SQL)
                Case "Estoque"
                    If dgv_Acessos_Estoque.RowCount <= 0 Then
                        Exit Sub
                    End If

                    For i = 0 To dgv_Acessos_Estoque.RowCount - 1
                        Controle_SQL = Controle_SQL & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Estoque.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Controle_SQL)
                Case "Compras"
                    If dgv_Acessos_Compras.RowCount <= 0 Then
                        Exit Sub
                    End If

                    For i = 0 To dgv_Acessos_Compras.RowCount - 1
                        Controle_SQL = Controle_SQL & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Compras.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Controle_SQL)
                ' The caption "Gerenciador Empresa" maps to dgv_Acessos_Gerenciador, so the
                ' caption and the grid name do not share a stem here.
                Case "Gerenciador Empresa"
                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then
                        Exit Sub
                    End If

                    For i = 0 To dgv_Acessos_Gerenciador.RowCount - 1
                        Controle_SQL = Controle_SQL & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Gerenciador.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Controle_SQL)
                Case "Contabilidade"
                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then Exit Sub

                    For i = 0 To dgv_Acessos_Contabilidade.RowCount - 1
                        Controle_SQL = Controle_SQL & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Contabilidade.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Controle_SQL)
                Case "NF-e"
                    If dgv_Acessos_NFE.RowCount <= 0 Then Exit Sub

                    For i = 0 To dgv_Acessos_NFE.RowCount - 1
                        Controle_SQL = Controle_SQL & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_NFE.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Controle_SQL)
                Case "Administração"
                    If dgv_Acessos_Administracao.RowCount <= 0 Then Exit Sub

                    For i = 0 To dgv_Acessos_Administracao.RowCount - 1
                        Controle_SQL = Controle_SQL & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Administracao.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Controle_SQL)
                ' The "Arquivos" tab reads its form codes from dgv_Acessos_Exportacao.
                Case "Arquivos"
                    If dgv_Acessos_Exportacao.RowCount <= 0 Then Exit Sub

                    For i = 0 To dgv_Acessos_Exportacao.RowCount - 1
                        Controle_SQL = Controle_SQL & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Exportacao.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Controle_SQL)
                Case "CT-e"
                    If dgv_Acessos_CTE.RowCount <= 0 Then Exit Sub

                    For i = 0 To dgv_Acessos_CTE.RowCount - 1
                        Controle_SQL = Controle_SQL & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_CTE.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Controle_SQL)
                ' The "Cereais" tab reads its form codes from dgv_Acessos_Agricola.
                Case "Cereais"
                    If dgv_Acessos_Agricola.RowCount <= 0 Then Exit Sub

                    For i = 0 To dgv_Acessos_Agricola.RowCount - 1
                        Controle_SQL = Controle_SQL & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Agricola.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Controle_SQL)
            End Select

            ' Reached after a successful batch or when no Case matched the caption; it is skipped
            ' on an empty grid and when an exception occurs.
            Pesquisar(True)
        Catch ex As Exception
            ' Errors are reported rather than rethrown, so the form stays open and the grids keep
            ' their current contents.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
