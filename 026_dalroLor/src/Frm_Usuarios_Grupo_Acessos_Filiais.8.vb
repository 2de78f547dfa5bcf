' A partial part of the form that grants access in bulk. When btn_Acesso is clicked, it reads the
' caption of the selected page of tab_Acessos to pick one grid. It builds one UPDATE per grid row,
' setting X_ACESSO to 1 in TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS. Each UPDATE is keyed by that
' row's first cell, the group code in frm_Usuarios_Grupo.lbl_Cod, and the company and branch codes
' in txt_Empresa_Permissao and txt_Filial_Permissao. The batch goes to ConexaoBd.CnBanco in a
' single call, and then Pesquisar(True) reloads the grids.
Partial Public Class frm_Usuarios_Grupo_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every row of the active grid gets the same group, company and branch filter, so all forms
    ''' listed on that page are enabled at once. The two text boxes and the label on
    ''' frm_Usuarios_Grupo must hold whole numbers, or CLng throws and the Catch block reports it.
    ''' </summary>
    Private Sub btn_Acesso_Click(sender As Object, e As EventArgs) Handles btn_Acesso.Click
        Try
            Dim vCont As Integer = 0
            Dim vCmd As String = ""

            ' The branch is chosen by exact caption text, so renaming a tab page stops its grid
            ' from being updated. A caption that matches no Case sends no SQL, but execution still
            ' reaches Pesquisar(True).
            Select Case tab_Acessos.SelectedTab.Text
                Case "Ajuda"
                    ' An empty grid leaves the Sub at once, so Pesquisar(True) is skipped and the
                    ' screen is not refreshed.
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub

                    For vCont = 0 To dgv_Acessos_Ajuda.RowCount - 1
                        If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub

                        ' Worked example: rows whose first cells hold 10 and 11, group 5, company
                        ' 1 and branch 2 produce two lines. These are "...WHERE CD_FORMULARIO = 10
                        ' AND CD_GRUPO = 5 AND (CD_EMPRESA = 1) AND (CD_FILIAL = 2)" and the same
                        ' line with 11. An UPDATE only changes rows that already exist, so a form
                        ' with no permission record for that group, company and branch gets no row
                        ' created.
                        vCmd = vCmd & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Ajuda.Rows(vCont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ' The newline-joined batch is sent only after the loop ends. If CLng fails on
                    ' any row, control jumps to the Catch block and nothing from that click
                    ' reaches the database.
                    ConexaoBd.CnBanco.Execute(vCmd)

                Case "Faturamento"
                    If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub

                    For vCont = 0 To dgv_Acessos_Faturamento.RowCount - 1
                        If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub

                        vCmd = vCmd & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Faturamento.Rows(vCont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(vCmd)

                Case "Financeiro"
                    If dgv_Acessos_Financeiro.RowCount <= 0 Then Exit Sub

                    For vCont = 0 To dgv_Acessos_Financeiro.RowCount - 1
                        ' From here on the inner RowCount check is absent. The earlier guard
                        ' before the loop already covers the empty case, so behaviour is
                        ' unchanged.
                        vCmd = vCmd & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Financeiro.Rows(vCont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(vCmd)

                Case "Estoque"
                    If dgv_Acessos_Estoque.RowCount <= 0 Then Exit Sub

                    For vCont = 0 To dgv_Acessos_Estoque.RowCount - 1
                        vCmd = vCmd & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Estoque.Rows(vCont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(vCmd)

                Case "Compras"
                    If dgv_Acessos_Compras.RowCount <= 0 Then Exit Sub

                    For vCont = 0 To dgv_Acessos_Compras.RowCount - 1
                        vCmd = vCmd & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Compras.Rows(vCont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(vCmd)

                Case "Gerenciador Empresa"
                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then Exit Sub

                    For vCont = 0 To dgv_Acessos_Gerenciador.RowCount - 1
                        vCmd = vCmd & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Gerenciador.Rows(vCont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(vCmd)

                Case "Contabilidade"
                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then Exit Sub

                    For vCont = 0 To dgv_Acessos_Contabilidade.RowCount - 1
                        vCmd = vCmd & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Contabilidade.Rows(vCont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(vCmd)

                Case "NF-e"
                    If dgv_Acessos_NFE.RowCount <= 0 Then Exit Sub

                    For vCont = 0 To dgv_Acessos_NFE.RowCount - 1
                        vCmd = vCmd & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_NFE.Rows(vCont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(vCmd)

                Case "Administração"
                    If dgv_Acessos_Administracao.RowCount <= 0 Then Exit Sub

                    For vCont = 0 To dgv_Acessos_Administracao.RowCount - 1
                        vCmd = vCmd & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Administracao.Rows(vCont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(vCmd)

                Case "Arquivos"
                    ' The caption "Arquivos" is paired with dgv_Acessos_Exportacao, so the grid
                    ' name does not follow the caption here.
                    If dgv_Acessos_Exportacao.RowCount <= 0 Then Exit Sub

                    For vCont = 0 To dgv_Acessos_Exportacao.RowCount - 1
                        vCmd = vCmd & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Exportacao.Rows(vCont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(vCmd)

                Case "CT-e"
                    If dgv_Acessos_CTE.RowCount <= 0 Then Exit Sub

                    For vCont = 0 To dgv_Acessos_CTE.RowCount - 1
                        vCmd = vCmd & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_CTE.Rows(vCont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(vCmd)

                Case "Cereais"
                    ' The caption "Cereais" is paired with dgv_Acessos_Agricola, another case
                    ' where caption and grid name differ.
                    If dgv_Acessos_Agricola.RowCount <= 0 Then Exit Sub

                    For vCont = 0 To dgv_Acessos_Agricola.RowCount - 1
                        vCmd = vCmd & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Agricola.Rows(vCont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(vCmd)
            End Select

            ' This refresh runs only after a branch has executed its batch or no caption matched.
            ' Empty-grid exits and exceptions both bypass it, so the grids can stay stale after a
            ' failure.
            Pesquisar(True)
        Catch ex As Exception
            ' The message sent to Trata_Erros is the exception text plus the current method name,
            ' taken by reflection, with the form's Name as the origin. The handler swallows the
            ' exception, so the click never propagates an error.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
