' Sets the X_HABILITA_CAMPOS flag to 1 in DBO.TBL_USUARIOS_PERMISSOES for the user whose code is
' shown in frm_Usuarios.lbl_Cod. It acts on each form listed in the grid of whichever access tab
' is currently selected. After a confirmation prompt, the handler wraps its work in Loading_Inicia
' and Loading_Fim. It builds one batch of UPDATE statements from column 0 of the grid rows and
' sends that batch to CnBanco in a single Execute call. It then reports success and calls
' Pesquisar so the grids reflect the new values, and any exception is passed to Trata_Erros.
Partial Public Class frm_Usuarios_Acessos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The user code comes from another form, frm_Usuarios, so its lbl_Cod must hold numeric text
    ''' when this runs. Otherwise CLng throws and control jumps to the Catch block.
    ''' </summary>
    Private Sub btn_Habilita_Campos_Click(sender As Object, e As EventArgs) Handles btn_Habilita_Campos.Click

        Try

            ' vbDefaultButton2 makes "No" the default, so pressing Enter cancels. Answering No
            ' leaves before the loading state starts or anything is written.
            If MsgBox("CONFIRMA OPERAÇÃO?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

            ' Paired with the Loading_Fim calls on the empty-grid exits and after the Select
            ' block.
            Loading_Inicia(False)

            Dim _Contador As Integer = 0
            ' Accumulates one statement per grid row across the loop. It starts empty, so the
            ' first append opens the batch.
            Dim _Sql As String = ""

            ' The branch is chosen by the tab's caption text, so a caption must match its Case
            ' string exactly, including accents. If no Case matches, nothing is written, but the
            ' success message and Pesquisar still run.
            Select Case tab_Acessos.SelectedTab.Text

                Case "Ajuda"

                    ' An empty grid closes the loading state and exits, so no Execute is issued
                    ' with an empty batch.
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For _Contador = 0 To dgv_Acessos_Ajuda.RowCount - 1

                        If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub

                        ' Cell 0 of each row holds the form code. For rows with codes 10, 11 and
                        ' 12 and user code 5, this produces three statements of the form "...
                        ' WHERE CD_FORMULARIO = 10 AND CD_CODUSUARIO = 5", each ending in CR LF.
                        _Sql &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Ajuda.Rows(_Contador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & Chr(13) & Chr(10)

                    Next

                    ' The whole batch goes to the database in one call, after the loop has
                    ' finished building it.
                    CnBanco.Execute(_Sql)

                Case "Faturamento"

                    If dgv_Acessos_Faturamento.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For _Contador = 0 To dgv_Acessos_Faturamento.RowCount - 1

                        If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub

                        ' Same pattern as the Ajuda branch, using the Faturamento tab's grid.
                        _Sql &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Faturamento.Rows(_Contador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & Chr(13) & Chr(10)

                    Next

                    CnBanco.Execute(_Sql)

                Case "Financeiro"

                    If dgv_Acessos_Financeiro.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For _Contador = 0 To dgv_Acessos_Financeiro.RowCount - 1

                        _Sql &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Financeiro.Rows(_Contador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & Chr(13) & Chr(10)

                    Next

                    CnBanco.Execute(_Sql)

                Case "Estoque"

                    If dgv_Acessos_Estoque.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For _Contador = 0 To dgv_Acessos_Estoque.RowCount - 1

                        _Sql &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Estoque.Rows(_Contador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & Chr(13) & Chr(10)

                    Next

                    CnBanco.Execute(_Sql)

                Case "Compras"

                    If dgv_Acessos_Compras.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For _Contador = 0 To dgv_Acessos_Compras.RowCount - 1

                        _Sql &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Compras.Rows(_Contador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & Chr(13) & Chr(10)

                    Next

                    CnBanco.Execute(_Sql)

                Case "Gerenciador Empresa"

                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For _Contador = 0 To dgv_Acessos_Gerenciador.RowCount - 1

                        _Sql &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Gerenciador.Rows(_Contador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & Chr(13) & Chr(10)

                    Next

                    CnBanco.Execute(_Sql)

                Case "Contabilidade"

                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For _Contador = 0 To dgv_Acessos_Contabilidade.RowCount - 1

                        _Sql &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Contabilidade.Rows(_Contador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & Chr(13) & Chr(10)

                    Next

                    CnBanco.Execute(_Sql)

                Case "NF-e"

                    If dgv_Acessos_NFE.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For _Contador = 0 To dgv_Acessos_NFE.RowCount - 1

                        _Sql &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_NFE.Rows(_Contador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & Chr(13) & Chr(10)

                    Next

                    CnBanco.Execute(_Sql)

                Case "Administração"

                    If dgv_Acessos_Administracao.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For _Contador = 0 To dgv_Acessos_Administracao.RowCount - 1

                        _Sql &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Administracao.Rows(_Contador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & Chr(13) & Chr(10)

                    Next

                    CnBanco.Execute(_Sql)

                ' The "Arquivos" tab caption is backed by the grid named dgv_Acessos_Exportacao.
                Case "Arquivos"

                    If dgv_Acessos_Exportacao.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For _Contador = 0 To dgv_Acessos_Exportacao.RowCount - 1

                        _Sql &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Exportacao.Rows(_Contador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & Chr(13) & Chr(10)

                    Next

                    CnBanco.Execute(_Sql)

                Case "CT-e"

                    If dgv_Acessos_CTE.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For _Contador = 0 To dgv_Acessos_CTE.RowCount - 1

                        _Sql &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_CTE.Rows(_Contador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & Chr(13) & Chr(10)

                    Next

                    CnBanco.Execute(_Sql)

                ' The "Cereais" tab caption is backed by the grid named dgv_Acessos_Agricola.
                Case "Cereais"

                    If dgv_Acessos_Agricola.RowCount <= 0 Then Loading_Fim(False) : Exit Sub

                    For _Contador = 0 To dgv_Acessos_Agricola.RowCount - 1

                        _Sql &= "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Agricola.Rows(_Contador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & Chr(13) & Chr(10)

                    Next

                    CnBanco.Execute(_Sql)

            End Select

            ' Reached after any branch that did not exit early, including the case where no Case
            ' matched.
            Loading_Fim(False)

            MsgBox("OPERAÇÃO REALIZADA COM SUCESSO!", vbInformation, My.Application.Info.Title)

            ' Reloads the data so the grids show the flags just written.
            Pesquisar() ' seleciono novamente

        Catch ex As Exception
            ' Appends the name of the current method to the exception message so the error report
            ' identifies where it occurred.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
