' Marks a user's branch-level form permissions as excluded for whichever module tab is open. When
' the delete button is confirmed, the handler picks the grid that matches the selected tab's
' caption. It builds one UPDATE per grid row, keyed by that row's form code, the user code shown
' on frm_Usuarios, and the company and branch typed into the permission boxes. ValorNumericoSql
' checks every value before it is spliced into the SQL, and CnBanco runs all the statements as one
' batch. After the batch the handler closes the loading indicator, reports success and calls
' Pesquisar; any exception goes to Trata_Erros.
Partial Public Class frm_Usuarios_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns a cell or text value into an integer literal for SQL text. For example, " 42 " is
    ''' trimmed, parses to 42 and comes back as "42". A value such as "12A" or "1.5" fails TryParse
    ''' and raises ArgumentException carrying the raw value, which the click handler's Catch then
    ''' reports.
    ''' </summary>
    Private Function ValorNumericoSql(valor As Object) As String
        Dim numero As Long
        ' With default integer styles, TryParse accepts a leading sign but rejects thousands
        ' separators, decimals and anything above Long's range, so "-3" passes and "1.000" does
        ' not.
        If Not Long.TryParse(Convert.ToString(valor).Trim(), numero) Then
            Throw New ArgumentException("VALOR INVÁLIDO: " & Convert.ToString(valor))
        End If
        ' Formatting with InvariantCulture makes the literal independent of the machine's regional
        ' settings.
        Return numero.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try

            ' The default button is No, so pressing Enter on the prompt cancels without touching
            ' the database or the loading indicator.
            If MsgBox("CONFIRMA OPERAÇÃO?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            ' Loading_Inicia is paired with Loading_Fim using the same False argument, both on the
            ' empty-grid exits and after the Select.
            Call Loading_Inicia(False)

            Dim i As Integer = 0
            ' sCmd collects one UPDATE per row, separated by line breaks, and is sent only once
            ' after its loop. If any value fails to parse, the exception is raised before Execute,
            ' so no statement from that click is sent.
            Dim sCmd As String = ""

            ' The branch is chosen by the tab's visible caption text. A caption that matches no
            ' Case sends no SQL, yet still reaches the success message and Pesquisar.
            Select Case tab_Acessos.SelectedTab.Text
                Case "Ajuda"

                    ' With no rows there is nothing to mark, so the indicator is closed and the
                    ' method returns without the success message or Pesquisar.
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub

                    ' Every row in the grid is included, not only the selected ones, and column 0
                    ' of each row must hold a form code that ValorNumericoSql accepts.
                    For i = 0 To dgv_Acessos_Ajuda.RowCount - 1

                        If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub


                        ' This sets the X_EXCLUIR flag instead of deleting the row, matching form,
                        ' user, company and branch. For example, rows with codes 10 and 11 for
                        ' user 7, company 1 and branch 2 give two lines, each ending CD_CODUSUARIO
                        ' = 7 AND (CD_EMPRESA = 1) AND (CD_FILIAL = 2).
                        sCmd = sCmd &
                        "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " &
                        "SET X_EXCLUIR = 1 " &
                        "WHERE CD_FORMULARIO = " & ValorNumericoSql(dgv_Acessos_Ajuda.Rows(i).Cells(0).Value) &
                        " AND CD_CODUSUARIO = " & ValorNumericoSql(frm_Usuarios.lbl_Cod.Text) &
                        " AND (CD_EMPRESA = " & ValorNumericoSql(txt_Empresa_Permissao.Text) &
                        ") AND (CD_FILIAL = " & ValorNumericoSql(txt_Filial_Permissao.Text) & ")" &
                        vbNewLine

                    Next i

                    ' A single Execute call sends the whole newline-separated batch; an error
                    ' raised by the database lands in the Catch below.
                    CnBanco.Execute(sCmd)

                ' From here each Case repeats the Ajuda pattern: empty check, per-row UPDATE, one
                ' Execute. Only the caption and the grid differ.
                Case "Faturamento"

                    If dgv_Acessos_Faturamento.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub

                    ' Here the row's form code comes from dgv_Acessos_Faturamento; user, company
                    ' and branch are read again on each pass, so they must stay valid integers for
                    ' the whole loop.
                    For i = 0 To dgv_Acessos_Faturamento.RowCount - 1

                        If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub

                        sCmd = sCmd &
                        "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " &
                        "SET X_EXCLUIR = 1 " &
                        "WHERE CD_FORMULARIO = " & ValorNumericoSql(dgv_Acessos_Faturamento.Rows(i).Cells(0).Value) &
                        " AND CD_CODUSUARIO = " & ValorNumericoSql(frm_Usuarios.lbl_Cod.Text) &
                        " AND (CD_EMPRESA = " & ValorNumericoSql(txt_Empresa_Permissao.Text) &
                        ") AND (CD_FILIAL = " & ValorNumericoSql(txt_Filial_Permissao.Text) & ")" &
                        vbNewLine

                    Next i

                    CnBanco.Execute(sCmd)

                ' The Financeiro caption maps to dgv_Acessos_Financeiro.
                Case "Financeiro"

                    If dgv_Acessos_Financeiro.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_Financeiro.RowCount - 1

                        sCmd = sCmd &
                        "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " &
                        "SET X_EXCLUIR = 1 " &
                        "WHERE CD_FORMULARIO = " & ValorNumericoSql(dgv_Acessos_Financeiro.Rows(i).Cells(0).Value) &
                        " AND CD_CODUSUARIO = " & ValorNumericoSql(frm_Usuarios.lbl_Cod.Text) &
                        " AND (CD_EMPRESA = " & ValorNumericoSql(txt_Empresa_Permissao.Text) &
                        ") AND (CD_FILIAL = " & ValorNumericoSql(txt_Filial_Permissao.Text) & ")" &
                        vbNewLine

                    Next i

                    CnBanco.Execute(sCmd)

                ' The Estoque caption maps to dgv_Acessos_Estoque.
                Case "Estoque"

                    If dgv_Acessos_Estoque.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_Estoque.RowCount - 1

                        sCmd = sCmd &
                        "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " &
                        "SET X_EXCLUIR = 1 " &
                        "WHERE CD_FORMULARIO = " & ValorNumericoSql(dgv_Acessos_Estoque.Rows(i).Cells(0).Value) &
                        " AND CD_CODUSUARIO = " & ValorNumericoSql(frm_Usuarios.lbl_Cod.Text) &
                        " AND (CD_EMPRESA = " & ValorNumericoSql(txt_Empresa_Permissao.Text) &
                        ") AND (CD_FILIAL = " & ValorNumericoSql(txt_Filial_Permissao.Text) & ")" &
                        vbNewLine

                    Next i

                    CnBanco.Execute(sCmd)

                ' The Compras caption maps to dgv_Acessos_Compras.
                Case "Compras"

                    If dgv_Acessos_Compras.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_Compras.RowCount - 1

                        sCmd = sCmd &
                        "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " &
                        "SET X_EXCLUIR = 1 " &
                        "WHERE CD_FORMULARIO = " & ValorNumericoSql(dgv_Acessos_Compras.Rows(i).Cells(0).Value) &
                        " AND CD_CODUSUARIO = " & ValorNumericoSql(frm_Usuarios.lbl_Cod.Text) &
                        " AND (CD_EMPRESA = " & ValorNumericoSql(txt_Empresa_Permissao.Text) &
                        ") AND (CD_FILIAL = " & ValorNumericoSql(txt_Filial_Permissao.Text) & ")" &
                        vbNewLine

                    Next i
                    CnBanco.Execute(sCmd)

                ' The caption here has two words and maps to dgv_Acessos_Gerenciador, so any
                ' change to the tab text must be matched in this Case string.
                Case "Gerenciador Empresa"

                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_Gerenciador.RowCount - 1

                        sCmd = sCmd &
                        "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " &
                        "SET X_EXCLUIR = 1 " &
                        "WHERE CD_FORMULARIO = " & ValorNumericoSql(dgv_Acessos_Gerenciador.Rows(i).Cells(0).Value) &
                        " AND CD_CODUSUARIO = " & ValorNumericoSql(frm_Usuarios.lbl_Cod.Text) &
                        " AND (CD_EMPRESA = " & ValorNumericoSql(txt_Empresa_Permissao.Text) &
                        ") AND (CD_FILIAL = " & ValorNumericoSql(txt_Filial_Permissao.Text) & ")" &
                        vbNewLine

                    Next i
                    CnBanco.Execute(sCmd)

                ' The Contabilidade caption maps to dgv_Acessos_Contabilidade.
                Case "Contabilidade"

                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_Contabilidade.RowCount - 1

                        sCmd = sCmd &
                        "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " &
                        "SET X_EXCLUIR = 1 " &
                        "WHERE CD_FORMULARIO = " & ValorNumericoSql(dgv_Acessos_Contabilidade.Rows(i).Cells(0).Value) &
                        " AND CD_CODUSUARIO = " & ValorNumericoSql(frm_Usuarios.lbl_Cod.Text) &
                        " AND (CD_EMPRESA = " & ValorNumericoSql(txt_Empresa_Permissao.Text) &
                        ") AND (CD_FILIAL = " & ValorNumericoSql(txt_Filial_Permissao.Text) & ")" &
                        vbNewLine

                    Next i
                    CnBanco.Execute(sCmd)

                ' The NF-e caption, hyphen included, maps to dgv_Acessos_NFE.
                Case "NF-e"

                    If dgv_Acessos_NFE.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_NFE.RowCount - 1
                        sCmd = sCmd &
                        "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " &
                        "SET X_EXCLUIR = 1 " &
                        "WHERE CD_FORMULARIO = " & ValorNumericoSql(dgv_Acessos_NFE.Rows(i).Cells(0).Value) &
                        " AND CD_CODUSUARIO = " & ValorNumericoSql(frm_Usuarios.lbl_Cod.Text) &
                        " AND (CD_EMPRESA = " & ValorNumericoSql(txt_Empresa_Permissao.Text) &
                        ") AND (CD_FILIAL = " & ValorNumericoSql(txt_Filial_Permissao.Text) & ")" &
                        vbNewLine
                    Next i

                    CnBanco.Execute(sCmd)

                ' The caption carries accented characters and is compared exactly, so it maps to
                ' dgv_Acessos_Administracao only if the tab text has the same accents.
                Case "Administração"

                    If dgv_Acessos_Administracao.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_Administracao.RowCount - 1
                        sCmd = sCmd &
                        "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " &
                        "SET X_EXCLUIR = 1 " &
                        "WHERE CD_FORMULARIO = " & ValorNumericoSql(dgv_Acessos_Administracao.Rows(i).Cells(0).Value) &
                        " AND CD_CODUSUARIO = " & ValorNumericoSql(frm_Usuarios.lbl_Cod.Text) &
                        " AND (CD_EMPRESA = " & ValorNumericoSql(txt_Empresa_Permissao.Text) &
                        ") AND (CD_FILIAL = " & ValorNumericoSql(txt_Filial_Permissao.Text) & ")" &
                        vbNewLine
                    Next i
                    CnBanco.Execute(sCmd)

                ' The Arquivos caption maps to dgv_Acessos_Exportacao, a grid whose name differs
                ' from the caption.
                Case "Arquivos"

                    If dgv_Acessos_Exportacao.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_Exportacao.RowCount - 1
                        sCmd = sCmd &
                        "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " &
                        "SET X_EXCLUIR = 1 " &
                        "WHERE CD_FORMULARIO = " & ValorNumericoSql(dgv_Acessos_Exportacao.Rows(i).Cells(0).Value) &
                        " AND CD_CODUSUARIO = " & ValorNumericoSql(frm_Usuarios.lbl_Cod.Text) &
                        " AND (CD_EMPRESA = " & ValorNumericoSql(txt_Empresa_Permissao.Text) &
                        ") AND (CD_FILIAL = " & ValorNumericoSql(txt_Filial_Permissao.Text) & ")" &
                        vbNewLine
                    Next i
                    CnBanco.Execute(sCmd)

                ' The CT-e caption maps to dgv_Acessos_CTE.
                Case "CT-e"

                    If dgv_Acessos_CTE.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_CTE.RowCount - 1
                        sCmd = sCmd &
                        "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " &
                        "SET X_EXCLUIR = 1 " &
                        "WHERE CD_FORMULARIO = " & ValorNumericoSql(dgv_Acessos_CTE.Rows(i).Cells(0).Value) &
                        " AND CD_CODUSUARIO = " & ValorNumericoSql(frm_Usuarios.lbl_Cod.Text) &
                        " AND (CD_EMPRESA = " & ValorNumericoSql(txt_Empresa_Permissao.Text) &
                        ") AND (CD_FILIAL = " & ValorNumericoSql(txt_Filial_Permissao.Text) & ")" &
                        vbNewLine
                    Next i
                    CnBanco.Execute(sCmd)

                ' The Cereais caption maps to dgv_Acessos_Agricola, another grid whose name
                ' differs from the caption.
                Case "Cereais"

                    If dgv_Acessos_Agricola.RowCount <= 0 Then Call Loading_Fim(False) : Exit Sub

                    For i = 0 To dgv_Acessos_Agricola.RowCount - 1
                        sCmd = sCmd &
                        "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS " &
                        "SET X_EXCLUIR = 1 " &
                        "WHERE CD_FORMULARIO = " & ValorNumericoSql(dgv_Acessos_Agricola.Rows(i).Cells(0).Value) &
                        " AND CD_CODUSUARIO = " & ValorNumericoSql(frm_Usuarios.lbl_Cod.Text) &
                        " AND (CD_EMPRESA = " & ValorNumericoSql(txt_Empresa_Permissao.Text) &
                        ") AND (CD_FILIAL = " & ValorNumericoSql(txt_Filial_Permissao.Text) & ")" &
                        vbNewLine
                    Next i
                    ' As in the other cases, this runs once after every Cereais row has been
                    ' turned into a statement.
                    CnBanco.Execute(sCmd)

            End Select

            ' This point is reached after any Case that ran its batch, or when no caption matched.
            Call Loading_Fim(False)
            MsgBox("OPERAÇÃO REALIZADA COM SUCESSO!", vbInformation, My.Application.Info.Title)
            ' Pesquisar runs only on this success path; the confirmation refusal, the empty-grid
            ' exits and the Catch all skip it.
            Call Pesquisar()
        Catch ex As Exception
            ' The reported text joins the exception message with the method name from reflection
            ' and passes the form's Name. The Catch does not call Loading_Fim itself.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
