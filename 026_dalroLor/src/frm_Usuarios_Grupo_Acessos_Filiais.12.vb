' Marks a user group's form permissions for one company and branch as excluded, then reloads the
' screen. The rows marked are the ones listed in the grid on the selected tab. The group code
' comes from frm_Usuarios_Grupo.lbl_Cod, and the company and branch come from
' txt_Empresa_Permissao and txt_Filial_Permissao. The CME code box gets focus helpers, opens a
' lookup through btn_CME_Click when the Cd_Campo_Pesq key is pressed, and passes each keystroke
' through Numeros. Handlers report failures to Trata_Erros with the failing method's name.
Partial Public Class frm_Usuarios_Grupo_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one UPDATE per grid row and joins them with newlines. The whole batch goes to
    ''' ConexaoBd.CnBanco in a single Execute call, not one call per row. For example, if the Ajuda
    ''' grid shows form codes 10 and 20, SSQL holds two statements that differ only in
    ''' CD_FORMULARIO. Both use the same group, company and branch.
    ''' </summary>
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            Dim I As Integer = 0
            Dim SSQL As String = ""

            ' The grid is chosen by the tab's visible caption, so each Case string must match a
            ' caption exactly. If the caption matches no Case, nothing is executed, but Pesquisar
            ' still runs.
            Select Case tab_Acessos.SelectedTab.Text
                Case "Ajuda"
                    ' An empty grid leaves the method at this point, so the screen is not
                    ' reloaded.
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub
                    ' Every row in the grid is included, not just the selected rows. Cells(0)
                    ' supplies the form code for each row.
                    For I = 0 To dgv_Acessos_Ajuda.RowCount - 1
                        If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub
                        ' Sets the X_EXCLUIR flag instead of deleting. Each value is passed
                        ' through NumeroSql before being placed in the statement. The group code
                        ' is read from the shared frm_Usuarios_Grupo form instance, so that form
                        ' must hold the intended group.
                        SSQL = SSQL & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_EXCLUIR = 1 WHERE " &
                        "CD_FORMULARIO = " & NumeroSql(dgv_Acessos_Ajuda.Rows(I).Cells(0).Value) & " AND " &
                        "CD_GRUPO = " & NumeroSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " &
                        "(CD_EMPRESA = " & NumeroSql(txt_Empresa_Permissao.Text) & ") AND " &
                        "(CD_FILIAL = " & NumeroSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    ' Runs the whole batch for this tab at once. If it fails, the Catch block
                    ' skips the reload below.
                    Call ConexaoBd.CnBanco.Execute(SSQL)

                ' Same steps as Ajuda, applied to the Faturamento grid.
                Case "Faturamento"
                    If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub
                    For I = 0 To dgv_Acessos_Faturamento.RowCount - 1
                        If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub
                        SSQL = SSQL & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_EXCLUIR = 1 WHERE " &
                        "CD_FORMULARIO = " & NumeroSql(dgv_Acessos_Faturamento.Rows(I).Cells(0).Value) & " AND " &
                        "CD_GRUPO = " & NumeroSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " &
                        "(CD_EMPRESA = " & NumeroSql(txt_Empresa_Permissao.Text) & ") AND " &
                        "(CD_FILIAL = " & NumeroSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    Call ConexaoBd.CnBanco.Execute(SSQL)

                Case "Financeiro"
                    ' From this tab on, the loop has no extra row-count check. The check above the
                    ' loop already guarantees at least one row.
                    If dgv_Acessos_Financeiro.RowCount <= 0 Then Exit Sub
                    For I = 0 To dgv_Acessos_Financeiro.RowCount - 1
                        SSQL = SSQL & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_EXCLUIR = 1 WHERE " &
                        "CD_FORMULARIO = " & NumeroSql(dgv_Acessos_Financeiro.Rows(I).Cells(0).Value) & " AND " &
                        "CD_GRUPO = " & NumeroSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " &
                        "(CD_EMPRESA = " & NumeroSql(txt_Empresa_Permissao.Text) & ") AND " &
                        "(CD_FILIAL = " & NumeroSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    Call ConexaoBd.CnBanco.Execute(SSQL)

                Case "Estoque"
                    If dgv_Acessos_Estoque.RowCount <= 0 Then Exit Sub
                    For I = 0 To dgv_Acessos_Estoque.RowCount - 1
                        SSQL = SSQL & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_EXCLUIR = 1 WHERE " &
                        "CD_FORMULARIO = " & NumeroSql(dgv_Acessos_Estoque.Rows(I).Cells(0).Value) & " AND " &
                        "CD_GRUPO = " & NumeroSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " &
                        "(CD_EMPRESA = " & NumeroSql(txt_Empresa_Permissao.Text) & ") AND " &
                        "(CD_FILIAL = " & NumeroSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    Call ConexaoBd.CnBanco.Execute(SSQL)

                Case "Compras"
                    If dgv_Acessos_Compras.RowCount <= 0 Then Exit Sub
                    For I = 0 To dgv_Acessos_Compras.RowCount - 1
                        SSQL = SSQL & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_EXCLUIR = 1 WHERE " &
                        "CD_FORMULARIO = " & NumeroSql(dgv_Acessos_Compras.Rows(I).Cells(0).Value) & " AND " &
                        "CD_GRUPO = " & NumeroSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " &
                        "(CD_EMPRESA = " & NumeroSql(txt_Empresa_Permissao.Text) & ") AND " &
                        "(CD_FILIAL = " & NumeroSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    Call ConexaoBd.CnBanco.Execute(SSQL)

                ' The caption has two words, and the grid name does not follow it. Renaming either
                ' one requires updating this Case.
                Case "Gerenciador Empresa"
                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then Exit Sub
                    For I = 0 To dgv_Acessos_Gerenciador.RowCount - 1
                        SSQL = SSQL & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_EXCLUIR = 1 WHERE " &
                        "CD_FORMULARIO = " & NumeroSql(dgv_Acessos_Gerenciador.Rows(I).Cells(0).Value) & " AND " &
                        "CD_GRUPO = " & NumeroSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " &
                        "(CD_EMPRESA = " & NumeroSql(txt_Empresa_Permissao.Text) & ") AND " &
                        "(CD_FILIAL = " & NumeroSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    Call ConexaoBd.CnBanco.Execute(SSQL)

                Case "Contabilidade"
                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then Exit Sub
                    For I = 0 To dgv_Acessos_Contabilidade.RowCount - 1
                        SSQL = SSQL & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_EXCLUIR = 1 WHERE " &
                        "CD_FORMULARIO = " & NumeroSql(dgv_Acessos_Contabilidade.Rows(I).Cells(0).Value) & " AND " &
                        "CD_GRUPO = " & NumeroSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " &
                        "(CD_EMPRESA = " & NumeroSql(txt_Empresa_Permissao.Text) & ") AND " &
                        "(CD_FILIAL = " & NumeroSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    Call ConexaoBd.CnBanco.Execute(SSQL)

                Case "NF-e"
                    If dgv_Acessos_NFE.RowCount <= 0 Then Exit Sub
                    For I = 0 To dgv_Acessos_NFE.RowCount - 1
                        SSQL = SSQL & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_EXCLUIR = 1 WHERE " &
                        "CD_FORMULARIO = " & NumeroSql(dgv_Acessos_NFE.Rows(I).Cells(0).Value) & " AND " &
                        "CD_GRUPO = " & NumeroSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " &
                        "(CD_EMPRESA = " & NumeroSql(txt_Empresa_Permissao.Text) & ") AND " &
                        "(CD_FILIAL = " & NumeroSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    Call ConexaoBd.CnBanco.Execute(SSQL)

                ' The Case text includes accented characters, so it must match the tab caption's
                ' spelling exactly.
                Case "Administração"
                    If dgv_Acessos_Administracao.RowCount <= 0 Then Exit Sub
                    For I = 0 To dgv_Acessos_Administracao.RowCount - 1
                        SSQL = SSQL & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_EXCLUIR = 1 WHERE " &
                        "CD_FORMULARIO = " & NumeroSql(dgv_Acessos_Administracao.Rows(I).Cells(0).Value) & " AND " &
                        "CD_GRUPO = " & NumeroSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " &
                        "(CD_EMPRESA = " & NumeroSql(txt_Empresa_Permissao.Text) & ") AND " &
                        "(CD_FILIAL = " & NumeroSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    Call ConexaoBd.CnBanco.Execute(SSQL)


                ' The "Arquivos" caption is paired with the dgv_Acessos_Exportacao grid.
                Case "Arquivos"
                    If dgv_Acessos_Exportacao.RowCount <= 0 Then Exit Sub
                    For I = 0 To dgv_Acessos_Exportacao.RowCount - 1
                        SSQL = SSQL & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_EXCLUIR = 1 WHERE " &
                        "CD_FORMULARIO = " & NumeroSql(dgv_Acessos_Exportacao.Rows(I).Cells(0).Value) & " AND " &
                        "CD_GRUPO = " & NumeroSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " &
                        "(CD_EMPRESA = " & NumeroSql(txt_Empresa_Permissao.Text) & ") AND " &
                        "(CD_FILIAL = " & NumeroSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    Call ConexaoBd.CnBanco.Execute(SSQL)

                Case "CT-e"
                    If dgv_Acessos_CTE.RowCount <= 0 Then Exit Sub
                    For I = 0 To dgv_Acessos_CTE.RowCount - 1
                        SSQL = SSQL & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_EXCLUIR = 1 WHERE " &
                        "CD_FORMULARIO = " & NumeroSql(dgv_Acessos_CTE.Rows(I).Cells(0).Value) & " AND " &
                        "CD_GRUPO = " & NumeroSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " &
                        "(CD_EMPRESA = " & NumeroSql(txt_Empresa_Permissao.Text) & ") AND " &
                        "(CD_FILIAL = " & NumeroSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    Call ConexaoBd.CnBanco.Execute(SSQL)

                ' The "Cereais" caption is paired with the dgv_Acessos_Agricola grid.
                Case "Cereais"
                    If dgv_Acessos_Agricola.RowCount <= 0 Then Exit Sub
                    For I = 0 To dgv_Acessos_Agricola.RowCount - 1
                        SSQL = SSQL & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_EXCLUIR = 1 WHERE " &
                        "CD_FORMULARIO = " & NumeroSql(dgv_Acessos_Agricola.Rows(I).Cells(0).Value) & " AND " &
                        "CD_GRUPO = " & NumeroSql(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND " &
                        "(CD_EMPRESA = " & NumeroSql(txt_Empresa_Permissao.Text) & ") AND " &
                        "(CD_FILIAL = " & NumeroSql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    Call ConexaoBd.CnBanco.Execute(SSQL)

            End Select

            ' Reloads the data after any Case finishes, so the grids reflect the flagged rows. It
            ' is not reached after an early Exit Sub or an exception.
            Call Pesquisar(True)

        Catch ex As Exception
            ' Adds the handler's name, read through reflection, to the message and passes the form
            ' name. This lets Trata_Erros report where the failure happened.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_GotFocus(sender As Object, e As System.EventArgs) Handles txt_CME.GotFocus
        ' Called when the box gains focus. It passes the hint text shown for this field along with
        ' the value 0.
        Call ComFocus(Me, txt_CME, "Código da Natureza.", 0)
    End Sub

    Private Sub txt_CME_LostFocus(sender As Object, e As System.EventArgs) Handles txt_CME.LostFocus
        ' The matching call when focus leaves. It passes 1 where the focus handler passed 0.
        Call SemFocus(Me, txt_CME, 1)
    End Sub

    Private Sub txt_CME_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_CME.KeyDown
        Try
            ' Only the key whose code equals Cd_Campo_Pesq triggers the lookup. The KeyEventArgs
            ' is passed on as a plain EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_CME_Click(sender, e)

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME.KeyPress
        ' Replaces the typed character with the character for the code Numeros returns. Numeros
        ' therefore decides which keystrokes reach txt_CME.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
End Class
