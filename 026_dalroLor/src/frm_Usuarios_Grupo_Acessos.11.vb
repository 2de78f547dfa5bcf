' Grants the change permission to a user group for every form listed on the currently selected
' access tab. The Alterar button handler picks a grid from the tab caption and builds one UPDATE
' per grid row, setting X_ALTERAR to 1 for that row's form code and the group code shown on
' frm_Usuarios_Grupo. It sends the statements as a single batch through CnBanco, then calls
' Pesquisar(True), and routes any exception to Trata_Erros.
Partial Public Class frm_Usuarios_Grupo_Acessos
    Inherits System.Windows.Forms.Form

#Region "Rotinas"

    ''' <summary>
    ''' Acts on every row of the chosen grid, not only selected rows. The grid is chosen solely by
    ''' the tab caption, so a caption that no longer matches its Case string makes the click update
    ''' nothing.
    ''' </summary>
    Private Sub btn_Alterar_Click(sender As Object, e As EventArgs) Handles btn_Alterar.Click
        Try

            Dim i       As Integer = 0
            ' Holds the statements for one tab only; it starts empty on each click, so earlier
            ' clicks never add to the batch.
            Dim Script  As String = ""

            ' A caption matched by no Case updates nothing but still reaches Pesquisar below.
            Select Case tab_Acessos.SelectedTab.Text
                Case "Ajuda"
                    ' An empty grid leaves through Exit Sub, so nothing is sent to the database
                    ' and Pesquisar is skipped.
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub
                    For i = 0 To dgv_Acessos_Ajuda.RowCount - 1
                        If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub
                        ' Cell 0 holds the form code, and Val turns it into a number: non-numeric
                        ' text gives 0, and "12abc" gives 12. The group code comes from lbl_Cod on
                        ' frm_Usuarios_Grupo, so that form must already show the group. Example:
                        ' rows coded 5 and 8 with lbl_Cod showing 3 build two newline-separated
                        ' statements, one ending CD_FORMULARIO = 5 AND CD_GRUPO = 3 and the other
                        ' CD_FORMULARIO = 8 AND CD_GRUPO = 3.
                        Script = Script & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " & Val(dgv_Acessos_Ajuda.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & Val(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next
                    ' The whole batch goes in one Execute call. If it fails, control jumps to the
                    ' Catch and Pesquisar is not reached.
                    CnBanco.Execute(Script)
                Case "Faturamento"
                    If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub
                    For i = 0 To dgv_Acessos_Faturamento.RowCount - 1
                        If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub
                        Script = Script & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " & Val(dgv_Acessos_Faturamento.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & Val(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Script)
                Case "Financeiro"
                    If dgv_Acessos_Financeiro.RowCount <= 0 Then Exit Sub
                    For i = 0 To dgv_Acessos_Financeiro.RowCount - 1
                        Script = Script & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " & Val(dgv_Acessos_Financeiro.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & Val(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Script)
                Case "Estoque"
                    If dgv_Acessos_Estoque.RowCount <= 0 Then Exit Sub
                    For i = 0 To dgv_Acessos_Estoque.RowCount - 1
                        Script = Script & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " & Val(dgv_Acessos_Estoque.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & Val(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Script)
                Case "Compras"
                    If dgv_Acessos_Compras.RowCount <= 0 Then Exit Sub
                    For i = 0 To dgv_Acessos_Compras.RowCount - 1
                        Script = Script & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " & Val(dgv_Acessos_Compras.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & Val(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Script)
                Case "Gerenciador Empresa"
                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then Exit Sub
                    For i = 0 To dgv_Acessos_Gerenciador.RowCount - 1
                        Script = Script & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " & Val(dgv_Acessos_Gerenciador.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & Val(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Script)
                Case "Contabilidade"
                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then Exit Sub
                    For i = 0 To dgv_Acessos_Contabilidade.RowCount - 1
                        Script = Script & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " & Val(dgv_Acessos_Contabilidade.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & Val(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Script)
                Case "NF-e"
                    If dgv_Acessos_NFE.RowCount <= 0 Then Exit Sub
                    For i = 0 To dgv_Acessos_NFE.RowCount - 1
                        Script = Script & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " & Val(dgv_Acessos_NFE.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & Val(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Script)
                Case "Administração"
                    If dgv_Acessos_Administracao.RowCount <= 0 Then Exit Sub
                    For i = 0 To dgv_Acessos_Administracao.RowCount - 1
                        Script = Script & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " & Val(dgv_Acessos_Administracao.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & Val(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Script)
                Case "Arquivos"
                    ' The Arquivos caption drives the Exportacao grid, so the tab text and the
                    ' grid name differ here.
                    If dgv_Acessos_Exportacao.RowCount <= 0 Then Exit Sub
                    For i = 0 To dgv_Acessos_Exportacao.RowCount - 1
                        Script = Script & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " & Val(dgv_Acessos_Exportacao.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & Val(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Script)
                Case "CT-e"
                    If dgv_Acessos_CTE.RowCount <= 0 Then Exit Sub
                    For i = 0 To dgv_Acessos_CTE.RowCount - 1
                        Script = Script & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " & Val(dgv_Acessos_CTE.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & Val(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Script)
                Case "Cereais"
                    ' The Cereais caption drives the Agricola grid.
                    If dgv_Acessos_Agricola.RowCount <= 0 Then Exit Sub
                    For i = 0 To dgv_Acessos_Agricola.RowCount - 1
                        Script = Script & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " & Val(dgv_Acessos_Agricola.Rows(i).Cells(0).Value) & " AND CD_GRUPO = " & Val(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next
                    CnBanco.Execute(Script)
            End Select
            ' Runs after a matched or unmatched caption, but not after an empty-grid exit or an
            ' exception.
            Pesquisar(True)

        Catch ex As Exception
            ' Passes the exception text, the current method's name and this form's Name to
            ' Trata_Erros, with Nothing as the third argument.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                        Me.Name,
                        Nothing
            )
        End Try
    End Sub

#End Region

End Class
