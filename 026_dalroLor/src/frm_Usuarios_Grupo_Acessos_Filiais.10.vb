' Marks permission rows for a user group as allowed to include records. It does this for every
' form listed in the grid on the currently selected tab, scoped to one company and branch. The
' button handler builds one UPDATE per grid row, quoting each value through ValorSql, and joins
' them into a single newline-separated batch. It sends the batch over the shared CnBanco
' connection and then calls Pesquisar(True) so the grids show the new flags. The group code comes
' from the lbl_Cod label on the frm_Usuarios_Grupo form, so that form must already hold the group
' being edited.
Imports ADODB

Partial Public Class frm_Usuarios_Grupo_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns any value into a quoted SQL string literal by doubling each embedded single quote and
    ''' wrapping the result in quotes, so a value like O'Neil becomes 'O''Neil' and cannot close the
    ''' literal early. Numeric codes are quoted too, so every WHERE comparison in this file is
    ''' written against a string literal.
    ''' </summary>
    Private Function ValorSql(ByVal valor As Object) As String
        Return "'" & Convert.ToString(valor).Replace("'", "''") & "'"
    End Function

    ''' <summary>
    ''' Each tab maps to exactly one grid, and column 0 of each row is read as the form code. Only
    ''' the rows of the visible tab are updated, using the group, company and branch currently shown
    ''' on screen.
    ''' </summary>
    Private Sub btn_Incluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Incluir.Click
        Try
            Dim contador As Integer = 0
            ' Accumulates every UPDATE for the chosen tab so the whole set goes to the database in
            ' one Execute call instead of one round trip per row.
            Dim sCampos As String = ""

            ' The match is on the tab's caption text, so renaming a tab in the designer silently
            ' stops its branch from running. A caption with no Case skips all updates and goes
            ' straight to the refresh.
            Select Case tab_Acessos.SelectedTab.Text
                Case "Ajuda"
                    ' An empty grid returns at once, so no SQL runs and Pesquisar is not called
                    ' either.
                    If dgv_Acessos_Ajuda.RowCount > 0 Then
                        For contador = 0 To dgv_Acessos_Ajuda.RowCount - 1
                            If dgv_Acessos_Ajuda.RowCount > 0 Then
                                ' For a grid with two rows holding form codes 10 and 20, this
                                ' yields two UPDATE lines that differ only in CD_FORMULARIO, each
                                ' ending in vbNewLine. Both lines share the same group, company
                                ' and branch filters.
                                sCampos = sCampos & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & ValorSql(dgv_Acessos_Ajuda.Rows(contador).Cells(0).Value) & " AND CD_GRUPO = " & ValorSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & ValorSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & ValorSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                            Else
                                Return
                            End If
                        Next contador

                        ' Runs after the loop, so a grid with N rows produces N statements in one
                        ' batch.
                        CnBanco.Execute(sCampos)

                    Else
                        Return
                    End If

                ' Same pattern as the Ajuda branch, reading form codes from
                ' dgv_Acessos_Faturamento.
                Case "Faturamento"
                    If dgv_Acessos_Faturamento.RowCount > 0 Then
                        For contador = 0 To dgv_Acessos_Faturamento.RowCount - 1
                            If dgv_Acessos_Faturamento.RowCount > 0 Then
                                sCampos = sCampos & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & ValorSql(dgv_Acessos_Faturamento.Rows(contador).Cells(0).Value) & " AND CD_GRUPO = " & ValorSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & ValorSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & ValorSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                            Else
                                Return
                            End If
                        Next contador

                        CnBanco.Execute(sCampos)

                    Else
                        Return
                    End If

                ' From here on, each branch builds the statements without the per-row RowCount
                ' check. Otherwise the steps are the same: guard on an empty grid, loop over rows,
                ' then one Execute.
                Case "Financeiro"
                    If dgv_Acessos_Financeiro.RowCount > 0 Then
                        For contador = 0 To dgv_Acessos_Financeiro.RowCount - 1
                            sCampos = sCampos & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & ValorSql(dgv_Acessos_Financeiro.Rows(contador).Cells(0).Value) & " AND CD_GRUPO = " & ValorSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & ValorSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & ValorSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                        Next contador

                        CnBanco.Execute(sCampos)

                    Else
                        Return
                    End If

                ' Estoque tab, using dgv_Acessos_Estoque.
                Case "Estoque"
                    If dgv_Acessos_Estoque.RowCount > 0 Then
                        For contador = 0 To dgv_Acessos_Estoque.RowCount - 1
                            sCampos = sCampos & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & ValorSql(dgv_Acessos_Estoque.Rows(contador).Cells(0).Value) & " AND CD_GRUPO = " & ValorSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & ValorSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & ValorSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                        Next contador

                        CnBanco.Execute(sCampos)

                    Else
                        Return
                    End If

                Case "Compras"
                    If dgv_Acessos_Compras.RowCount > 0 Then
                        For contador = 0 To dgv_Acessos_Compras.RowCount - 1
                            sCampos = sCampos & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & ValorSql(dgv_Acessos_Compras.Rows(contador).Cells(0).Value) & " AND CD_GRUPO = " & ValorSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & ValorSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & ValorSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                        Next contador

                        CnBanco.Execute(sCampos)

                    Else
                        Return
                    End If

                ' The caption "Gerenciador Empresa" selects dgv_Acessos_Gerenciador.
                Case "Gerenciador Empresa"
                    If dgv_Acessos_Gerenciador.RowCount > 0 Then
                        For contador = 0 To dgv_Acessos_Gerenciador.RowCount - 1
                            sCampos = sCampos & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & ValorSql(dgv_Acessos_Gerenciador.Rows(contador).Cells(0).Value) & " AND CD_GRUPO = " & ValorSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & ValorSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & ValorSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                        Next contador

                        CnBanco.Execute(sCampos)

                    Else
                        Return
                    End If

                Case "Contabilidade"
                    If dgv_Acessos_Contabilidade.RowCount > 0 Then
                        For contador = 0 To dgv_Acessos_Contabilidade.RowCount - 1
                            sCampos = sCampos & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & ValorSql(dgv_Acessos_Contabilidade.Rows(contador).Cells(0).Value) & " AND CD_GRUPO = " & ValorSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & ValorSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & ValorSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                        Next contador

                        CnBanco.Execute(sCampos)

                    Else
                        Return
                    End If

                ' The NF-e tab reads dgv_Acessos_NFE.
                Case "NF-e"
                    If dgv_Acessos_NFE.RowCount > 0 Then
                        For contador = 0 To dgv_Acessos_NFE.RowCount - 1
                            sCampos = sCampos & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & ValorSql(dgv_Acessos_NFE.Rows(contador).Cells(0).Value) & " AND CD_GRUPO = " & ValorSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & ValorSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & ValorSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                        Next contador

                        CnBanco.Execute(sCampos)

                    Else
                        Return
                    End If

                ' The caption is matched with its accent ("Administração"), so it must equal the
                ' tab text exactly.
                Case "Administração"
                    If dgv_Acessos_Administracao.RowCount > 0 Then
                        For contador = 0 To dgv_Acessos_Administracao.RowCount - 1
                            sCampos = sCampos & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & ValorSql(dgv_Acessos_Administracao.Rows(contador).Cells(0).Value) & " AND CD_GRUPO = " & ValorSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & ValorSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & ValorSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                        Next contador

                        CnBanco.Execute(sCampos)

                    Else
                        Return
                    End If

                ' The caption "Arquivos" is paired with dgv_Acessos_Exportacao, so the tab text
                ' and the grid name differ here.
                Case "Arquivos"
                    If dgv_Acessos_Exportacao.RowCount > 0 Then
                        For contador = 0 To dgv_Acessos_Exportacao.RowCount - 1
                            sCampos = sCampos & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & ValorSql(dgv_Acessos_Exportacao.Rows(contador).Cells(0).Value) & " AND CD_GRUPO = " & ValorSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & ValorSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & ValorSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                        Next contador

                        CnBanco.Execute(sCampos)

                    Else
                        Return
                    End If

                ' The CT-e tab reads dgv_Acessos_CTE.
                Case "CT-e"
                    If dgv_Acessos_CTE.RowCount > 0 Then
                        For contador = 0 To dgv_Acessos_CTE.RowCount - 1
                            sCampos = sCampos & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & ValorSql(dgv_Acessos_CTE.Rows(contador).Cells(0).Value) & " AND CD_GRUPO = " & ValorSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & ValorSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & ValorSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                        Next contador

                        CnBanco.Execute(sCampos)

                    Else
                        Return
                    End If

                ' The caption "Cereais" is paired with dgv_Acessos_Agricola.
                Case "Cereais"
                    If dgv_Acessos_Agricola.RowCount > 0 Then
                        For contador = 0 To dgv_Acessos_Agricola.RowCount - 1
                            sCampos = sCampos & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " & ValorSql(dgv_Acessos_Agricola.Rows(contador).Cells(0).Value) & " AND CD_GRUPO = " & ValorSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & ValorSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & ValorSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                        Next contador

                        CnBanco.Execute(sCampos)

                    Else
                        Return
                    End If
            End Select

            'Atualizo a Consulta
            Pesquisar(True)

        Catch ex As Exception
            ' Any failure lands here, including a bad value or a failed Execute, and it skips the
            ' Pesquisar refresh. The handler passes the error text, the running method's name and
            ' the form name to Trata_Erros. Whether earlier statements in the batch stay applied
            ' depends on the connection, since no transaction is opened here.
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub 'Incluir()

End Class
