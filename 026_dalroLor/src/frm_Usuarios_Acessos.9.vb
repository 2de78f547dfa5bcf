' Grants access to a whole module's forms for one user at once. The click handler asks for
' confirmation, reads the caption of the selected tab, and picks the grid that belongs to that
' module. It turns every row of that grid into one UPDATE statement that sets X_ACESSO to 1 for
' that form code and the user code shown on frm_Usuarios. All statements are sent in a single
' CnBanco.Execute call, and then Pesquisar is called so the grids are reloaded. Any exception is
' passed to Procedures.Trata_Erros along with the method name.
Partial Public Class frm_Usuarios_Acessos
    Inherits System.Windows.Forms.Form

    Private Sub btn_Acesso_Click(sender As Object, e As EventArgs) Handles btn_Acesso.Click
        Try
            ' No is the default button, so pressing Enter cancels the operation before anything is
            ' written to the database.
            If (MsgBox("CONFIRMA OPERAÇÃO?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No) Then
                Exit Sub
            End If

            ' This opens the loading indicator. Each normal way out of the method must reach
            ' Procedures.Loading_Fim to close it again.
            Procedures.Loading_Inicia(False)

            Dim i As Integer = 0

            ' This holds one UPDATE line per grid row, each ending in vbNewLine. The whole text
            ' goes to the database in a single Execute call.
            Dim Query As String = ""
            ' The match is on the exact caption text, including accents and letter case. A caption
            ' that no Case lists runs no UPDATE, yet execution still goes on to the success
            ' message and Pesquisar.
            Select Case tab_Acessos.SelectedTab.Text
                Case "Ajuda"
                    ' An empty grid closes the loading indicator and leaves without any message or
                    ' database call.
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For i = 0 To (dgv_Acessos_Ajuda.RowCount - 1)
                        If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub

                        ' The first cell of each row must hold a number, or CLng throws and the
                        ' Catch block handles it. For example, rows with form codes 12 and 40 for
                        ' user label "7" build two statements: one with CD_FORMULARIO = 12 and one
                        ' with CD_FORMULARIO = 40, both with CD_CODUSUARIO = 7.
                        Query = Query & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Ajuda.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next

                    ' All statements for the module go to the database in one round trip instead
                    ' of one call per row.
                    CnBanco.Execute(Query)
                Case "Faturamento"
                    If dgv_Acessos_Faturamento.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For i = 0 To (dgv_Acessos_Faturamento.RowCount - 1)
                        If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub

                        Query = Query & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Faturamento.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next

                    CnBanco.Execute(Query)
                Case "Financeiro"
                    If dgv_Acessos_Financeiro.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For i = 0 To (dgv_Acessos_Financeiro.RowCount - 1)
                        Query = Query & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Financeiro.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next

                    CnBanco.Execute(Query)
                Case "Estoque"
                    If dgv_Acessos_Estoque.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For i = 0 To (dgv_Acessos_Estoque.RowCount - 1)
                        Query = Query & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Estoque.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next

                    CnBanco.Execute(Query)
                Case "Compras"
                    If dgv_Acessos_Compras.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For i = 0 To (dgv_Acessos_Compras.RowCount - 1)
                        Query = Query & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Compras.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next

                    CnBanco.Execute(Query)
                ' The caption and the grid name differ here, so renaming the tab must keep this
                ' Case linked to dgv_Acessos_Gerenciador.
                Case "Gerenciador Empresa"
                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For i = 0 To (dgv_Acessos_Gerenciador.RowCount - 1)
                        Query = Query & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Gerenciador.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next

                    CnBanco.Execute(Query)
                Case "Contabilidade"
                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For i = 0 To (dgv_Acessos_Contabilidade.RowCount - 1)
                        Query = Query & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Contabilidade.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next

                    CnBanco.Execute(Query)
                Case "NF-e"
                    If dgv_Acessos_NFE.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For i = 0 To (dgv_Acessos_NFE.RowCount - 1)
                        Query = Query & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_NFE.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next

                    CnBanco.Execute(Query)
                Case "Administração"
                    If dgv_Acessos_Administracao.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For i = 0 To (dgv_Acessos_Administracao.RowCount - 1)
                        Query = Query & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Administracao.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next

                    CnBanco.Execute(Query)
                ' The "Arquivos" tab is paired with the dgv_Acessos_Exportacao grid, not with a
                ' grid named after the caption.
                Case "Arquivos"
                    If dgv_Acessos_Exportacao.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For i = 0 To (dgv_Acessos_Exportacao.RowCount - 1)
                        Query = Query & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Exportacao.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next

                    CnBanco.Execute(Query)
                Case "CT-e"
                    If dgv_Acessos_CTE.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For i = 0 To (dgv_Acessos_CTE.RowCount - 1)
                        Query = Query & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_CTE.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next

                    CnBanco.Execute(Query)

                ' The "Cereais" tab is paired with the dgv_Acessos_Agricola grid.
                Case "Cereais"
                    If dgv_Acessos_Agricola.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub
                    For i = 0 To (dgv_Acessos_Agricola.RowCount - 1)
                        Query = Query & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Agricola.Rows(i).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next

                    CnBanco.Execute(Query)

            End Select

            ' The indicator is closed before the success message, so it is gone while the user
            ' reads the dialog.
            Procedures.Loading_Fim(False)

            MsgBox("OPERAÇÃO REALIZADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            ' This reloads the grids so they show the permissions that were just granted. It runs
            ' only after Execute returned without an exception.
            Pesquisar()
        Catch ex As Exception
            ' The error text is the exception message plus the name of this handler, found by
            ' reflection. The form's Name is passed as the source.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
