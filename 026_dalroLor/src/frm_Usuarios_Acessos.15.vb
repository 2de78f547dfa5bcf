' Marks every form listed in the grid of the currently selected access tab as hidden from search
' for the user whose code is shown on frm_Usuarios. After a Yes/No confirmation, the handler picks
' the grid from the tab caption and builds one UPDATE per grid row that sets X_OCULTA_PESQUISA to
' 1 in DBO.TBL_USUARIOS_PERMISSOES. It then sends the whole batch through CnBanco in a single
' Execute call. Loading_Inicia and Loading_Fim bracket the work, and on success the form shows a
' message and calls Pesquisar. Any exception is passed to Trata_Erros along with the handler's
' name.
Partial Public Class frm_Usuarios_Acessos
    Inherits System.Windows.Forms.Form

    Private Sub btn_Oculta_Pesquisa_Click(sender As Object, e As EventArgs) Handles btn_Oculta_Pesquisa.Click
        Try
            ' DefaultButton2 puts the focus on No, so pressing Enter cancels. Answering No returns
            ' before Loading_Inicia is called, so this exit needs no matching Loading_Fim.
            If MsgBox("CONFIRMA OPERAÇÃO?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            ' Once this runs, every normal exit must call Loading_Fim(False). That is why each
            ' empty-grid check calls it right before Exit Sub.
            Loading_Inicia(False)
            'Aqui ele vai pegar a aba ativa e qual DTG executar de validação
            Dim X As Integer = 0
            ' sSQL collects one statement per row, each ending in vbNewLine, so a single Execute
            ' sends them all. Example: with two rows whose column 0 holds 12 and 15 and
            ' lbl_Cod.Text "7", it ends up with two lines, "... WHERE CD_FORMULARIO = 12 AND
            ' CD_CODUSUARIO = 7" and "... WHERE CD_FORMULARIO = 15 AND CD_CODUSUARIO = 7".
            Dim sSQL As String = ""
            ' The match is on the visible tab caption, so each Case string must equal the tab text
            ' exactly, including accents, spaces and hyphens. A caption not listed here runs no
            ' UPDATE, yet it still reaches the success message and Pesquisar.
            Select Case tab_Acessos.SelectedTab.Text
                Case "Ajuda"
                    ' An empty grid closes the loading indicator and leaves here, skipping the
                    ' success message and the reload.
                    If Not dgv_Acessos_Ajuda.RowCount > 0 Then Loading_Fim(False) : Exit Sub
                    ' X runs from 0 to RowCount - 1, so every row in the grid is included, not
                    ' only selected ones. Column 0 of each row must hold the form code.
                    For X = 0 To dgv_Acessos_Ajuda.RowCount - 1
                        If Not dgv_Acessos_Ajuda.RowCount > 0 Then Exit Sub
                        ' CLng converts both the cell value and the label text. An empty cell or
                        ' non-numeric label text throws here and jumps to the Catch.
                        sSQL += "UPDATE DBO.TBL_USUARIOS_PERMISSOES" +
                                                            " SET X_OCULTA_PESQUISA = 1" +
                                                            " WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Ajuda.Rows(X).Cells(0).Value) &
                                                            " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    ' Execute runs only after the loop has finished. So if any row fails to
                    ' convert, nothing from this tab's batch is sent to the database.
                    CnBanco.Execute(sSQL)
                Case "Faturamento"
                    If Not dgv_Acessos_Faturamento.RowCount > 0 Then Loading_Fim(False) : Exit Sub
                    For X = 0 To dgv_Acessos_Faturamento.RowCount - 1
                        If Not dgv_Acessos_Faturamento.RowCount > 0 Then Exit Sub
                        sSQL += "UPDATE DBO.TBL_USUARIOS_PERMISSOES" +
                                                            " SET X_OCULTA_PESQUISA = 1" +
                                                            " WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Faturamento.Rows(X).Cells(0).Value) &
                                                            " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(sSQL)
                ' The remaining branches repeat the same pattern. Only the grid read for the empty
                ' check and for column 0 changes.
                Case "Financeiro"
                    If Not dgv_Acessos_Financeiro.RowCount > 0 Then Loading_Fim(False) : Exit Sub
                    For X = 0 To dgv_Acessos_Financeiro.RowCount - 1
                        sSQL += "UPDATE DBO.TBL_USUARIOS_PERMISSOES" +
                                                            " SET X_OCULTA_PESQUISA = 1" +
                                                            " WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Financeiro.Rows(X).Cells(0).Value) &
                                                            " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(sSQL)
                Case "Estoque"
                    If Not dgv_Acessos_Estoque.RowCount > 0 Then Loading_Fim(False) : Exit Sub
                    For X = 0 To dgv_Acessos_Estoque.RowCount - 1
                        sSQL += "UPDATE DBO.TBL_USUARIOS_PERMISSOES" +
                                                            " SET X_OCULTA_PESQUISA = 1" +
                                                            " WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Estoque.Rows(X).Cells(0).Value) &
                                                            " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(sSQL)
                Case "Compras"
                    If Not dgv_Acessos_Compras.RowCount > 0 Then Loading_Fim(False) : Exit Sub
                    For X = 0 To dgv_Acessos_Compras.RowCount - 1
                        sSQL += "UPDATE DBO.TBL_USUARIOS_PERMISSOES" +
                                                            " SET X_OCULTA_PESQUISA = 1" +
                                                            " WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Compras.Rows(X).Cells(0).Value) &
                                                            " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(sSQL)
                ' The "Gerenciador Empresa" caption maps to dgv_Acessos_Gerenciador. Renaming the
                ' tab requires editing this Case string as well.
                Case "Gerenciador Empresa"
                    If Not dgv_Acessos_Gerenciador.RowCount > 0 Then Loading_Fim(False) : Exit Sub
                    For X = 0 To dgv_Acessos_Gerenciador.RowCount - 1
                        sSQL += "UPDATE DBO.TBL_USUARIOS_PERMISSOES" +
                                                            " SET X_OCULTA_PESQUISA = 1" +
                                                            " WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Gerenciador.Rows(X).Cells(0).Value) &
                                                            " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(sSQL)
                Case "Contabilidade"
                    If Not dgv_Acessos_Contabilidade.RowCount > 0 Then Loading_Fim(False) : Exit Sub
                    For X = 0 To dgv_Acessos_Contabilidade.RowCount - 1
                        sSQL += "UPDATE DBO.TBL_USUARIOS_PERMISSOES" +
                                                            " SET X_OCULTA_PESQUISA = 1" +
                                                            " WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Contabilidade.Rows(X).Cells(0).Value) &
                                                            " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(sSQL)
                Case "NF-e"
                    If Not dgv_Acessos_NFE.RowCount > 0 Then Loading_Fim(False) : Exit Sub
                    For X = 0 To dgv_Acessos_NFE.RowCount - 1
                        sSQL += "UPDATE DBO.TBL_USUARIOS_PERMISSOES" +
                                                            " SET X_OCULTA_PESQUISA = 1" +
                                                            " WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_NFE.Rows(X).Cells(0).Value) &
                                                            " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(sSQL)
                Case "Administração"
                    If Not dgv_Acessos_Administracao.RowCount > 0 Then Loading_Fim(False) : Exit Sub
                    For X = 0 To dgv_Acessos_Administracao.RowCount - 1
                        sSQL += "UPDATE DBO.TBL_USUARIOS_PERMISSOES" +
                                                            " SET X_OCULTA_PESQUISA = 1" +
                                                            " WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Administracao.Rows(X).Cells(0).Value) &
                                                            " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(sSQL)
                ' The "Arquivos" tab is backed by dgv_Acessos_Exportacao, so the caption and the
                ' grid name differ. Renaming one does not affect the other.
                Case "Arquivos"
                    If Not dgv_Acessos_Exportacao.RowCount > 0 Then Loading_Fim(False) : Exit Sub
                    For X = 0 To dgv_Acessos_Exportacao.RowCount - 1
                        sSQL += "UPDATE DBO.TBL_USUARIOS_PERMISSOES" +
                                                            " SET X_OCULTA_PESQUISA = 1" +
                                                            " WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Exportacao.Rows(X).Cells(0).Value) &
                                                            " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(sSQL)
                Case "CT-e"
                    If Not dgv_Acessos_CTE.RowCount > 0 Then Loading_Fim(False) : Exit Sub
                    For X = 0 To dgv_Acessos_CTE.RowCount - 1
                        sSQL += "UPDATE DBO.TBL_USUARIOS_PERMISSOES" +
                                                            " SET X_OCULTA_PESQUISA = 1" +
                                                            " WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_CTE.Rows(X).Cells(0).Value) &
                                                            " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(sSQL)
                ' Likewise, "Cereais" reads from dgv_Acessos_Agricola.
                Case "Cereais"
                    If Not dgv_Acessos_Agricola.RowCount > 0 Then Loading_Fim(False) : Exit Sub
                    For X = 0 To dgv_Acessos_Agricola.RowCount - 1
                        sSQL += "UPDATE DBO.TBL_USUARIOS_PERMISSOES" +
                                                            " SET X_OCULTA_PESQUISA = 1" +
                                                            " WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Agricola.Rows(X).Cells(0).Value) &
                                                            " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(sSQL)
            End Select

            ' Reached after any branch executes its batch, or when no Case matched. The empty-grid
            ' exits above never get here, so they skip this message and the reload.
            Loading_Fim(False)
            MsgBox("OPERAÇÃO REALIZADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            ' MsgBox is modal, so Pesquisar runs only after the user dismisses the success
            ' message.
            Call Pesquisar()

        Catch ex As Exception
            ' GetCurrentMethod().Name yields "btn_Oculta_Pesquisa_Click", which is appended on a
            ' new line after the exception text. Me.Name identifies the form to Trata_Erros.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
