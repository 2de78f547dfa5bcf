' A button handler marks every form listed on the currently selected access tab as hidden from
' search for the group whose code is shown on frm_Usuarios_Grupo. The tab's caption selects which
' grid to read. The first cell of each row supplies a form code, and one UPDATE per row is
' appended to a single text block. That block goes to the shared ADODB connection in ConexaoBd in
' one Execute call. Pesquisar(True) then runs, and any exception is routed to Trata_Erros.
Imports ADODB

Partial Public Class frm_Usuarios_Grupo_Acessos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Applies the same flag to every row of one tab's grid, not just the selected rows, so the
    ''' whole tab ends up with X_OCULTA_PESQUISA = 1 for the group.
    ''' </summary>
    Private Sub btn_Oculta_Pesquisa_Click(sender As Object, e As EventArgs) Handles btn_Oculta_Pesquisa.Click
        Try
            Dim cont As Integer = 0
            ' Accumulates all statements for the chosen tab, so the database sees them only after
            ' the loop has converted every row without error.
            Dim strUpdate As String = ""
            ' Matching is on the visible tab caption, so a renamed tab falls through every Case.
            ' In that case nothing is updated, but Pesquisar still runs.
            Select Case tab_Acessos.SelectedTab.Text
                Case "Ajuda"
                    ' An empty grid leaves the Sub before any Execute and also skips the Pesquisar
                    ' refresh at the end.
                    If Not dgv_Acessos_Ajuda.RowCount > 0 Then Exit Sub
                    For cont = 0 To dgv_Acessos_Ajuda.RowCount - 1
                        If Not dgv_Acessos_Ajuda.RowCount > 0 Then Exit Sub
                        ' Each row adds one line, for example form codes 5 and 9 with group 3 give
                        ' "...WHERE CD_FORMULARIO = 5 AND CD_GRUPO = 3" and then the same line
                        ' with 9. CLng throws on a non-numeric cell or label, which jumps to the
                        ' Catch before anything is executed.
                        strUpdate = strUpdate & "" & _
                       "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_OCULTA_PESQUISA = 1 " & _
                       "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Ajuda.Rows(cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & "" & vbNewLine
                    Next
                    ' One Execute sends the whole newline-separated batch for this tab.
                    ConexaoBd.CnBanco.Execute(strUpdate)
                Case "Faturamento"
                    ' Same pattern as the Ajuda tab, reading the billing grid.
                    If Not dgv_Acessos_Faturamento.RowCount > 0 Then Exit Sub
                    For cont = 0 To dgv_Acessos_Faturamento.RowCount - 1
                        If Not dgv_Acessos_Faturamento.RowCount > 0 Then Exit Sub
                        strUpdate = strUpdate & "" & _
                       "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_OCULTA_PESQUISA = 1 " & _
                       "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Faturamento.Rows(cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & "" & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(strUpdate)
                Case "Financeiro"
                    ' Same batching for the Financeiro grid. Every remaining Case repeats it with
                    ' its own grid.
                    If Not dgv_Acessos_Financeiro.RowCount > 0 Then Exit Sub
                    For cont = 0 To dgv_Acessos_Financeiro.RowCount - 1
                        strUpdate = strUpdate & "" & _
                   "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_OCULTA_PESQUISA = 1 " & _
                   "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Financeiro.Rows(cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & "" & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(strUpdate)
                Case "Estoque"
                    If Not dgv_Acessos_Estoque.RowCount > 0 Then Exit Sub
                    For cont = 0 To dgv_Acessos_Estoque.RowCount - 1
                        strUpdate = strUpdate & "" & _
                   "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_OCULTA_PESQUISA = 1 " & _
                   "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Estoque.Rows(cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & "" & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(strUpdate)
                Case "Compras"
                    If Not dgv_Acessos_Compras.RowCount > 0 Then Exit Sub
                    For cont = 0 To dgv_Acessos_Compras.RowCount - 1
                        strUpdate = strUpdate & "" & _
                       "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_OCULTA_PESQUISA = 1 " & _
                       "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Compras.Rows(cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & "" & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(strUpdate)
                ' The caption "Gerenciador Empresa" maps to dgv_Acessos_Gerenciador.
                Case "Gerenciador Empresa"
                    If Not dgv_Acessos_Gerenciador.RowCount > 0 Then Exit Sub
                    For cont = 0 To dgv_Acessos_Gerenciador.RowCount - 1
                        strUpdate = strUpdate & "" & _
                   "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_OCULTA_PESQUISA = 1 " & _
                   "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Gerenciador.Rows(cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & "" & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(strUpdate)
                Case "Contabilidade"
                    If Not dgv_Acessos_Contabilidade.RowCount > 0 Then Exit Sub
                    For cont = 0 To dgv_Acessos_Contabilidade.RowCount - 1
                        strUpdate = strUpdate & "" & _
                   "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_OCULTA_PESQUISA = 1 " & _
                   "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Contabilidade.Rows(cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & "" & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(strUpdate)
                Case "NF-e"
                    If Not dgv_Acessos_NFE.RowCount > 0 Then Exit Sub
                    For cont = 0 To dgv_Acessos_NFE.RowCount - 1
                        strUpdate = strUpdate & "" & _
                   "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_OCULTA_PESQUISA = 1 " & _
                   "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_NFE.Rows(cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & "" & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(strUpdate)
                Case "Administração"
                    If Not dgv_Acessos_Administracao.RowCount > 0 Then Exit Sub
                    For cont = 0 To dgv_Acessos_Administracao.RowCount - 1
                        strUpdate = strUpdate & "" & _
                   "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_OCULTA_PESQUISA = 1 " & _
                   "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Administracao.Rows(cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & "" & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(strUpdate)
                Case "Arquivos"
                    ' The caption "Arquivos" maps to the grid named dgv_Acessos_Exportacao, so the
                    ' caption and the grid name differ here.
                    If Not dgv_Acessos_Exportacao.RowCount > 0 Then Exit Sub
                    For cont = 0 To dgv_Acessos_Exportacao.RowCount - 1
                        strUpdate = strUpdate & "" & _
                   "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_OCULTA_PESQUISA = 1 " & _
                   "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Exportacao.Rows(cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & "" & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(strUpdate)
                Case "CT-e"
                    If Not dgv_Acessos_CTE.RowCount > 0 Then Exit Sub
                    For cont = 0 To dgv_Acessos_CTE.RowCount - 1
                        strUpdate = strUpdate & "" & _
                   "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_OCULTA_PESQUISA = 1 " & _
                   "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_CTE.Rows(cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & "" & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(strUpdate)
                Case "Cereais"
                    ' The caption "Cereais" maps to dgv_Acessos_Agricola. Captions and grid names
                    ' are paired only through this Select Case.
                    If Not dgv_Acessos_Agricola.RowCount > 0 Then Exit Sub
                    For cont = 0 To dgv_Acessos_Agricola.RowCount - 1
                        strUpdate = strUpdate & "" & _
                   "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_OCULTA_PESQUISA = 1 " & _
                   "WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Agricola.Rows(cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & "" & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(strUpdate)
            End Select
            ' Runs after any executed Case, and also when no Case matched, so the grids are
            ' reloaded with the values now stored.
            Pesquisar(True)
        Catch ex As Exception
            ' Passes the message plus the current method's name and the form name to the shared
            ' error handler. Statements already executed are not undone here.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
