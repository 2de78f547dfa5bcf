' Clears every permission flag of one user group for each form listed on the selected tab of the
' access editor. The handler picks the grid that belongs to the visible tab and reads the form
' code from the first cell of each row. It appends one UPDATE statement per row into a single SQL
' string, sends that batch through CnBanco.Execute, and then calls Pesquisar(True). The group code
' comes from the label on frm_Usuarios_Grupo, so that form must already show the group being
' edited. Any exception is handed to Trata_Erros together with the handler's name.
Partial Public Class frm_Usuarios_Grupo_Acessos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the grid of the visible tab is touched, so forms on the other tabs keep their stored
    ''' permissions.
    ''' </summary>
    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        Try
            Dim cont As Integer = 0
            ' SQL gathers all statements for the chosen grid, so the database receives them in one
            ' call instead of one round trip per row.
            Dim SQL As String = ""

            ' Matching uses the exact tab caption. A caption that fits no Case sends no SQL, but
            ' the handler still reaches Pesquisar(True) below.
            Select Case tab_Acessos.SelectedTab.Text
                Case "Ajuda"
                    ' An empty grid leaves the handler at once, so in that case Pesquisar is not
                    ' called at all.
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub

                    For cont = 0 To dgv_Acessos_Ajuda.RowCount - 1

                        If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub

                        ' Cell 0 holds the form code, and both it and the group label pass through
                        ' CLng, so a blank or non-numeric value raises an exception. For example,
                        ' a grid with forms 12 and 40 and group 3 yields two statements, "...
                        ' WHERE CD_FORMULARIO = 12 AND CD_GRUPO = 3" and the same with 40. Each
                        ' statement ends with a newline, and all eight flag columns are set to 0.
                        SQL = SQL + "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Ajuda.Rows(cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine

                    Next cont
                    ' Execute runs only after the loop has built the whole batch. If any row fails
                    ' conversion, the exception skips this call and no row of the tab is changed.
                    CnBanco.Execute(SQL)
                ' Each following Case repeats the same pattern for its own grid: an empty-grid
                ' exit, one UPDATE per row, and a single Execute.
                Case "Faturamento"
                    If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub

                    For cont = 0 To dgv_Acessos_Faturamento.RowCount - 1

                        If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub

                        SQL = SQL + "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Faturamento.Rows(cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine

                    Next cont
                    CnBanco.Execute(SQL)
                Case "Financeiro"
                    If dgv_Acessos_Financeiro.RowCount <= 0 Then Exit Sub

                    For cont = 0 To dgv_Acessos_Financeiro.RowCount - 1

                        SQL = SQL + "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Financeiro.Rows(cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine

                    Next cont
                    CnBanco.Execute(SQL)
                Case "Estoque"
                    If dgv_Acessos_Estoque.RowCount <= 0 Then Exit Sub

                    For cont = 0 To dgv_Acessos_Estoque.RowCount - 1

                        SQL = SQL + "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Estoque.Rows(cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine

                    Next cont
                    CnBanco.Execute(SQL)
                Case "Compras"
                    If dgv_Acessos_Compras.RowCount <= 0 Then Exit Sub

                    For cont = 0 To dgv_Acessos_Compras.RowCount - 1

                        SQL = SQL + "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Compras.Rows(cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine

                    Next cont
                    CnBanco.Execute(SQL)
                Case "Gerenciador Empresa"
                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then Exit Sub

                    For cont = 0 To dgv_Acessos_Gerenciador.RowCount - 1

                        SQL = SQL + "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Gerenciador.Rows(cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine

                    Next cont
                    CnBanco.Execute(SQL)
                Case "Contabilidade"
                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then Exit Sub

                    For cont = 0 To dgv_Acessos_Contabilidade.RowCount - 1

                        SQL = SQL + "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Contabilidade.Rows(cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine

                    Next cont
                    CnBanco.Execute(SQL)
                Case "NF-e"
                    If dgv_Acessos_NFE.RowCount <= 0 Then Exit Sub

                    For cont = 0 To dgv_Acessos_NFE.RowCount - 1

                        SQL = SQL + "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_NFE.Rows(cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine

                    Next cont
                    CnBanco.Execute(SQL)
                Case "Administração"
                    If dgv_Acessos_Administracao.RowCount <= 0 Then Exit Sub

                    For cont = 0 To dgv_Acessos_Administracao.RowCount - 1

                        SQL = SQL + "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Administracao.Rows(cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine

                    Next cont
                    CnBanco.Execute(SQL)
                ' The "Arquivos" tab is backed by dgv_Acessos_Exportacao, so here the tab caption
                ' and the grid name differ.
                Case "Arquivos"
                    If dgv_Acessos_Exportacao.RowCount <= 0 Then Exit Sub

                    For cont = 0 To dgv_Acessos_Exportacao.RowCount - 1

                        SQL = SQL + "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Exportacao.Rows(cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine

                    Next cont
                    CnBanco.Execute(SQL)
                Case "CT-e"
                    If dgv_Acessos_CTE.RowCount <= 0 Then Exit Sub

                    For cont = 0 To dgv_Acessos_CTE.RowCount - 1

                        SQL = SQL + "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_CTE.Rows(cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine

                    Next cont
                    CnBanco.Execute(SQL)
                ' The "Cereais" tab is likewise backed by a grid with a different name,
                ' dgv_Acessos_Agricola.
                Case "Cereais"

                    If dgv_Acessos_Agricola.RowCount <= 0 Then Exit Sub

                    For cont = 0 To dgv_Acessos_Agricola.RowCount - 1

                        SQL = SQL + "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Agricola.Rows(cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine

                    Next cont
                    CnBanco.Execute(SQL)
            End Select

            ' This call runs after whichever Case matched, and also when no Case matched. It is
            ' skipped only by an empty-grid exit or an exception.
            Pesquisar(True)
        Catch ex As Exception
            ' The report joins the exception text with this method's name, read through
            ' reflection, and passes the form name, so the error points to this handler.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
