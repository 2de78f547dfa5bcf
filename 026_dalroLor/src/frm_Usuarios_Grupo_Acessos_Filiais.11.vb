' Grants the change permission in bulk for every form listed on the active access tab of a user
' group, limited to one company and branch. The button handler picks the grid for the selected tab
' and turns each row's form code into an UPDATE on TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS. It joins
' those statements into one batch and sends it through the shared ADODB connection in ConexaoBd.
' The group code comes from the label on frm_Usuarios_Grupo, and the company and branch come from
' this form's text boxes, so all three must hold whole numbers before the click. NumeroSql
' normalizes every value placed in the SQL text, and Pesquisar(True) is called afterwards.
Imports ADODB
Imports dalroLor.ConexaoBd

Partial Public Class frm_Usuarios_Grupo_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Renders a value as a whole-number SQL literal. The value becomes text, is trimmed and parsed
    ''' as a Long, and the parsed number is written back out, so " 0042 " yields "42". Empty or null
    ''' input, decimals, letters and numbers beyond the Long range all throw, because
    ''' Convert.ToString turns null into an empty string that Long.Parse rejects. This keeps
    ''' anything except digits and an optional sign out of the statements built below.
    ''' </summary>
    Private Shared Function NumeroSql(valor As Object) As String
        Return Long.Parse(Convert.ToString(valor).Trim()).ToString()
    End Function

    ''' <summary>
    ''' Sets X_ALTERAR = 1 for every row of the grid on the currently selected tab. Tabs are matched
    ''' by their visible caption, so changing a tab's text without changing its Case leaves that tab
    ''' doing nothing.
    ''' </summary>
    Private Sub btn_Alterar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Alterar.Click
        Try

            Dim Grid As Integer = 0
            ' Accumulates one UPDATE per grid row, each ending in a newline, so a whole tab is
            ' sent to the database in a single Execute call.
            Dim SQLALTERARTODOS As String = ""
            ' When the caption matches no Case, no SQL runs, but Pesquisar below is still called.
            Select Case tab_Acessos.SelectedTab.Text
                Case "Ajuda"
                    ' An empty grid leaves the handler at once, skipping both the Execute and the
                    ' Pesquisar call.
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub
                    For Grid = 0 To dgv_Acessos_Ajuda.RowCount - 1
                        If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub
                        ' Column 0 of each row holds the form code. For example, rows with codes 5
                        ' and 12, with group 3, company 1 and branch 2, produce two statements;
                        ' the first ends in "CD_FORMULARIO = 5 AND CD_GRUPO = 3 AND (CD_EMPRESA =
                        ' 1) AND (CD_FILIAL = 2)". Any value NumeroSql rejects throws here, before
                        ' Execute, so no statement from this click reaches the database.
                        SQLALTERARTODOS = SQLALTERARTODOS & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " & NumeroSql(dgv_Acessos_Ajuda.Rows(Grid).Cells(0).Value) &
                                          " AND CD_GRUPO = " & NumeroSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & NumeroSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & NumeroSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    ' Runs the accumulated batch on the shared connection; a database error is
                    ' caught by the handler's Catch.
                    Call ConexaoBd.CnBanco.Execute(SQLALTERARTODOS)
                ' Each remaining Case repeats the same build-and-execute pattern against its own
                ' grid. Only the grid differs; the group, company and branch always come from the
                ' same controls.
                Case "Faturamento"
                    If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub
                    For Grid = 0 To dgv_Acessos_Faturamento.RowCount - 1
                        If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub
                        SQLALTERARTODOS = SQLALTERARTODOS & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " & NumeroSql(dgv_Acessos_Faturamento.Rows(Grid).Cells(0).Value) &
                                             " AND CD_GRUPO = " & NumeroSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & NumeroSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & NumeroSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    Call ConexaoBd.CnBanco.Execute(SQLALTERARTODOS)
                Case "Financeiro"
                    If dgv_Acessos_Financeiro.RowCount <= 0 Then Exit Sub
                    For Grid = 0 To dgv_Acessos_Financeiro.RowCount - 1
                        SQLALTERARTODOS = SQLALTERARTODOS & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " & NumeroSql(dgv_Acessos_Financeiro.Rows(Grid).Cells(0).Value) &
                                          " AND CD_GRUPO = " & NumeroSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & NumeroSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & NumeroSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    Call ConexaoBd.CnBanco.Execute(SQLALTERARTODOS)
                Case "Estoque"
                    If dgv_Acessos_Estoque.RowCount <= 0 Then Exit Sub
                    For Grid = 0 To dgv_Acessos_Estoque.RowCount - 1
                        SQLALTERARTODOS = SQLALTERARTODOS & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " & NumeroSql(dgv_Acessos_Estoque.Rows(Grid).Cells(0).Value) &
                                          " AND CD_GRUPO = " & NumeroSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & NumeroSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & NumeroSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    Call ConexaoBd.CnBanco.Execute(SQLALTERARTODOS)
                Case "Compras"
                    If dgv_Acessos_Compras.RowCount <= 0 Then Exit Sub
                    For Grid = 0 To dgv_Acessos_Compras.RowCount - 1
                        SQLALTERARTODOS = SQLALTERARTODOS & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " & NumeroSql(dgv_Acessos_Compras.Rows(Grid).Cells(0).Value) &
                                          " AND CD_GRUPO = " & NumeroSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & NumeroSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & NumeroSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    Call ConexaoBd.CnBanco.Execute(SQLALTERARTODOS)
                Case "Gerenciador Empresa"
                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then Exit Sub
                    For Grid = 0 To dgv_Acessos_Gerenciador.RowCount - 1
                        SQLALTERARTODOS = SQLALTERARTODOS & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " & NumeroSql(dgv_Acessos_Gerenciador.Rows(Grid).Cells(0).Value) &
                                          " AND CD_GRUPO = " & NumeroSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & NumeroSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & NumeroSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    Call ConexaoBd.CnBanco.Execute(SQLALTERARTODOS)
                Case "Contabilidade"
                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then Exit Sub
                    For Grid = 0 To dgv_Acessos_Contabilidade.RowCount - 1
                        SQLALTERARTODOS = SQLALTERARTODOS & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " & NumeroSql(dgv_Acessos_Contabilidade.Rows(Grid).Cells(0).Value) &
                                          " AND CD_GRUPO = " & NumeroSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & NumeroSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & NumeroSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    Call ConexaoBd.CnBanco.Execute(SQLALTERARTODOS)
                ' Captions contain punctuation and accents, such as "NF-e" and "Administração",
                ' and must match the tab text character for character.
                Case "NF-e"
                    If dgv_Acessos_NFE.RowCount <= 0 Then Exit Sub
                    For Grid = 0 To dgv_Acessos_NFE.RowCount - 1
                        SQLALTERARTODOS = SQLALTERARTODOS & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " & NumeroSql(dgv_Acessos_NFE.Rows(Grid).Cells(0).Value) &
                                          " AND CD_GRUPO = " & NumeroSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & NumeroSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & NumeroSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    Call ConexaoBd.CnBanco.Execute(SQLALTERARTODOS)
                Case "Administração"
                    If dgv_Acessos_Administracao.RowCount <= 0 Then Exit Sub
                    For Grid = 0 To dgv_Acessos_Administracao.RowCount - 1
                        SQLALTERARTODOS = SQLALTERARTODOS & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " & NumeroSql(dgv_Acessos_Administracao.Rows(Grid).Cells(0).Value) &
                                          " AND CD_GRUPO = " & NumeroSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & NumeroSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & NumeroSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    Call ConexaoBd.CnBanco.Execute(SQLALTERARTODOS)
                ' Grid names do not follow the captions: "Arquivos" uses dgv_Acessos_Exportacao
                ' and "Cereais" uses dgv_Acessos_Agricola.
                Case "Arquivos"
                    If dgv_Acessos_Exportacao.RowCount <= 0 Then Exit Sub
                    For Grid = 0 To dgv_Acessos_Exportacao.RowCount - 1
                        SQLALTERARTODOS = SQLALTERARTODOS & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " & NumeroSql(dgv_Acessos_Exportacao.Rows(Grid).Cells(0).Value) &
                                          " AND CD_GRUPO = " & NumeroSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & NumeroSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & NumeroSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    Call ConexaoBd.CnBanco.Execute(SQLALTERARTODOS)
                Case "CT-e"
                    If dgv_Acessos_CTE.RowCount <= 0 Then Exit Sub
                    For Grid = 0 To dgv_Acessos_CTE.RowCount - 1
                        SQLALTERARTODOS = SQLALTERARTODOS & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " & NumeroSql(dgv_Acessos_CTE.Rows(Grid).Cells(0).Value) &
                                          " AND CD_GRUPO = " & NumeroSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & NumeroSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & NumeroSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    Call ConexaoBd.CnBanco.Execute(SQLALTERARTODOS)
                Case "Cereais"
                    If dgv_Acessos_Agricola.RowCount <= 0 Then Exit Sub
                    For Grid = 0 To dgv_Acessos_Agricola.RowCount - 1
                        SQLALTERARTODOS = SQLALTERARTODOS & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " & NumeroSql(dgv_Acessos_Agricola.Rows(Grid).Cells(0).Value) &
                                          " AND CD_GRUPO = " & NumeroSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & NumeroSql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & NumeroSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    Call ConexaoBd.CnBanco.Execute(SQLALTERARTODOS)
            End Select

            ' Reached after a successful batch or when no caption matched. It is skipped when the
            ' chosen grid was empty or an exception was raised.
            Call Pesquisar(True)

        Catch ex As Exception
            ' Any failure, whether from parsing a code or from the database, goes to Trata_Erros
            ' with the message, this method's name and the form name.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
