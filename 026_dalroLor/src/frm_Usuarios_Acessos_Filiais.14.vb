' Button handler that, after the user confirms, sets X_HABILITA_CAMPOS to 1 in
' DBO.TBL_USUARIOS_PERMISSOES_FILIAIS for every form code listed in the grid of the currently
' selected tab. It scopes each update to the user code on frm_Usuarios and the company and branch
' typed on this form. It builds one UPDATE per grid row into a single text batch and sends the
' whole batch through one CnBanco.Execute call. Loading_Inicia and Loading_Fim bracket the work,
' Pesquisar runs after success to reload the screen, and any exception is passed to Trata_Erros.
Imports System.Windows.Forms
Imports ADODB
Imports System.Data.SqlClient
Imports System.Reflection

Partial Public Class frm_Usuarios_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Bulk operation over the visible tab only: the rows of the other tabs' grids are not touched,
    ''' so enabling every module needs one click per tab.
    ''' </summary>
    Private Sub btn_Habilita_Campos_Click(sender As Object, e As EventArgs) Handles btn_Habilita_Campos.Click
        Try

            ' DefaultButton2 makes "No" the default, so pressing Enter cancels. Declining exits
            ' before Loading_Inicia, so there is no loading state to close.
            If MsgBox("CONFIRMA OPERAÇÃO?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            ' From here on, every early exit calls Loading_Fim(False) before Exit Sub so the start
            ' and end calls stay paired.
            Loading_Inicia(False)

            ' The loop index is shared by all branches, and str collects the statements of the
            ' chosen branch only, because each Case starts from this empty value.
            Dim i As Integer = 0
            Dim str As String = ""

            ' The tab caption picks the grid, so captions must match these literals exactly. A
            ' caption not listed runs no update but still reaches the success message and
            ' Pesquisar below.
            Select Case tab_Acessos.SelectedTab.Text
                Case "Ajuda"
                    ' An empty grid ends loading and leaves silently, with no success message and
                    ' no refresh.
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_Ajuda.RowCount - 1
                        If dgv_Acessos_Ajuda.RowCount <= 0 Then Loading_Fim(False) : Exit Sub
                        ' Cells(0) of each row is read as the form code. Each value goes through
                        ' Valor_Sql before concatenation, and vbNewLine separates the statements.
                        ' For example, three rows give three UPDATE lines that differ only in
                        ' CD_FORMULARIO and share the same user, company and branch.
                        str = str & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " &
                                            "SET X_HABILITA_CAMPOS = 1 " &
                                            "WHERE CD_FORMULARIO = " & Valor_Sql(dgv_Acessos_Ajuda.Rows(i).Cells(0).Value) &
                                                " AND CD_CODUSUARIO = " & Valor_Sql(frm_Usuarios.lbl_Cod.Text) &
                                                " AND (CD_EMPRESA = " & Valor_Sql(txt_Empresa_Permissao.Text) &
                                                ") AND (CD_FILIAL = " & Valor_Sql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    ' The batch is sent in one call, so there is one round trip per click whatever
                    ' the row count. An error raised here jumps to the Catch, skipping the success
                    ' message and Pesquisar.
                    CnBanco.Execute(str)

                ' Same pattern as "Ajuda", driven by the billing grid: row 0 to RowCount - 1, one
                ' UPDATE each, then one Execute.
                Case "Faturamento"
                    If dgv_Acessos_Faturamento.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_Faturamento.RowCount - 1
                        If dgv_Acessos_Faturamento.RowCount <= 0 Then Loading_Fim(False) : Exit Sub
                        str = str & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " &
                                            "SET X_HABILITA_CAMPOS = 1 " &
                                            "WHERE CD_FORMULARIO = " & Valor_Sql(dgv_Acessos_Faturamento.Rows(i).Cells(0).Value) &
                                                " AND CD_CODUSUARIO = " & Valor_Sql(frm_Usuarios.lbl_Cod.Text) &
                                                " AND (CD_EMPRESA = " & Valor_Sql(txt_Empresa_Permissao.Text) &
                                                ") AND (CD_FILIAL = " & Valor_Sql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(str)

                ' Unlike the first two branches, this loop does not repeat the empty-grid check on
                ' each pass. The guard above already covers the zero-row case.
                Case "Financeiro"
                    If dgv_Acessos_Financeiro.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_Financeiro.RowCount - 1
                        str = str & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " &
                                            "SET X_HABILITA_CAMPOS = 1 " &
                                            "WHERE CD_FORMULARIO = " & Valor_Sql(dgv_Acessos_Financeiro.Rows(i).Cells(0).Value) &
                                                " AND CD_CODUSUARIO = " & Valor_Sql(frm_Usuarios.lbl_Cod.Text) &
                                                " AND (CD_EMPRESA = " & Valor_Sql(txt_Empresa_Permissao.Text) &
                                                ") AND (CD_FILIAL = " & Valor_Sql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    ' Executes the accumulated batch for the "Financeiro" grid.
                    CnBanco.Execute(str)

                ' The stock grid follows the same build-then-execute sequence with identical WHERE
                ' scoping.
                Case "Estoque"
                    If dgv_Acessos_Estoque.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_Estoque.RowCount - 1
                        str = str & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " &
                                            "SET X_HABILITA_CAMPOS = 1 " &
                                            "WHERE CD_FORMULARIO = " & Valor_Sql(dgv_Acessos_Estoque.Rows(i).Cells(0).Value) &
                                                " AND CD_CODUSUARIO = " & Valor_Sql(frm_Usuarios.lbl_Cod.Text) &
                                                " AND (CD_EMPRESA = " & Valor_Sql(txt_Empresa_Permissao.Text) &
                                                ") AND (CD_FILIAL = " & Valor_Sql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(str)

                ' The purchasing grid uses the same statement shape and exit rule.
                Case "Compras"
                    If dgv_Acessos_Compras.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_Compras.RowCount - 1
                        str = str & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " &
                                        "SET X_HABILITA_CAMPOS = 1 " &
                                        "WHERE CD_FORMULARIO = " & Valor_Sql(dgv_Acessos_Compras.Rows(i).Cells(0).Value) &
                                            " AND CD_CODUSUARIO = " & Valor_Sql(frm_Usuarios.lbl_Cod.Text) &
                                            " AND (CD_EMPRESA = " & Valor_Sql(txt_Empresa_Permissao.Text) &
                                            ") AND (CD_FILIAL = " & Valor_Sql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(str)

                ' The caption "Gerenciador Empresa" maps to dgv_Acessos_Gerenciador; the caption
                ' and the grid name differ, so a rename of either must keep this pairing.
                Case "Gerenciador Empresa"
                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_Gerenciador.RowCount - 1
                        str = str & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " &
                                            "SET X_HABILITA_CAMPOS = 1 " &
                                            "WHERE CD_FORMULARIO = " & Valor_Sql(dgv_Acessos_Gerenciador.Rows(i).Cells(0).Value) &
                                                " AND CD_CODUSUARIO = " & Valor_Sql(frm_Usuarios.lbl_Cod.Text) &
                                                " AND (CD_EMPRESA = " & Valor_Sql(txt_Empresa_Permissao.Text) &
                                                ") AND (CD_FILIAL = " & Valor_Sql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(str)

                ' Accounting tab, same rule: the batch is built only when the grid has at least
                ' one row.
                Case "Contabilidade"
                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_Contabilidade.RowCount - 1
                        str = str & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " &
                                            "SET X_HABILITA_CAMPOS = 1 " &
                                            "WHERE CD_FORMULARIO = " & Valor_Sql(dgv_Acessos_Contabilidade.Rows(i).Cells(0).Value) &
                                                " AND CD_CODUSUARIO = " & Valor_Sql(frm_Usuarios.lbl_Cod.Text) &
                                                " AND (CD_EMPRESA = " & Valor_Sql(txt_Empresa_Permissao.Text) &
                                                ") AND (CD_FILIAL = " & Valor_Sql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(str)

                ' The caption "NF-e" includes the hyphen and must match the tab text character for
                ' character.
                Case "NF-e"
                    If dgv_Acessos_NFE.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_NFE.RowCount - 1
                        str = str & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " &
                                            "SET X_HABILITA_CAMPOS = 1 " &
                                            "WHERE CD_FORMULARIO = " & Valor_Sql(dgv_Acessos_NFE.Rows(i).Cells(0).Value) &
                                                " AND CD_CODUSUARIO = " & Valor_Sql(frm_Usuarios.lbl_Cod.Text) &
                                                " AND (CD_EMPRESA = " & Valor_Sql(txt_Empresa_Permissao.Text) &
                                                ") AND (CD_FILIAL = " & Valor_Sql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(str)

                ' The caption "Administração" carries accented characters, and the string
                ' comparison needs them exactly as on the tab.
                Case "Administração"
                    If dgv_Acessos_Administracao.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_Administracao.RowCount - 1
                        str = str & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " &
                                            "SET X_HABILITA_CAMPOS = 1 " &
                                            "WHERE CD_FORMULARIO = " & Valor_Sql(dgv_Acessos_Administracao.Rows(i).Cells(0).Value) &
                                                " AND CD_CODUSUARIO = " & Valor_Sql(frm_Usuarios.lbl_Cod.Text) &
                                                " AND (CD_EMPRESA = " & Valor_Sql(txt_Empresa_Permissao.Text) &
                                                ") AND (CD_FILIAL = " & Valor_Sql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(str)

                ' The caption "Arquivos" is served by dgv_Acessos_Exportacao, not by a grid named
                ' after the caption.
                Case "Arquivos"
                    If dgv_Acessos_Exportacao.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_Exportacao.RowCount - 1
                        str = str & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " &
                                            "SET X_HABILITA_CAMPOS = 1 " &
                                            "WHERE CD_FORMULARIO = " & Valor_Sql(dgv_Acessos_Exportacao.Rows(i).Cells(0).Value) &
                                                " AND CD_CODUSUARIO = " & Valor_Sql(frm_Usuarios.lbl_Cod.Text) &
                                                " AND (CD_EMPRESA = " & Valor_Sql(txt_Empresa_Permissao.Text) &
                                                ") AND (CD_FILIAL = " & Valor_Sql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(str)

                ' The caption "CT-e" maps to dgv_Acessos_CTE; matching depends on the hyphen as
                ' for "NF-e".
                Case "CT-e"
                    If dgv_Acessos_CTE.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_CTE.RowCount - 1
                        str = str & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " &
                                            "SET X_HABILITA_CAMPOS = 1 " &
                                            "WHERE CD_FORMULARIO = " & Valor_Sql(dgv_Acessos_CTE.Rows(i).Cells(0).Value) &
                                                " AND CD_CODUSUARIO = " & Valor_Sql(frm_Usuarios.lbl_Cod.Text) &
                                                " AND (CD_EMPRESA = " & Valor_Sql(txt_Empresa_Permissao.Text) &
                                                ") AND (CD_FILIAL = " & Valor_Sql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(str)

                ' The caption "Cereais" is served by dgv_Acessos_Agricola, another case where the
                ' tab text and the grid name differ.
                Case "Cereais"
                    If dgv_Acessos_Agricola.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_Agricola.RowCount - 1
                        str = str & "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " &
                                            "SET X_HABILITA_CAMPOS = 1 " &
                                            "WHERE CD_FORMULARIO = " & Valor_Sql(dgv_Acessos_Agricola.Rows(i).Cells(0).Value) &
                                                " AND CD_CODUSUARIO = " & Valor_Sql(frm_Usuarios.lbl_Cod.Text) &
                                                " AND (CD_EMPRESA = " & Valor_Sql(txt_Empresa_Permissao.Text) &
                                                ") AND (CD_FILIAL = " & Valor_Sql(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    ' Last branch: after this Execute, control joins the common success path
                    ' below.
                    CnBanco.Execute(str)
            End Select

            ' The loading state is closed before the modal message box, so the indicator is not
            ' left showing while the user reads the confirmation.
            Loading_Fim(False)
            MsgBox("OPERAÇÃO REALIZADA COM SUCESSO!", vbInformation + vbOKOnly, My.Application.Info.Title)
            ' Reloads the data so the grids reflect the new X_HABILITA_CAMPOS values written
            ' above.
            Pesquisar()

        Catch ex As Exception
            ' The error text is the exception message plus the handler's name obtained through
            ' reflection, with this form's name as the source. No Loading_Fim call appears on this
            ' path.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
