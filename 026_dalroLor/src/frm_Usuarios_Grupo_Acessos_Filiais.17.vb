' Sets the X_METODO flag to 1 in TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS for every form listed in
' the grid of the selected access tab, limited to one group, company and branch. The click handler
' picks the grid by the tab's caption and builds one UPDATE per grid row, passing each key through
' ValorSqlMetodo. It sends the whole text as one batch through CnBanco.Execute and then calls
' Pesquisar(True). The group key is read from the lbl_Cod label of frm_Usuarios_Grupo, and company
' and branch come from this form's text boxes. The company text box also has focus hints,
' keystroke filtering through Numeros and a search shortcut.
Partial Public Class frm_Usuarios_Grupo_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns a cell or text value into a whole-number SQL literal by trimming its text, parsing it
    ''' as Long and writing it back in the invariant culture, so no group separators appear. For
    ''' example, " 42 " gives "42", while Nothing, "", "4.5", "abc" or a number beyond the Long
    ''' range gives the literal NULL.
    ''' </summary>
    Private Shared Function ValorSqlMetodo(valor As Object) As String
        Dim numero As Long
        If valor IsNot Nothing AndAlso Long.TryParse(valor.ToString().Trim(), numero) Then
            Return numero.ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If
        ' A failed parse becomes "= NULL" in the WHERE clause. Under standard SQL null comparison
        ' that matches no row, so the statement updates nothing and raises no error.
        Return "NULL"
    End Function

    Private Sub btn_Metodo_Click(sender As Object, e As EventArgs) Handles btn_Metodo.Click
        Try
            Dim i As Integer = 0
            ' sSQL collects every statement for the tab, each ending in vbNewLine, so a single
            ' Execute call sends them all together.
            Dim sSQL As String = ""
            ' The grid is chosen by the tab's visible caption. If a tab page's Text is renamed
            ' without changing these Case strings, the button executes nothing and only runs
            ' Pesquisar.
            Select Case tab_Acessos.SelectedTab.Text
                Case Is = "Ajuda"
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then
                        Exit Sub
                    End If
                    For i = 0 To dgv_Acessos_Ajuda.RowCount - 1 Step 1
                        If dgv_Acessos_Ajuda.RowCount <= 0 Then
                            Exit Sub
                        End If
                        ' Cells(0) supplies the form code. With two rows holding 5 and 7, group
                        ' label 3, company 1 and branch 2, the batch has two lines like "UPDATE
                        ' ... WHERE CD_FORMULARIO = 5 AND CD_GRUPO = 3 AND (CD_EMPRESA = 1) AND
                        ' (CD_FILIAL = 2)", differing only in the form code.
                        sSQL = sSQL + "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_METODO = 1 WHERE CD_FORMULARIO = " & ValorSqlMetodo(dgv_Acessos_Ajuda.Rows(i).Cells(0).Value) & " AND " & "CD_GRUPO = " & ValorSqlMetodo(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " & "(CD_EMPRESA = " & ValorSqlMetodo(txt_Empresa_Permissao.Text) & ") AND " & "(CD_FILIAL = " & ValorSqlMetodo(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(sSQL)

                Case Is = "Faturamento"
                    If dgv_Acessos_Faturamento.RowCount <= 0 Then
                        Exit Sub
                    End If
                    For i = 0 To dgv_Acessos_Faturamento.RowCount - 1 Step 1
                        If dgv_Acessos_Faturamento.RowCount <= 0 Then
                            Exit Sub
                        End If
                        sSQL = sSQL + "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_METODO = 1 WHERE CD_FORMULARIO = " & ValorSqlMetodo(dgv_Acessos_Faturamento.Rows(i).Cells(0).Value) & " AND " & "CD_GRUPO = " & ValorSqlMetodo(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " & "(CD_EMPRESA = " & ValorSqlMetodo(txt_Empresa_Permissao.Text) & ") AND " & "(CD_FILIAL = " & ValorSqlMetodo(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(sSQL)
                Case Is = "Financeiro"
                    If dgv_Acessos_Financeiro.RowCount <= 0 Then
                        Exit Sub
                    End If
                    For i = 0 To dgv_Acessos_Financeiro.RowCount - 1 Step 1
                        sSQL = sSQL + "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_METODO = 1 WHERE CD_FORMULARIO = " & ValorSqlMetodo(dgv_Acessos_Financeiro.Rows(i).Cells(0).Value) & " AND " & "CD_GRUPO = " & ValorSqlMetodo(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " & "(CD_EMPRESA = " & ValorSqlMetodo(txt_Empresa_Permissao.Text) & ") AND " & "(CD_FILIAL = " & ValorSqlMetodo(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(sSQL)
                Case Is = "Estoque"
                    If dgv_Acessos_Estoque.RowCount <= 0 Then
                        Exit Sub
                    End If
                    For i = 0 To dgv_Acessos_Estoque.RowCount - 1 Step 1
                        sSQL = sSQL + "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_METODO = 1 WHERE CD_FORMULARIO = " & ValorSqlMetodo(dgv_Acessos_Estoque.Rows(i).Cells(0).Value) & " AND " & "CD_GRUPO = " & ValorSqlMetodo(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " & "(CD_EMPRESA = " & ValorSqlMetodo(txt_Empresa_Permissao.Text) & ") AND " & "(CD_FILIAL = " & ValorSqlMetodo(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(sSQL)
                Case Is = "Compras"
                    If dgv_Acessos_Compras.RowCount <= 0 Then
                        Exit Sub
                    End If
                    For i = 0 To dgv_Acessos_Compras.RowCount - 1 Step 1
                        sSQL = sSQL + "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_METODO = 1 WHERE CD_FORMULARIO = " & ValorSqlMetodo(dgv_Acessos_Compras.Rows(i).Cells(0).Value) & " AND " & "CD_GRUPO = " & ValorSqlMetodo(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " & "(CD_EMPRESA = " & ValorSqlMetodo(txt_Empresa_Permissao.Text) & ") AND " & "(CD_FILIAL = " & ValorSqlMetodo(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(sSQL)
                ' The Case string includes the space and must match the tab caption exactly; its
                ' rows come from dgv_Acessos_Gerenciador.
                Case Is = "Gerenciador Empresa"
                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then
                        Exit Sub
                    End If
                    For i = 0 To dgv_Acessos_Gerenciador.RowCount - 1 Step 1
                        sSQL = sSQL + "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_METODO = 1 WHERE CD_FORMULARIO = " & ValorSqlMetodo(dgv_Acessos_Gerenciador.Rows(i).Cells(0).Value) & " AND " & "CD_GRUPO = " & ValorSqlMetodo(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " & "(CD_EMPRESA = " & ValorSqlMetodo(txt_Empresa_Permissao.Text) & ") AND " & "(CD_FILIAL = " & ValorSqlMetodo(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(sSQL)
                Case Is = "Contabilidade"
                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then
                        Exit Sub
                    End If
                    For i = 0 To dgv_Acessos_Contabilidade.RowCount - 1 Step 1
                        sSQL = sSQL + "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_METODO = 1 WHERE CD_FORMULARIO = " & ValorSqlMetodo(dgv_Acessos_Contabilidade.Rows(i).Cells(0).Value) & " AND " & "CD_GRUPO = " & ValorSqlMetodo(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " & "(CD_EMPRESA = " & ValorSqlMetodo(txt_Empresa_Permissao.Text) & ") AND " & "(CD_FILIAL = " & ValorSqlMetodo(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(sSQL)
                Case Is = "NF-e"
                    If dgv_Acessos_NFE.RowCount <= 0 Then
                        Exit Sub
                    End If
                    For i = 0 To dgv_Acessos_NFE.RowCount - 1 Step 1
                        sSQL = sSQL + "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_METODO = 1 WHERE CD_FORMULARIO = " & ValorSqlMetodo(dgv_Acessos_NFE.Rows(i).Cells(0).Value) & " AND " & "CD_GRUPO = " & ValorSqlMetodo(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " & "(CD_EMPRESA = " & ValorSqlMetodo(txt_Empresa_Permissao.Text) & ") AND " & "(CD_FILIAL = " & ValorSqlMetodo(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(sSQL)
                Case Is = "Administração"
                    If dgv_Acessos_Administracao.RowCount <= 0 Then
                        Exit Sub
                    End If
                    For i = 0 To dgv_Acessos_Administracao.RowCount - 1 Step 1
                        sSQL = sSQL + "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_METODO = 1 WHERE CD_FORMULARIO = " & ValorSqlMetodo(dgv_Acessos_Administracao.Rows(i).Cells(0).Value) & " AND " & "CD_GRUPO = " & ValorSqlMetodo(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " & "(CD_EMPRESA = " & ValorSqlMetodo(txt_Empresa_Permissao.Text) & ") AND " & "(CD_FILIAL = " & ValorSqlMetodo(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(sSQL)

                ' For this tab the caption and the grid name differ: rows for "Arquivos" are read
                ' from dgv_Acessos_Exportacao.
                Case Is = "Arquivos"
                    If dgv_Acessos_Exportacao.RowCount <= 0 Then
                        Exit Sub
                    End If
                    For i = 0 To dgv_Acessos_Exportacao.RowCount - 1 Step 1
                        sSQL = sSQL + "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_METODO = 1 WHERE CD_FORMULARIO = " & ValorSqlMetodo(dgv_Acessos_Exportacao.Rows(i).Cells(0).Value) & " AND " & "CD_GRUPO = " & ValorSqlMetodo(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " & "(CD_EMPRESA = " & ValorSqlMetodo(txt_Empresa_Permissao.Text) & ") AND " & "(CD_FILIAL = " & ValorSqlMetodo(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(sSQL)

                Case Is = "CT-e"
                    If dgv_Acessos_CTE.RowCount <= 0 Then
                        Exit Sub
                    End If
                    For i = 0 To dgv_Acessos_CTE.RowCount - 1 Step 1
                        sSQL = sSQL + "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_METODO = 1 WHERE CD_FORMULARIO = " & ValorSqlMetodo(dgv_Acessos_CTE.Rows(i).Cells(0).Value) & " AND " & "CD_GRUPO = " & ValorSqlMetodo(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " & "(CD_EMPRESA = " & ValorSqlMetodo(txt_Empresa_Permissao.Text) & ") AND " & "(CD_FILIAL = " & ValorSqlMetodo(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(sSQL)
                ' Rows for the "Cereais" caption are read from dgv_Acessos_Agricola.
                Case Is = "Cereais"
                    If dgv_Acessos_Agricola.RowCount <= 0 Then
                        Exit Sub
                    End If
                    For i = 0 To dgv_Acessos_Agricola.RowCount - 1 Step 1
                        sSQL = sSQL + "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_METODO = 1 WHERE CD_FORMULARIO = " & ValorSqlMetodo(dgv_Acessos_Agricola.Rows(i).Cells(0).Value) & " AND " & "CD_GRUPO = " & ValorSqlMetodo(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " & "(CD_EMPRESA = " & ValorSqlMetodo(txt_Empresa_Permissao.Text) & ") AND " & "(CD_FILIAL = " & ValorSqlMetodo(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(sSQL)
            End Select
            ' This runs after a matched branch has executed its batch, and also when no Case
            ' matched. The early Exit Sub taken for an empty grid skips it.
            Pesquisar(True)
        Catch ex As Exception
            ' Any exception, including a database error raised by Execute, goes to Trata_Erros
            ' with its message, this handler's name and the form's name. Pesquisar is then not
            ' reached.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Enter, Esc, Setas"

    Private Sub txt_Empresa_Permissao_GotFocus(sender As Object, e As EventArgs) Handles txt_Empresa_Permissao.GotFocus
        ' Passes the hint text and the value 1 to ComFocus when the company box gains focus.
        ' SemFocus receives the same 1 when focus leaves.
        Call ComFocus(Me, txt_Empresa_Permissao, "Código da Empresa.", 1)
    End Sub

    Private Sub txt_Empresa_Permissao_LostFocus(sender As Object, e As EventArgs) Handles txt_Empresa_Permissao.LostFocus
        Call SemFocus(Me, txt_Empresa_Permissao, 1)
    End Sub

    Private Sub txt_Empresa_Permissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Empresa_Permissao.KeyPress
        ' Each typed character is replaced by whatever Numeros returns for its character code, so
        ' Numeros decides what reaches the box. ValorSqlMetodo still turns any non-integer text
        ' into NULL when the batch is built.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Empresa_Permissao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Empresa_Permissao.KeyDown
        Try
            ' When the pressed key equals Cd_Campo_Pesq, the company search button's click handler
            ' is called directly, with the KeyEventArgs passed in as its EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Empresa_Permissao_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
