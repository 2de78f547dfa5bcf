' Revokes every permission flag for the user being edited, limited to the forms listed on the
' currently selected tab of the access screen. The tab caption picks which grid to read, each grid
' row contributes one UPDATE against the permissions table keyed by the form code in its first
' cell, and the user code comes from the label on the separate frm_Usuarios form, which therefore
' has to be loaded with the right user first. The statements are joined into one batch and sent in
' a single call, and Pesquisar then reloads the grids so the zeroed flags show. Errors are passed
' to the shared error handler rather than thrown.
Partial Public Class frm_Usuarios_Acessos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handler for the "none" button; the Yes/No prompt is the only step that can cancel before the
    ''' loading indicator starts.
    ''' </summary>
    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        Try
            ' DefaultButton2 makes No the preselected answer, so pressing Enter by accident leaves
            ' the permissions untouched.
            If MsgBox("CONFIRMA OPERAÇÃO?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then : Exit Sub : End If
            ' Starts the loading indicator; each early exit on an empty grid below calls
            ' Loading_Fim itself, since it returns before the shared Loading_Fim call after the
            ' Select.
            Procedures.Loading_Inicia(False)
            Dim i As Integer = 0
            ' Accumulates one UPDATE per grid row, each ending in vbCrLf, so the whole tab is sent
            ' to the database as one batch.
            Dim STR_SQL As String = ""

            ' The tab's visible caption, not its index or name, decides which grid is used, so
            ' renaming a tab caption without changing the matching Case string makes the handler
            ' skip the update.
            Dim index As String = tab_Acessos.SelectedTab.Text

            ' A caption that matches no Case runs no SQL, yet the success message and refresh
            ' below still happen.
            Select Case index

                Case "Ajuda"
                    ' An empty grid ends the handler with no SQL, no success message and no
                    ' refresh.
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For i = 0 To dgv_Acessos_Ajuda.RowCount - 1
                        If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub
                        ' Column 0 holds the form code and Val turns both it and the label text
                        ' into numbers; non-numeric text becomes 0 and leading digits are kept, so
                        ' "12abc" becomes 12. Example: rows with codes 5 and 9 for user 3 give two
                        ' statements ending "WHERE CD_FORMULARIO = 5 AND CD_CODUSUARIO = 3" and
                        ' "... = 9 AND CD_CODUSUARIO = 3".
                        STR_SQL &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & Val(dgv_Acessos_Ajuda.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & Val(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                    Next
                    ' The batch runs in one Execute call on the shared connection; rows for forms
                    ' with no existing permission record match nothing, because only UPDATE is
                    ' issued and no row is inserted.
                    ConexaoBd.CnBanco.Execute(STR_SQL)

                Case "Faturamento"
                    If dgv_Acessos_Faturamento.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For i = 0 To dgv_Acessos_Faturamento.RowCount - 1
                        If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub
                        STR_SQL &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & Val(dgv_Acessos_Faturamento.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & Val(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(STR_SQL)

                Case "Financeiro"
                    If dgv_Acessos_Financeiro.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For i = 0 To dgv_Acessos_Financeiro.RowCount - 1
                        STR_SQL &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & Val(dgv_Acessos_Financeiro.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & Val(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(STR_SQL)

                Case "Estoque"
                    If dgv_Acessos_Estoque.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For i = 0 To dgv_Acessos_Estoque.RowCount - 1
                        STR_SQL &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & Val(dgv_Acessos_Estoque.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & Val(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(STR_SQL)

                Case "Compras"
                    If dgv_Acessos_Compras.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For i = 0 To dgv_Acessos_Compras.RowCount - 1
                        STR_SQL &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & Val(dgv_Acessos_Compras.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & Val(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(STR_SQL)

                Case "Gerenciador Empresa"
                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For i = 0 To dgv_Acessos_Gerenciador.RowCount - 1
                        STR_SQL &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & Val(dgv_Acessos_Gerenciador.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & Val(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(STR_SQL)

                Case "Contabilidade"
                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For i = 0 To dgv_Acessos_Contabilidade.RowCount - 1
                        STR_SQL &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & Val(dgv_Acessos_Contabilidade.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & Val(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(STR_SQL)

                Case "NF-e"
                    If dgv_Acessos_NFE.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For i = 0 To dgv_Acessos_NFE.RowCount - 1
                        STR_SQL &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & Val(dgv_Acessos_NFE.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & Val(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(STR_SQL)

                Case "Administração"
                    If dgv_Acessos_Administracao.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For i = 0 To dgv_Acessos_Administracao.RowCount - 1
                        STR_SQL &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & Val(dgv_Acessos_Administracao.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & Val(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(STR_SQL)

                ' The "Arquivos" caption is served by the grid named for export, so the caption
                ' and the grid name differ here.
                Case "Arquivos"
                    If dgv_Acessos_Exportacao.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For i = 0 To dgv_Acessos_Exportacao.RowCount - 1
                        STR_SQL &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & Val(dgv_Acessos_Exportacao.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & Val(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(STR_SQL)

                Case "CT-e"
                    If dgv_Acessos_CTE.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For i = 0 To dgv_Acessos_CTE.RowCount - 1
                        STR_SQL &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & Val(dgv_Acessos_CTE.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & Val(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(STR_SQL)

                ' The "Cereais" caption maps to the agricultural grid, another case where the
                ' caption and the control name differ.
                Case "Cereais"
                    If dgv_Acessos_Agricola.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For i = 0 To dgv_Acessos_Agricola.RowCount - 1
                        STR_SQL &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & Val(dgv_Acessos_Agricola.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & Val(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                    Next
                    ConexaoBd.CnBanco.Execute(STR_SQL)

            End Select

            ' Stops the loading indicator before the modal message so it is not left running
            ' behind the dialog.
            Procedures.Loading_Fim(False)
            MsgBox("OPERAÇÃO REALIZADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            ' Reloads the grids from the database so the checkboxes reflect the zeroed flags that
            ' were just written.
            Call Pesquisar()

        Catch ex As Exception
            ' Adds the running method's name to the message and passes the form name, so the
            ' shared handler can report where the failure happened; nothing is rethrown.
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
