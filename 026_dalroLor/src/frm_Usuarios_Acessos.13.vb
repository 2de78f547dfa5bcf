' Handles the delete button on the user-access form by flagging database permission rows for the
' user shown on frm_Usuarios. It picks the grid behind the active tab and builds one UPDATE per
' grid row, each setting X_EXCLUIR to 1 for that row's form code. All of the statements are then
' sent to the database in a single Execute call. After that, the handler stops the loading
' indicator, reports success and calls Pesquisar to reload the data.
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas

Partial Public Class frm_Usuarios_Acessos
    Inherits System.Windows.Forms.Form

    '
    '####################################################################################################################
    Private Sub btn_Excluir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir.Click
        ' Any exception from here on, including a failed numeric conversion or a database error,
        ' is passed to Trata_Erros together with the form name and this method's name.
        Try
            '
            If MsgBox("CONFIRMA OPERAÇÃO?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            '
            Call Loading_Inicia(False)
            '
            Dim i_rownum As Integer = 0
            ' Collects every UPDATE statement for the chosen tab, one per line, so that the whole
            ' batch is built before anything reaches the database.
            Dim X_SQL As String = ""
            '
            Select Case tab_Acessos.SelectedTab.Text
                ' The grid is chosen by the visible caption of the selected tab page, so each Case
                ' string must match its tab caption exactly. If a caption is renamed, that tab no
                ' longer matches any Case and no UPDATE is sent for it.
                Case "Ajuda"
                    ' An empty grid closes the loading indicator and leaves at once, so no SQL
                    ' runs and neither the success message nor Pesquisar is reached.
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For i_rownum = 0 To dgv_Acessos_Ajuda.RowCount - 1
                        If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub
                        ' Cell 0 holds the form code, and lbl_Cod on frm_Usuarios holds the user
                        ' code. Both go through CLng, so only whole numbers are concatenated into
                        ' the SQL, and non-numeric text throws before Execute. Example: rows with
                        ' codes 5 and 9 for user 3 give two lines, "…CD_FORMULARIO = 5 AND
                        ' CD_CODUSUARIO = 3" and "…CD_FORMULARIO = 9 AND CD_CODUSUARIO = 3",
                        ' separated by vbCrLf.
                        X_SQL = X_SQL & ("UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_EXCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Ajuda.Rows(i_rownum).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf)
                    Next
                    ' One Execute call on the shared ADODB connection sends the whole batch of
                    ' statements for the tab. Because any conversion error happens while the
                    ' string is still being built, that error stops the method before any
                    ' statement for this tab is sent.
                    Call ConexaoBd.CnBanco.Execute(X_SQL)
                Case "Faturamento"
                    If dgv_Acessos_Faturamento.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For i_rownum = 0 To dgv_Acessos_Faturamento.RowCount - 1
                        If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub
                        X_SQL = X_SQL & ("UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_EXCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Faturamento.Rows(i_rownum).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf)
                    Next
                    Call ConexaoBd.CnBanco.Execute(X_SQL)
                ' From this tab on, each Case repeats the same pattern: an empty check, one UPDATE
                ' per row with the form code from cell 0, and one batched Execute.
                Case "Financeiro"
                    If dgv_Acessos_Financeiro.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For i_rownum = 0 To dgv_Acessos_Financeiro.RowCount - 1
                        X_SQL = X_SQL & ("UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_EXCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Financeiro.Rows(i_rownum).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf)
                    Next
                    Call ConexaoBd.CnBanco.Execute(X_SQL)
                Case "Estoque"
                    If dgv_Acessos_Estoque.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For i_rownum = 0 To dgv_Acessos_Estoque.RowCount - 1
                        X_SQL = X_SQL & ("UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_EXCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Estoque.Rows(i_rownum).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf)
                    Next
                    Call ConexaoBd.CnBanco.Execute(X_SQL)
                Case "Compras"
                    If dgv_Acessos_Compras.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For i_rownum = 0 To dgv_Acessos_Compras.RowCount - 1
                        X_SQL = X_SQL & ("UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_EXCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Compras.Rows(i_rownum).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf)
                    Next
                    Call ConexaoBd.CnBanco.Execute(X_SQL)
                Case "Gerenciador Empresa"
                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For i_rownum = 0 To dgv_Acessos_Gerenciador.RowCount - 1
                        X_SQL = X_SQL & ("UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_EXCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Gerenciador.Rows(i_rownum).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf)
                    Next
                    Call ConexaoBd.CnBanco.Execute(X_SQL)
                Case "Contabilidade"
                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For i_rownum = 0 To dgv_Acessos_Contabilidade.RowCount - 1
                        X_SQL = X_SQL & ("UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_EXCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Contabilidade.Rows(i_rownum).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf)
                    Next
                    Call ConexaoBd.CnBanco.Execute(X_SQL)
                Case "NF-e"
                    If dgv_Acessos_NFE.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For i_rownum = 0 To dgv_Acessos_NFE.RowCount - 1
                        X_SQL = X_SQL & ("UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_EXCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_NFE.Rows(i_rownum).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf)
                    Next
                    Call ConexaoBd.CnBanco.Execute(X_SQL)
                Case "Administração"
                    If dgv_Acessos_Administracao.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For i_rownum = 0 To dgv_Acessos_Administracao.RowCount - 1
                        X_SQL = X_SQL & ("UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_EXCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Administracao.Rows(i_rownum).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf)
                    Next
                    Call ConexaoBd.CnBanco.Execute(X_SQL)
                ' The "Arquivos" tab is backed by the dgv_Acessos_Exportacao grid, so the grid
                ' name and the tab caption differ here.
                Case "Arquivos"
                    If dgv_Acessos_Exportacao.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For i_rownum = 0 To dgv_Acessos_Exportacao.RowCount - 1
                        X_SQL = X_SQL & ("UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_EXCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Exportacao.Rows(i_rownum).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf)
                    Next
                    Call ConexaoBd.CnBanco.Execute(X_SQL)
                Case "CT-e"
                    If dgv_Acessos_CTE.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For i_rownum = 0 To dgv_Acessos_CTE.RowCount - 1
                        X_SQL = X_SQL & ("UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_EXCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_CTE.Rows(i_rownum).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf)
                    Next
                    Call ConexaoBd.CnBanco.Execute(X_SQL)
                ' The "Cereais" tab is backed by the dgv_Acessos_Agricola grid, which is another
                ' case where the grid name and the caption differ.
                Case "Cereais"
                    If dgv_Acessos_Agricola.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For i_rownum = 0 To dgv_Acessos_Agricola.RowCount - 1
                        X_SQL = X_SQL & ("UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_EXCLUIR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Agricola.Rows(i_rownum).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf)
                    Next
                    ' After any Case finishes, control falls through past End Select to the shared
                    ' closing steps. These stop the indicator, show the success message and call
                    ' Pesquisar, so the grids show the state after the update.
                    Call ConexaoBd.CnBanco.Execute(X_SQL)
            End Select
            '
            Call Loading_Fim(False)
            '
            MsgBox("OPERAÇÃO REALIZADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            '
            Call Pesquisar()
            '
        Catch ex As Exception
            '
            Call Trata_Erros(ex.Message & vbCrLf _
                             & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
            '
        End Try
    End Sub
    '
    '####################################################################################################################
End Class
