' Grants every permission flag to the group for each form listed on the permission tab currently
' selected, scoped to one company and branch. The button handler picks the grid that matches the
' tab caption and builds one UPDATE per grid row. The group code comes from
' frm_Usuarios_Grupo.lbl_Cod, and the company and branch codes come from the two permission text
' boxes. All statements go to the database in one CnBanco.Execute call, and then Pesquisar(True)
' reloads the grids. ValorNumericoSql turns each key into a plain integer literal or the word NULL
' before it is concatenated into the SQL.
Imports ADODB

Partial Public Class frm_Usuarios_Grupo_Acessos_Filiais
    Inherits System.Windows.Forms.Form

#Region "BOTÕES TODOS COM MENSAGEM"
    ''' <summary>
    ''' Sets all eight X_ flags to 1 for every row of the visible tab's grid. It updates existing
    ''' permission rows only and never inserts any, so a form with no row for this group, company
    ''' and branch stays without a record.
    ''' </summary>
    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click
        Try
            ' The loop counter is shared by every Case branch, and each For statement resets it to
            ' 0.
            Dim i = 0
            ' Accumulates one UPDATE per grid row, each ending in vbCrLf, so a single Execute
            ' sends the whole batch.
            Dim vSQL As String = ""

            ' Dispatch is by the tab's visible caption, so renaming a tab breaks its match. An
            ' unmatched caption updates nothing, but the grids are still refreshed below.
            Select Case tab_Acessos.SelectedTab.Text
                Case "Ajuda"
                    ' An empty grid leaves the Sub inside the Try, so no SQL runs and Pesquisar is
                    ' not called.
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub

                    ' For example, three rows with form codes 10, 11 and 12 produce three UPDATE
                    ' statements that differ only in CD_FORMULARIO.
                    For i = 0 To dgv_Acessos_Ajuda.RowCount - 1
                        If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub

                        ' Column 0 of each row supplies CD_FORMULARIO. If a key does not parse as
                        ' an integer, the comparison becomes "= NULL", which under standard SQL
                        ' comparison rules matches no row, so that statement changes nothing.
                        vSQL = vSQL &
                 "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET " &
                 "X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 " &
                 "WHERE CD_FORMULARIO = " & ValorNumericoSql(dgv_Acessos_Ajuda.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & ValorNumericoSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & ValorNumericoSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & ValorNumericoSql(txt_Filial_Permissao.Text) & ")" & vbCrLf
                    Next

                    ' The batch runs on the shared connection without an explicit transaction in
                    ' this code. If one statement fails, the others already in the batch may have
                    ' been applied.
                    CnBanco.Execute(vSQL)

                ' Same pattern as the Ajuda branch, applied to the billing grid.
                Case "Faturamento"
                    If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub

                    For i = 0 To dgv_Acessos_Faturamento.RowCount - 1
                        If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub

                        vSQL = vSQL &
                 "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET " &
                 "X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 " &
                 "WHERE CD_FORMULARIO = " & ValorNumericoSql(dgv_Acessos_Faturamento.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & ValorNumericoSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & ValorNumericoSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & ValorNumericoSql(txt_Filial_Permissao.Text) & ")" & vbCrLf
                    Next

                    CnBanco.Execute(vSQL)

                ' The remaining branches repeat the same statement, and only the source grid
                ' changes.
                Case "Financeiro"
                    If dgv_Acessos_Financeiro.RowCount <= 0 Then Exit Sub

                    For i = 0 To dgv_Acessos_Financeiro.RowCount - 1

                        vSQL = vSQL &
                 "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET " &
                 "X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 " &
                 "WHERE CD_FORMULARIO = " & ValorNumericoSql(dgv_Acessos_Financeiro.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & ValorNumericoSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & ValorNumericoSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & ValorNumericoSql(txt_Filial_Permissao.Text) & ")" & vbCrLf
                    Next

                    CnBanco.Execute(vSQL)
                Case "Estoque"
                    If dgv_Acessos_Estoque.RowCount <= 0 Then Exit Sub

                    For i = 0 To dgv_Acessos_Estoque.RowCount - 1

                        vSQL = vSQL &
                 "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET " &
                 "X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 " &
                 "WHERE CD_FORMULARIO = " & ValorNumericoSql(dgv_Acessos_Estoque.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & ValorNumericoSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & ValorNumericoSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & ValorNumericoSql(txt_Filial_Permissao.Text) & ")" & vbCrLf
                    Next

                    CnBanco.Execute(vSQL)
                Case "Compras"
                    If dgv_Acessos_Compras.RowCount <= 0 Then Exit Sub

                    For i = 0 To dgv_Acessos_Compras.RowCount - 1

                        vSQL = vSQL &
                 "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET " &
                 "X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 " &
                 "WHERE CD_FORMULARIO = " & ValorNumericoSql(dgv_Acessos_Compras.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & ValorNumericoSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & ValorNumericoSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & ValorNumericoSql(txt_Filial_Permissao.Text) & ")" & vbCrLf
                    Next

                    CnBanco.Execute(vSQL)
                ' The caption "Gerenciador Empresa" maps to dgv_Acessos_Gerenciador.
                Case "Gerenciador Empresa"
                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then Exit Sub

                    For i = 0 To dgv_Acessos_Gerenciador.RowCount - 1

                        vSQL = vSQL &
                 "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET " &
                 "X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 " &
                 "WHERE CD_FORMULARIO = " & ValorNumericoSql(dgv_Acessos_Gerenciador.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & ValorNumericoSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & ValorNumericoSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & ValorNumericoSql(txt_Filial_Permissao.Text) & ")" & vbCrLf
                    Next

                    CnBanco.Execute(vSQL)
                Case "Contabilidade"
                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then Exit Sub

                    For i = 0 To dgv_Acessos_Contabilidade.RowCount - 1

                        vSQL = vSQL &
                 "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET " &
                 "X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 " &
                 "WHERE CD_FORMULARIO = " & ValorNumericoSql(dgv_Acessos_Contabilidade.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & ValorNumericoSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & ValorNumericoSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & ValorNumericoSql(txt_Filial_Permissao.Text) & ")" & vbCrLf
                    Next

                    CnBanco.Execute(vSQL)
                Case "NF-e"
                    If dgv_Acessos_NFE.RowCount <= 0 Then Exit Sub

                    For i = 0 To dgv_Acessos_NFE.RowCount - 1

                        vSQL = vSQL &
                 "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET " &
                 "X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 " &
                 "WHERE CD_FORMULARIO = " & ValorNumericoSql(dgv_Acessos_NFE.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & ValorNumericoSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & ValorNumericoSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & ValorNumericoSql(txt_Filial_Permissao.Text) & ")" & vbCrLf
                    Next

                    CnBanco.Execute(vSQL)
                ' The caption has an accented character, so the string comparison needs it spelled
                ' exactly as on the tab.
                Case "Administração"
                    If dgv_Acessos_Administracao.RowCount <= 0 Then Exit Sub

                    For i = 0 To dgv_Acessos_Administracao.RowCount - 1

                        vSQL = vSQL &
                 "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET " &
                 "X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 " &
                 "WHERE CD_FORMULARIO = " & ValorNumericoSql(dgv_Acessos_Administracao.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & ValorNumericoSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & ValorNumericoSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & ValorNumericoSql(txt_Filial_Permissao.Text) & ")" & vbCrLf
                    Next

                    CnBanco.Execute(vSQL)
                ' The "Arquivos" tab reads its form codes from dgv_Acessos_Exportacao, whose name
                ' differs from the caption.
                Case "Arquivos"
                    If dgv_Acessos_Exportacao.RowCount <= 0 Then Exit Sub

                    For i = 0 To dgv_Acessos_Exportacao.RowCount - 1

                        vSQL = vSQL &
                 "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET " &
                 "X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 " &
                 "WHERE CD_FORMULARIO = " & ValorNumericoSql(dgv_Acessos_Exportacao.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & ValorNumericoSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & ValorNumericoSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & ValorNumericoSql(txt_Filial_Permissao.Text) & ")" & vbCrLf
                    Next

                    CnBanco.Execute(vSQL)
                ' Grid for the "CT-e" caption.
                Case "CT-e"
                    If dgv_Acessos_CTE.RowCount <= 0 Then Exit Sub

                    For i = 0 To dgv_Acessos_CTE.RowCount - 1

                        vSQL = vSQL &
                 "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET " &
                 "X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 " &
                 "WHERE CD_FORMULARIO = " & ValorNumericoSql(dgv_Acessos_CTE.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & ValorNumericoSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & ValorNumericoSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & ValorNumericoSql(txt_Filial_Permissao.Text) & ")" & vbCrLf
                    Next

                    CnBanco.Execute(vSQL)
                ' The "Cereais" tab reads from dgv_Acessos_Agricola.
                Case "Cereais"
                    If dgv_Acessos_Agricola.RowCount <= 0 Then Exit Sub

                    For i = 0 To dgv_Acessos_Agricola.RowCount - 1

                        vSQL = vSQL &
                 "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET " &
                 "X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 " &
                 "WHERE CD_FORMULARIO = " & ValorNumericoSql(dgv_Acessos_Agricola.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & ValorNumericoSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & ValorNumericoSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & ValorNumericoSql(txt_Filial_Permissao.Text) & ")" & vbCrLf
                    Next

                    CnBanco.Execute(vSQL)

            End Select

            ' Reloads the grids so the checkboxes show the flags just written. This line is
            ' reached only when no exception occurred and the grid was not empty.
            Call Pesquisar(True)
        Catch ex As Exception
            ' Errors are reported through Trata_Erros, together with the current method name and
            ' the form name. They are not rethrown, so the click simply ends.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Produces a locale-independent integer literal for SQL text. Anything that is not a whole
    ''' number fitting in a Long becomes the word NULL, so no raw text from a cell or text box is
    ''' concatenated into the statement.
    ''' </summary>
    Private Shared Function ValorNumericoSql(valor As Object) As String
        ' Receives the parsed value only when TryParse succeeds.
        Dim numero As Long
        ' NumberStyles.Integer accepts a leading sign and surrounding whitespace but no thousands
        ' separator or decimal point. So " 42" gives 42 and "-7" gives -7, while "1.000", "4.5", a
        ' blank cell and a value beyond the Long range all fail.
        If Long.TryParse(Convert.ToString(valor), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, numero) Then
            ' Invariant formatting keeps the literal as plain digits with an ASCII minus sign,
            ' whatever the user's regional settings are.
            Return numero.ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If
        ' NULL is returned as unquoted text, so it sits directly after "=" in the generated WHERE
        ' clause.
        Return "NULL"
    End Function
#End Region

End Class
