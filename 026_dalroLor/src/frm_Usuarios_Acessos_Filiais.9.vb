' When the user confirms, marks every form listed in the grid of the currently selected tab as
' accessible to one user at one company and branch. It does this by setting X_ACESSO to 1 in
' TBL_USUARIOS_PERMISSOES_FILIAIS. The user code comes from the lbl_Cod label on the frm_Usuarios
' form, and the company and branch come from this form's text boxes. One batch of UPDATE
' statements is built per tab and sent to the database in a single call. Pesquisar runs
' afterwards, and any exception is passed to Trata_Erros.
Imports dalroLor.ConexaoBd
Imports System.IO.File

Partial Public Class frm_Usuarios_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grants access to every row of the active tab's grid at once; it does not look at row
    ''' selection.
    ''' </summary>
    Private Sub btn_Acesso_Click(sender As Object, e As EventArgs) Handles btn_Acesso.Click

        Try
            ' DefaultButton2 makes No the default button, so pressing Enter cancels the operation.
            If MsgBox("CONFIRMA OPERAÇÃO?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

            ' The loading indicator is started here, so every normal exit path below calls
            ' Loading_Fim(False) before leaving.
            Procedures.Loading_Inicia(False)

            Dim vCount As Integer = 0
            ' The statements accumulate in vSql, one per grid row and each followed by a newline,
            ' so that they run as one batch.
            Dim vSql As String = ""

            ' Branches on the visible caption of the tab, so a caption must match one of these
            ' literals exactly. If no case matches, nothing is executed, but the success message
            ' and Pesquisar still run.
            Select Case tab_Acessos.SelectedTab.Text
                Case "Ajuda"
                    ' An empty grid ends the loading indicator and leaves quietly, with no
                    ' database call and no success message.
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub

                    For vCount = 0 To dgv_Acessos_Ajuda.RowCount - 1

                        If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub

                        ' Cell 0 of each row must hold the numeric form code. CLng throws on empty
                        ' or non-numeric text in the cell, the user label, or the company and
                        ' branch boxes, which sends control to the Catch block before anything is
                        ' executed. For example, suppose the rows hold 10, 11 and 12, the user is
                        ' 5, the company is 1 and the branch is 2. That gives three UPDATE lines,
                        ' each limited to user 5, company 1 and branch 2. A form with no existing
                        ' permission row simply updates nothing.
                        vSql = vSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Ajuda.Rows(vCount).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(My.Forms.frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ' The whole batch goes to the database in one Execute call, and each case
                    ' below ends the same way.
                    cnBanco.Execute(vSql)
                ' Each remaining case repeats the same pattern with its own grid.
                Case "Faturamento"
                    If dgv_Acessos_Faturamento.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub

                    For vCount = 0 To dgv_Acessos_Faturamento.RowCount - 1

                        If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub

                        vSql = vSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Faturamento.Rows(vCount).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(My.Forms.frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    cnBanco.Execute(vSql)
                Case "Financeiro"
                    If dgv_Acessos_Financeiro.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub

                    For vCount = 0 To dgv_Acessos_Financeiro.RowCount - 1
                        vSql = vSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Financeiro.Rows(vCount).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(My.Forms.frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    cnBanco.Execute(vSql)
                Case "Estoque"
                    If dgv_Acessos_Estoque.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub

                    For vCount = 0 To dgv_Acessos_Estoque.RowCount - 1
                        vSql = vSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Estoque.Rows(vCount).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(My.Forms.frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    cnBanco.Execute(vSql)
                Case "Compras"
                    If dgv_Acessos_Compras.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub

                    For vCount = 0 To dgv_Acessos_Compras.RowCount - 1
                        vSql = vSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Compras.Rows(vCount).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(My.Forms.frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    cnBanco.Execute(vSql)
                ' The caption "Gerenciador Empresa" is handled by the dgv_Acessos_Gerenciador
                ' grid.
                Case "Gerenciador Empresa"
                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub

                    For vCount = 0 To dgv_Acessos_Gerenciador.RowCount - 1
                        vSql = vSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Gerenciador.Rows(vCount).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(My.Forms.frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    cnBanco.Execute(vSql)
                Case "Contabilidade"
                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub

                    For vCount = 0 To dgv_Acessos_Contabilidade.RowCount - 1
                        vSql = vSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Contabilidade.Rows(vCount).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(My.Forms.frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    cnBanco.Execute(vSql)
                Case "NF-e"
                    If dgv_Acessos_NFE.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub

                    For vCount = 0 To dgv_Acessos_NFE.RowCount - 1
                        vSql = vSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_NFE.Rows(vCount).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(My.Forms.frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    cnBanco.Execute(vSql)
                Case "Administração"
                    If dgv_Acessos_Administracao.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub

                    For vCount = 0 To dgv_Acessos_Administracao.RowCount - 1
                        vSql = vSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Administracao.Rows(vCount).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(My.Forms.frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    cnBanco.Execute(vSql)
                ' The "Arquivos" tab is backed by the dgv_Acessos_Exportacao grid, not a grid
                ' named after the caption.
                Case "Arquivos"
                    If dgv_Acessos_Exportacao.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub

                    For vCount = 0 To dgv_Acessos_Exportacao.RowCount - 1
                        vSql = vSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Exportacao.Rows(vCount).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(My.Forms.frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    cnBanco.Execute(vSql)
                Case "CT-e"
                    If dgv_Acessos_CTE.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub

                    For vCount = 0 To dgv_Acessos_CTE.RowCount - 1
                        vSql = vSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_CTE.Rows(vCount).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(My.Forms.frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    cnBanco.Execute(vSql)
                ' The "Cereais" tab is backed by the dgv_Acessos_Agricola grid.
                Case "Cereais"
                    If dgv_Acessos_Agricola.RowCount <= 0 Then Procedures.Loading_Fim(False) : Exit Sub

                    For vCount = 0 To dgv_Acessos_Agricola.RowCount - 1
                        vSql = vSql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Agricola.Rows(vCount).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(My.Forms.frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    cnBanco.Execute(vSql)
            End Select

            ' This point is reached only after the chosen batch ran without throwing, or when no
            ' tab caption matched.
            Procedures.Loading_Fim(False)

            ' The success message is shown before Pesquisar runs, so the user sees the
            ' confirmation before the form is refreshed.
            MsgBox("OPERAÇÃO REALIZADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            ' Pesquisar is called only on the successful path, not from the Catch block.
            Call Pesquisar()

        Catch ex As Exception

            ' GetCurrentMethod.Name supplies "btn_Acesso_Click" as the event name. It is passed to
            ' Trata_Erros with the exception message and this form's Name.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
