' Marks each form listed in the active permissions tab as alterable for one user at one company
' and branch by setting X_ALTERAR = 1 in the branch permissions table. The click handler reads the
' tab's grid and builds one UPDATE statement per row. Each statement uses the row's form code plus
' the user, company and branch codes, all passed through Numero_Sql. All statements are sent as a
' single batch over the shared CnBanco connection. The user code is read from the label on
' frm_Usuarios, and Pesquisar reloads the grids afterwards to show the new flags.
Imports ADODB
Partial Public Class frm_Usuarios_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The whole batch is built in memory before the database is touched. If any row's value fails
    ''' Numero_Sql, the exception is thrown before Execute, so no row of that tab is updated and the
    ''' Catch below handles it. For example, a grid with three rows yields three UPDATE lines
    ''' separated by line breaks and a single Execute call.
    ''' </summary>
    Private Sub btn_Alterar_Click(sender As Object, e As EventArgs) Handles btn_Alterar.Click
        Try
            ' DefaultButton2 preselects No, so pressing Enter cancels. Answering No leaves before
            ' the loading indicator starts, so there is nothing to close.
            If MsgBox("CONFIRMA OPERAÇÃO?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If


            ' The indicator started here is closed with Loading_Fim on each normal path below,
            ' including the early exits for an empty grid.
            Call Loading_Inicia(False)

            Dim ilinha As Integer = 0
            Dim scomando As String = ""

            ' The branch is chosen by the tab's visible caption. If a caption matches no Case, no
            ' statement is sent, but the code still reaches the success message and the refresh.
            Select Case tab_Acessos.SelectedTab.Text
                Case "Ajuda"

                    ' An empty grid ends the click without any message. The indicator is closed
                    ' here because this path skips the shared Loading_Fim at the end.
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then
                        Call Loading_Fim(False)
                        Exit Sub
                    End If
                    ' Column 0 of each row must hold a numeric form code. The user, company and
                    ' branch parts are recomputed on every row, so every line carries the same
                    ' three values.
                    For ilinha = 0 To dgv_Acessos_Ajuda.RowCount - 1
                        If dgv_Acessos_Ajuda.RowCount <= 0 Then
                            Exit Sub
                        End If
                        ' Each statement ends with a line break so the batch holds separate
                        ' statements. The CD_EMPRESA and CD_FILIAL conditions limit the change to
                        ' the selected company and branch, leaving that form's rows for other
                        ' branches untouched.
                        scomando = scomando + "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " + Numero_Sql(dgv_Acessos_Ajuda.Rows(ilinha).Cells(0).Value) + " AND CD_CODUSUARIO = " + Numero_Sql(frm_Usuarios.lbl_Cod.Text) + " AND (CD_EMPRESA = " + Numero_Sql(txt_Empresa_Permissao.Text) + ") AND (CD_FILIAL = " + Numero_Sql(txt_Filial_Permissao.Text) + ")" + vbNewLine
                    Next
                    ' A single Execute sends every row's UPDATE together.
                    CnBanco.Execute(scomando)
                Case "Faturamento"

                    If dgv_Acessos_Faturamento.RowCount <= 0 Then
                        Call Loading_Fim(False)
                        Exit Sub
                    End If
                    For ilinha = 0 To dgv_Acessos_Faturamento.RowCount - 1
                        If dgv_Acessos_Faturamento.RowCount <= 0 Then
                            Exit Sub
                        End If
                        scomando = scomando + "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " + Numero_Sql(dgv_Acessos_Faturamento.Rows(ilinha).Cells(0).Value) + " AND CD_CODUSUARIO = " + Numero_Sql(frm_Usuarios.lbl_Cod.Text) + " AND (CD_EMPRESA = " + Numero_Sql(txt_Empresa_Permissao.Text) + ") AND (CD_FILIAL = " + Numero_Sql(txt_Filial_Permissao.Text) + ")" + vbNewLine
                    Next
                    CnBanco.Execute(scomando)
                ' From this tab on, the branches follow the same pattern without the row-count
                ' check inside the loop. Only the grid being read differs.
                Case "Financeiro"

                    If dgv_Acessos_Financeiro.RowCount <= 0 Then
                        Call Loading_Fim(False)
                        Exit Sub
                    End If
                    For ilinha = 0 To dgv_Acessos_Financeiro.RowCount - 1
                        scomando = scomando + "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " + Numero_Sql(dgv_Acessos_Financeiro.Rows(ilinha).Cells(0).Value) + " AND CD_CODUSUARIO = " + Numero_Sql(frm_Usuarios.lbl_Cod.Text) + " AND (CD_EMPRESA = " + Numero_Sql(txt_Empresa_Permissao.Text) + ") AND (CD_FILIAL = " + Numero_Sql(txt_Filial_Permissao.Text) + ")" + vbNewLine
                    Next
                    CnBanco.Execute(scomando)
                Case "Estoque"

                    If dgv_Acessos_Estoque.RowCount <= 0 Then
                        Call Loading_Fim(False)
                        Exit Sub
                    End If
                    For ilinha = 0 To dgv_Acessos_Estoque.RowCount - 1
                        scomando = scomando + "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " + Numero_Sql(dgv_Acessos_Estoque.Rows(ilinha).Cells(0).Value) + " AND CD_CODUSUARIO = " + Numero_Sql(frm_Usuarios.lbl_Cod.Text) + " AND (CD_EMPRESA = " + Numero_Sql(txt_Empresa_Permissao.Text) + ") AND (CD_FILIAL = " + Numero_Sql(txt_Filial_Permissao.Text) + ")" + vbNewLine
                    Next
                    CnBanco.Execute(scomando)
                Case "Compras"

                    If dgv_Acessos_Compras.RowCount <= 0 Then
                        Call Loading_Fim(False)
                        Exit Sub
                    End If
                    For ilinha = 0 To dgv_Acessos_Compras.RowCount - 1
                        scomando = scomando + "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " + Numero_Sql(dgv_Acessos_Compras.Rows(ilinha).Cells(0).Value) + " AND CD_CODUSUARIO = " + Numero_Sql(frm_Usuarios.lbl_Cod.Text) + " AND (CD_EMPRESA = " + Numero_Sql(txt_Empresa_Permissao.Text) + ") AND (CD_FILIAL = " + Numero_Sql(txt_Filial_Permissao.Text) + ")" + vbNewLine
                    Next
                    CnBanco.Execute(scomando)
                Case "Gerenciador Empresa"

                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then
                        Call Loading_Fim(False)
                        Exit Sub
                    End If
                    For ilinha = 0 To dgv_Acessos_Gerenciador.RowCount - 1
                        scomando = scomando + "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " + Numero_Sql(dgv_Acessos_Gerenciador.Rows(ilinha).Cells(0).Value) + " AND CD_CODUSUARIO = " + Numero_Sql(frm_Usuarios.lbl_Cod.Text) + " AND (CD_EMPRESA = " + Numero_Sql(txt_Empresa_Permissao.Text) + ") AND (CD_FILIAL = " + Numero_Sql(txt_Filial_Permissao.Text) + ")" + vbNewLine
                    Next
                    CnBanco.Execute(scomando)
                Case "Contabilidade"

                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then
                        Call Loading_Fim(False)
                        Exit Sub
                    End If
                    For ilinha = 0 To dgv_Acessos_Contabilidade.RowCount - 1
                        scomando = scomando + "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " + Numero_Sql(dgv_Acessos_Contabilidade.Rows(ilinha).Cells(0).Value) + " AND CD_CODUSUARIO = " + Numero_Sql(frm_Usuarios.lbl_Cod.Text) + " AND (CD_EMPRESA = " + Numero_Sql(txt_Empresa_Permissao.Text) + ") AND (CD_FILIAL = " + Numero_Sql(txt_Filial_Permissao.Text) + ")" + vbNewLine
                    Next
                    CnBanco.Execute(scomando)
                Case "NF-e"

                    If dgv_Acessos_NFE.RowCount <= 0 Then
                        Call Loading_Fim(False)
                        Exit Sub
                    End If
                    For ilinha = 0 To dgv_Acessos_NFE.RowCount - 1
                        scomando = scomando + "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " + Numero_Sql(dgv_Acessos_NFE.Rows(ilinha).Cells(0).Value) + " AND CD_CODUSUARIO = " + Numero_Sql(frm_Usuarios.lbl_Cod.Text) + " AND (CD_EMPRESA = " + Numero_Sql(txt_Empresa_Permissao.Text) + ") AND (CD_FILIAL = " + Numero_Sql(txt_Filial_Permissao.Text) + ")" + vbNewLine
                    Next
                    CnBanco.Execute(scomando)
                Case "Administração"

                    If dgv_Acessos_Administracao.RowCount <= 0 Then
                        Call Loading_Fim(False)
                        Exit Sub
                    End If
                    For ilinha = 0 To dgv_Acessos_Administracao.RowCount - 1
                        scomando = scomando + "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " + Numero_Sql(dgv_Acessos_Administracao.Rows(ilinha).Cells(0).Value) + " AND CD_CODUSUARIO = " + Numero_Sql(frm_Usuarios.lbl_Cod.Text) + " AND (CD_EMPRESA = " + Numero_Sql(txt_Empresa_Permissao.Text) + ") AND (CD_FILIAL = " + Numero_Sql(txt_Filial_Permissao.Text) + ")" + vbNewLine
                    Next
                    CnBanco.Execute(scomando)
                ' The "Arquivos" caption is served by the Exportacao grid.
                Case "Arquivos"

                    If dgv_Acessos_Exportacao.RowCount <= 0 Then
                        Call Loading_Fim(False)
                        Exit Sub
                    End If
                    For ilinha = 0 To dgv_Acessos_Exportacao.RowCount - 1
                        scomando = scomando + "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " + Numero_Sql(dgv_Acessos_Exportacao.Rows(ilinha).Cells(0).Value) + " AND CD_CODUSUARIO = " + Numero_Sql(frm_Usuarios.lbl_Cod.Text) + " AND (CD_EMPRESA = " + Numero_Sql(txt_Empresa_Permissao.Text) + ") AND (CD_FILIAL = " + Numero_Sql(txt_Filial_Permissao.Text) + ")" + vbNewLine
                    Next
                    CnBanco.Execute(scomando)
                Case "CT-e"

                    If dgv_Acessos_CTE.RowCount <= 0 Then
                        Call Loading_Fim(False)
                        Exit Sub
                    End If
                    For ilinha = 0 To dgv_Acessos_CTE.RowCount - 1
                        scomando = scomando + "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " + Numero_Sql(dgv_Acessos_CTE.Rows(ilinha).Cells(0).Value) + " AND CD_CODUSUARIO = " + Numero_Sql(frm_Usuarios.lbl_Cod.Text) + " AND (CD_EMPRESA = " + Numero_Sql(txt_Empresa_Permissao.Text) + ") AND (CD_FILIAL = " + Numero_Sql(txt_Filial_Permissao.Text) + ")" + vbNewLine
                    Next
                    CnBanco.Execute(scomando)
                ' The "Cereais" caption reads the Agricola grid.
                Case "Cereais"

                    If dgv_Acessos_Agricola.RowCount <= 0 Then
                        Call Loading_Fim(False)
                        Exit Sub
                    End If
                    For ilinha = 0 To dgv_Acessos_Agricola.RowCount - 1
                        scomando = scomando + "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_ALTERAR = 1 WHERE CD_FORMULARIO = " + Numero_Sql(dgv_Acessos_Agricola.Rows(ilinha).Cells(0).Value) + " AND CD_CODUSUARIO = " + Numero_Sql(frm_Usuarios.lbl_Cod.Text) + " AND (CD_EMPRESA = " + Numero_Sql(txt_Empresa_Permissao.Text) + ") AND (CD_FILIAL = " + Numero_Sql(txt_Filial_Permissao.Text) + ")" + vbNewLine
                    Next
                    CnBanco.Execute(scomando)
            End Select

            ' The indicator is closed before the modal message, so it is not left showing while
            ' the user reads the result.
            Call Loading_Fim(False)
            MsgBox("OPERAÇÃO REALIZADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            ' Reloads the grids so they show the X_ALTERAR values just written. It runs only after
            ' the user dismisses the message box.
            Call Pesquisar()
        Catch EX As Exception
            ' The current method's name, here btn_Alterar_Click, is appended to the message, and
            ' the form name is passed along, so the error can be traced to this screen and action.
            Call Trata_Erros(EX.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Turns a cell or text value into a canonical integer literal that can be spliced into SQL
    ''' text, accepting only what Long.TryParse reads as a whole number. For example, " 0042 "
    ''' becomes "42" and "-7" stays "-7". Values like "12a", "4.5" or a null cell throw instead of
    ''' reaching the query.
    ''' </summary>
    Private Function Numero_Sql(ByVal valor As Object) As String
        Dim numero As Long
        ' Nothing and DBNull convert to text that does not parse, so they throw like any other
        ' non-number.
        If Not Long.TryParse(Convert.ToString(valor).Trim(), numero) Then
            ' The exception carries the raw value, so the message passed on by the caller's Catch
            ' shows which entry was rejected.
            Throw New FormatException("VALOR INVÁLIDO: " + Convert.ToString(valor))
        End If
        ' InvariantCulture keeps the digits and minus sign the same whatever the machine's
        ' regional settings, so the generated SQL does not vary by locale.
        Return numero.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
