' When the user confirms, this handler sets X_VISUALIZAR = 1 in
' DBO.TBL_USUARIOS_PERMISSOES_FILIAIS for every form code listed in the grid of the selected tab.
' The update is limited to the user code in frm_Usuarios.lbl_Cod and the company and branch typed
' in txt_Empresa_Permissao and txt_Filial_Permissao. The handler builds one UPDATE per grid row
' into a single newline-separated batch and sends it through ConexaoBd.CnBanco in one Execute
' call. The order of steps is confirmation, Loading_Inicia, build and execute, Loading_Fim, a
' success message, and then Pesquisar. Exceptions are passed to Trata_Erros.
Imports ADODB

Partial Public Class frm_Usuarios_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    ''Torna Visivel
    Private Sub btn_Visualizar_Click(sender As Object, e As EventArgs) Handles btn_Visualizar.Click
        ' Every CLng conversion happens while the batch is being built, before Execute. So a
        ' non-numeric user, company, branch or cell value (for example CLng("abc")) throws into
        ' the Catch before any UPDATE reaches the database.
        Try
            ' DefaultButton2 makes No the default button, so pressing Enter cancels. Nothing is
            ' touched before this check.
            If MsgBox("CONFIRMA OPERAÇÃO?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' Paired with the Loading_Fim(False) calls on the empty-grid exits and after the
            ' Select Case. The Catch path does not call Loading_Fim.
            Call Loading_Inicia(False)

            ' ii is the row index shared by every case loop. Sql starts empty and accumulates the
            ' whole batch for one tab.
            Dim ii As Int32 = 0
            Dim Sql As String = ""

            ' The case is chosen by the tab's visible caption, which must match exactly. Some
            ' captions point to grids with other names: "Cereais" uses dgv_Acessos_Agricola,
            ' "Arquivos" uses dgv_Acessos_Exportacao and "Gerenciador Empresa" uses
            ' dgv_Acessos_Gerenciador. A caption that matches no case runs no UPDATE, yet the
            ' success message and Pesquisar still follow.
            Select Case tab_Acessos.SelectedTab.Text
                Case "Ajuda"
                    ' An empty grid closes the loading state and leaves silently, with no success
                    ' message and no Pesquisar call.
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For ii = 0 To dgv_Acessos_Ajuda.RowCount - 1
                        ' RowCount was already checked before the loop, so with a non-empty grid
                        ' this exit is not taken during the iteration.
                        If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub

                        ' Each row adds one UPDATE line. Column 0 of the row holds the form code.
                        ' Example: with rows 10 and 11, user 5, company 1 and branch 2, the batch
                        ' is two lines ending "WHERE CD_FORMULARIO = 10 AND CD_CODUSUARIO = 5 AND
                        ' (CD_EMPRESA = 1) AND (CD_FILIAL = 2)" and the same with 11. A form with
                        ' no existing permission row for that user, company and branch is left
                        ' unchanged, because only UPDATE is issued.
                        Sql = Sql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " & _
                                    "SET X_VISUALIZAR" & _
                                                    " = 1" & _
                                    " WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Ajuda.Rows(ii).Cells(0).Value) & _
                                    " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & _
                                    " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ")" & _
                                    " AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & _
                                    vbNewLine
                    Next
                    ' The whole batch goes to the server in one call. No transaction is opened
                    ' here, so whether the statements apply together depends on the connection.
                    ConexaoBd.CnBanco.Execute(Sql)
                ' Same pattern for the Faturamento grid, including the in-loop count check.
                Case "Faturamento"
                    If dgv_Acessos_Faturamento.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For ii = 0 To dgv_Acessos_Faturamento.RowCount - 1
                        If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub

                        Sql = Sql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " & _
                                    "SET X_VISUALIZAR" & _
                                                    " = 1" & _
                                    " WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Faturamento.Rows(ii).Cells(0).Value) & _
                                    " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & _
                                    " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ")" & _
                                    " AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & _
                                    vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)
                ' From this case on the loop has no inner RowCount check. It behaves the same
                ' because the emptiness test precedes the loop.
                Case "Financeiro"
                    If dgv_Acessos_Financeiro.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For ii = 0 To dgv_Acessos_Financeiro.RowCount - 1
                        Sql = Sql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " & _
                                    "SET X_VISUALIZAR" & _
                                                    " = 1" & _
                                    " WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Financeiro.Rows(ii).Cells(0).Value) & _
                                    " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & _
                                    " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ")" & _
                                     " AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & _
                                    vbNewLine
                    Next
                    ' Executed once after all Financeiro rows have been appended.
                    ConexaoBd.CnBanco.Execute(Sql)
                ' Estoque rows go through the same one-UPDATE-per-row build.
                Case "Estoque"
                    If dgv_Acessos_Estoque.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For ii = 0 To dgv_Acessos_Estoque.RowCount - 1
                        Sql = Sql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " & _
                                    "SET X_VISUALIZAR" & _
                                                    " = 1" & _
                                    " WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Estoque.Rows(ii).Cells(0).Value) & _
                                    " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & _
                                    " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ")" & _
                                     " AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & _
                                    vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)
                ' Compras follows the identical build-then-execute sequence.
                Case "Compras"
                    If dgv_Acessos_Compras.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For ii = 0 To dgv_Acessos_Compras.RowCount - 1
                        Sql = Sql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " & _
                                    "SET X_VISUALIZAR" & _
                                                    " = 1" & _
                                    " WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Compras.Rows(ii).Cells(0).Value) & _
                                    " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & _
                                    " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ")" & _
                                     " AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & _
                                    vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)
                ' The "Gerenciador Empresa" caption is served by dgv_Acessos_Gerenciador.
                Case "Gerenciador Empresa"
                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For ii = 0 To dgv_Acessos_Gerenciador.RowCount - 1
                        Sql = Sql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " & _
                                    "SET X_VISUALIZAR" & _
                                                    " = 1" & _
                                    " WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Gerenciador.Rows(ii).Cells(0).Value) & _
                                    " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & _
                                    " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ")" & _
                                     " AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & _
                                    vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)
                ' Contabilidade uses the same filter on user, company and branch.
                Case "Contabilidade"
                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For ii = 0 To dgv_Acessos_Contabilidade.RowCount - 1
                        Sql = Sql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " & _
                                    "SET X_VISUALIZAR" & _
                                                    " = 1" & _
                                    " WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Contabilidade.Rows(ii).Cells(0).Value) & _
                                    " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & _
                                    " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ")" & _
                                    " AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & _
                                    vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)
                ' The NF-e tab reads form codes from dgv_Acessos_NFE, column 0.
                Case "NF-e"
                    If dgv_Acessos_NFE.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For ii = 0 To dgv_Acessos_NFE.RowCount - 1
                        Sql = Sql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " & _
                                    "SET X_VISUALIZAR" & _
                                                    " = 1" & _
                                    " WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_NFE.Rows(ii).Cells(0).Value) & _
                                    " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & _
                                    " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ")" & _
                                     " AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & _
                                    vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)
                ' The caption carries an accent ("Administração") while the grid name does not.
                ' The case must match the caption text exactly.
                Case "Administração"
                    If dgv_Acessos_Administracao.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For ii = 0 To dgv_Acessos_Administracao.RowCount - 1
                        Sql = Sql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " & _
                                    "SET X_VISUALIZAR" & _
                                                    " = 1" & _
                                    " WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Administracao.Rows(ii).Cells(0).Value) & _
                                    " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & _
                                    " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ")" & _
                                    " AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & _
                                    vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)
                ' The "Arquivos" caption is served by dgv_Acessos_Exportacao.
                Case "Arquivos"
                    If dgv_Acessos_Exportacao.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For ii = 0 To dgv_Acessos_Exportacao.RowCount - 1
                        Sql = Sql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " & _
                                    "SET X_VISUALIZAR" & _
                                                    " = 1" & _
                                    " WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Exportacao.Rows(ii).Cells(0).Value) & _
                                    " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & _
                                    " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ")" & _
                                    " AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & _
                                    vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)
                ' CT-e rows build their UPDATE batch from dgv_Acessos_CTE.
                Case "CT-e"
                    If dgv_Acessos_CTE.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For ii = 0 To dgv_Acessos_CTE.RowCount - 1
                        Sql = Sql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " & _
                                    "SET X_VISUALIZAR" & _
                                                    " = 1" & _
                                    " WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_CTE.Rows(ii).Cells(0).Value) & _
                                    " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & _
                                    " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ")" & _
                                    " AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & _
                                    vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)
                ' The "Cereais" caption is served by dgv_Acessos_Agricola.
                Case "Cereais"
                    If dgv_Acessos_Agricola.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub
                    For ii = 0 To dgv_Acessos_Agricola.RowCount - 1
                        Sql = Sql & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " & _
                                    "SET X_VISUALIZAR" & _
                                                    " = 1" & _
                                    " WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Agricola.Rows(ii).Cells(0).Value) & _
                                    " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & _
                                    " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ")" & _
                                    " AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & _
                                    vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)
            End Select

            ' Reached after any executed batch and also when no case matched the caption.
            Call Loading_Fim(False)

            ' This message only reports that no exception was raised. It does not count how many
            ' permission rows actually changed.
            MsgBox("OPERAÇÃO REALIZADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            ' Pesquisar is reached only on this path. Early exits for empty grids and errors skip
            ' it.
            Call Pesquisar()
        Catch ex As Exception
            ' The error text sent to Trata_Erros includes the exception message and this method's
            ' name, taken through reflection. The form name is passed as the source, and the third
            ' argument is Nothing.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
