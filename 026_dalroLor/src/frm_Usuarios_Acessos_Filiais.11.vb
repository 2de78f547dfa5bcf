' Handles the include button of a form that sets per-branch access flags for a user. After the
' user confirms, the caption of the selected tab picks one grid. The code builds one UPDATE per
' grid row, setting X_INCLUIR to 1 in TBL_USUARIOS_PERMISSOES_FILIAIS for that row's form code,
' the user code shown in frm_Usuarios.lbl_Cod, and the company and branch typed in the two
' permission text boxes. It sends all the statements as a single batch through CnBanco. Every
' value goes through Valor_Sql for quoting, and Loading_Inicia must be paired with Loading_Fim
' before the success message and Pesquisar.
Partial Public Class frm_Usuarios_Acessos_Filiais
    Inherits System.Windows.Forms.Form

#Region "Botoes"

    Private Sub btn_Incluir_Click(sender As Object, e As EventArgs) Handles btn_Incluir.Click

        Try

            ' Because of vbDefaultButton2, No is the preselected button, so pressing Enter
            ' cancels; answering No leaves before the loading state starts, so nothing needs
            ' undoing.
            If MsgBox("CONFIRMA OPERAÇÃO?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

            ' Each exit after this point that is not an exception goes through Loading_Fim, either
            ' on an empty grid or at the end of the Select.
            Call Loading_Inicia(False)

            Dim I As Integer = 0
            ' Cmd collects every statement, joined with vbCrLf, so each tab reaches the database
            ' in one Execute call instead of one call per row.
            Dim Cmd As String = ""

            ' The tab captions must match these Case strings exactly; if none matches, no SQL
            ' runs, yet the success message and Pesquisar still follow.
            Select Case tab_Acessos.SelectedTab.Text

                Case "Ajuda"

                    ' On an empty grid the loading state ends and the handler returns without
                    ' touching the database or showing the success message.
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub

                    For I = 0 To dgv_Acessos_Ajuda.RowCount - 1

                        If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub
                        ' Cell 0 of each row holds the form code. For example, with cell 0 = 15,
                        ' user 3, company 1 and branch 2, the statement is UPDATE ... SET
                        ' X_INCLUIR = 1 WHERE CD_FORMULARIO = '15' AND CD_CODUSUARIO = '3' AND
                        ' (CD_EMPRESA = '1') AND (CD_FILIAL = '2'). Only existing permission rows
                        ' are changed; an UPDATE that matches no row affects nothing and raises no
                        ' error.
                        Cmd = Cmd & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " _
                               & Valor_Sql(dgv_Acessos_Ajuda.Rows.Item(I).Cells(0).Value) & " AND CD_CODUSUARIO = " & Valor_Sql(frm_Usuarios.lbl_Cod.Text) &
                               " AND (CD_EMPRESA = " & Valor_Sql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & Valor_Sql(txt_Filial_Permissao.Text) & ")" & vbCrLf
                    Next
                    ' If the batch throws, control jumps to the Catch, so the success message and
                    ' Pesquisar are skipped.
                    CnBanco.Execute(Cmd)


                Case "Faturamento"

                    ' Same pattern as the Ajuda tab, using the grid of the Faturamento tab; the
                    ' remaining cases differ only in which grid they read.
                    If dgv_Acessos_Faturamento.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For I = 0 To dgv_Acessos_Faturamento.RowCount - 1

                        If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub
                        Cmd = Cmd & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " _
                               & Valor_Sql(dgv_Acessos_Faturamento.Rows.Item(I).Cells(0).Value) & " AND CD_CODUSUARIO = " & Valor_Sql(frm_Usuarios.lbl_Cod.Text) &
                               " AND (CD_EMPRESA = " & Valor_Sql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & Valor_Sql(txt_Filial_Permissao.Text) & ")" & vbCrLf
                    Next
                    CnBanco.Execute(Cmd)

                Case "Financeiro"

                    If dgv_Acessos_Financeiro.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For I = 0 To dgv_Acessos_Financeiro.RowCount - 1

                        Cmd = Cmd & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " _
                               & Valor_Sql(dgv_Acessos_Financeiro.Rows.Item(I).Cells(0).Value) & " AND CD_CODUSUARIO = " & Valor_Sql(frm_Usuarios.lbl_Cod.Text) &
                               " AND (CD_EMPRESA = " & Valor_Sql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & Valor_Sql(txt_Filial_Permissao.Text) & ")" & vbCrLf
                    Next
                    CnBanco.Execute(Cmd)

                Case "Estoque"

                    If dgv_Acessos_Estoque.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For I = 0 To dgv_Acessos_Estoque.RowCount - 1

                        Cmd = Cmd & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " _
                               & Valor_Sql(dgv_Acessos_Estoque.Rows.Item(I).Cells(0).Value) & " AND CD_CODUSUARIO = " & Valor_Sql(frm_Usuarios.lbl_Cod.Text) &
                               " AND (CD_EMPRESA = " & Valor_Sql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & Valor_Sql(txt_Filial_Permissao.Text) & ")" & vbCrLf
                    Next
                    CnBanco.Execute(Cmd)

                Case "Compras"

                    If dgv_Acessos_Compras.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For I = 0 To dgv_Acessos_Compras.RowCount - 1

                        Cmd = Cmd & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " _
                               & Valor_Sql(dgv_Acessos_Compras.Rows.Item(I).Cells(0).Value) & " AND CD_CODUSUARIO = " & Valor_Sql(frm_Usuarios.lbl_Cod.Text) &
                               " AND (CD_EMPRESA = " & Valor_Sql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & Valor_Sql(txt_Filial_Permissao.Text) & ")" & vbCrLf
                    Next
                    CnBanco.Execute(Cmd)

                Case "Gerenciador Empresa"

                    ' The Gerenciador Empresa tab reads dgv_Acessos_Gerenciador.
                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For I = 0 To dgv_Acessos_Gerenciador.RowCount - 1

                        Cmd = Cmd & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " _
                               & Valor_Sql(dgv_Acessos_Gerenciador.Rows.Item(I).Cells(0).Value) & " AND CD_CODUSUARIO = " & Valor_Sql(frm_Usuarios.lbl_Cod.Text) &
                               " AND (CD_EMPRESA = " & Valor_Sql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & Valor_Sql(txt_Filial_Permissao.Text) & ")" & vbCrLf
                    Next
                    CnBanco.Execute(Cmd)

                Case "Contabilidade"

                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For I = 0 To dgv_Acessos_Contabilidade.RowCount - 1

                        Cmd = Cmd & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " _
                               & Valor_Sql(dgv_Acessos_Contabilidade.Rows.Item(I).Cells(0).Value) & " AND CD_CODUSUARIO = " & Valor_Sql(frm_Usuarios.lbl_Cod.Text) &
                               " AND (CD_EMPRESA = " & Valor_Sql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & Valor_Sql(txt_Filial_Permissao.Text) & ")" & vbCrLf
                    Next
                    CnBanco.Execute(Cmd)


                Case "NF-e"

                    If dgv_Acessos_NFE.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For I = 0 To dgv_Acessos_NFE.RowCount - 1

                        Cmd = Cmd & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " _
                               & Valor_Sql(dgv_Acessos_NFE.Rows.Item(I).Cells(0).Value) & " AND CD_CODUSUARIO = " & Valor_Sql(frm_Usuarios.lbl_Cod.Text) &
                               " AND (CD_EMPRESA = " & Valor_Sql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & Valor_Sql(txt_Filial_Permissao.Text) & ")" & vbCrLf
                    Next
                    CnBanco.Execute(Cmd)

                Case "Administração"

                    ' The Administração caption, with its accent, must match the tab text exactly
                    ' for this case to run.
                    If dgv_Acessos_Administracao.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For I = 0 To dgv_Acessos_Administracao.RowCount - 1

                        Cmd = Cmd & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " _
                               & Valor_Sql(dgv_Acessos_Administracao.Rows.Item(I).Cells(0).Value) & " AND CD_CODUSUARIO = " & Valor_Sql(frm_Usuarios.lbl_Cod.Text) &
                               " AND (CD_EMPRESA = " & Valor_Sql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & Valor_Sql(txt_Filial_Permissao.Text) & ")" & vbCrLf
                    Next
                    CnBanco.Execute(Cmd)

                Case "Arquivos"

                    ' The Arquivos tab reads dgv_Acessos_Exportacao, not a grid named after the
                    ' caption.
                    If dgv_Acessos_Exportacao.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For I = 0 To dgv_Acessos_Exportacao.RowCount - 1

                        Cmd = Cmd & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " _
                               & Valor_Sql(dgv_Acessos_Exportacao.Rows.Item(I).Cells(0).Value) & " AND CD_CODUSUARIO = " & Valor_Sql(frm_Usuarios.lbl_Cod.Text) &
                               " AND (CD_EMPRESA = " & Valor_Sql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & Valor_Sql(txt_Filial_Permissao.Text) & ")" & vbCrLf
                    Next
                    CnBanco.Execute(Cmd)

                Case "CT-e"

                    If dgv_Acessos_CTE.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For I = 0 To dgv_Acessos_CTE.RowCount - 1

                        Cmd = Cmd & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " _
                               & Valor_Sql(dgv_Acessos_CTE.Rows.Item(I).Cells(0).Value) & " AND CD_CODUSUARIO = " & Valor_Sql(frm_Usuarios.lbl_Cod.Text) &
                               " AND (CD_EMPRESA = " & Valor_Sql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & Valor_Sql(txt_Filial_Permissao.Text) & ")" & vbCrLf
                    Next
                    CnBanco.Execute(Cmd)

                Case "Cereais"

                    ' The Cereais tab reads dgv_Acessos_Agricola.
                    If dgv_Acessos_Agricola.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For I = 0 To dgv_Acessos_Agricola.RowCount - 1

                        Cmd = Cmd & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_INCLUIR = 1 WHERE CD_FORMULARIO = " _
                               & Valor_Sql(dgv_Acessos_Agricola.Rows.Item(I).Cells(0).Value) & " AND CD_CODUSUARIO = " & Valor_Sql(frm_Usuarios.lbl_Cod.Text) &
                               " AND (CD_EMPRESA = " & Valor_Sql(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & Valor_Sql(txt_Filial_Permissao.Text) & ")" & vbCrLf
                    Next
                    CnBanco.Execute(Cmd)

            End Select

            ' This point is reached after any matched tab's batch succeeds, and also when no Case
            ' matched.
            Call Loading_Fim(False)

            MsgBox("OPERAÇÃO REALIZADA COM SUCESSO!", vbInformation, My.Application.Info.Title)
            ' Pesquisar runs only after the message is dismissed, so the grids are reloaded after
            ' the flags have changed.
            Call Pesquisar()

        Catch ex As Exception
            ' The error text gets the name of the current method through reflection
            ' (btn_Incluir_Click), and the form name goes to Trata_Erros as well, so the source of
            ' the failure can be found.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Sub

    ''' <summary>
    ''' Valor_Sql converts the value to text, doubles every single quote and wraps the result in
    ''' quotes. For example, 15 becomes '15' and O'Neil becomes 'O''Neil'. Numeric codes are
    ''' therefore sent as string literals as well.
    ''' </summary>
    Private Function Valor_Sql(ByVal Valor As Object) As String
        Return "'" & Replace(Convert.ToString(Valor), "'", "''") & "'"
    End Function

#End Region

End Class
