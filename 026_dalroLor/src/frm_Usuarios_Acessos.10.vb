' Grants the view flag (X_VISUALIZAR = 1) in TBL_USUARIOS_PERMISSOES for every form listed in the
' grid on the selected tab, for the user whose code is in frm_Usuarios.lbl_Cod. After the user
' confirms with Yes, it starts the loading indicator and builds one UPDATE per grid row into a
' single text batch. It sends that batch through CnBanco.Execute in one call. It then stops the
' indicator, shows a success message and calls Pesquisar. Any exception goes to Trata_Erros
' together with the method name.
Imports dalroLor.ConexaoBd
Imports dalroLor.Procedures
Partial Public Class frm_Usuarios_Acessos
    Inherits System.Windows.Forms.Form

#Region "GERAIS"

    ''' <summary>
    ''' The selected tab's caption decides which grid is read. A caption that matches no Case writes
    ''' nothing, yet still shows the success message and calls Pesquisar.
    ''' </summary>
    Private Sub btn_Visualizar_Click(sender As Object, e As EventArgs) Handles btn_Visualizar.Click
        Try
            ' DefaultButton2 makes No the default, so pressing Enter cancels. Answering No leaves
            ' before the loading indicator starts, so there is nothing to close.
            If MsgBox("CONFIRMA OPERAÇÃO?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            ' Each empty-grid branch below calls Loading_Fim before exiting, which stops the
            ' indicator started here.
            Call Loading_Inicia(False)

            Dim vContador As Integer = 0
            ' SQL collects statements separated by vbCrLf. For example, form codes 5 and 8 with
            ' user 3 produce two UPDATE lines that go out together in one Execute.
            Dim SQL As String = ""

            ' Matching uses the exact caption text, including accents and hyphens, so renaming a
            ' tab in the designer stops its Case from matching.
            Select Case tab_Acessos.SelectedTab.Text
                Case "Ajuda"
                    ' An empty grid stops the indicator and leaves with no message and no
                    ' Pesquisar call.
                    If dgv_Acessos_Ajuda.RowCount > 0 Then
                        For vContador = 0 To dgv_Acessos_Ajuda.RowCount - 1
                            ' Inside the loop the outer RowCount test still holds, so only the
                            ' first branch runs here.
                            If dgv_Acessos_Ajuda.RowCount > 0 Then
                                ' Column 0 holds the form code. If any cell fails CLng, the
                                ' exception jumps to the Catch before Execute is reached, so none
                                ' of the batch is sent. The user code is read from the other
                                ' form's label again on every row.
                                SQL = SQL & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Ajuda.Rows(vContador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                            Else
                                Exit Sub
                            End If
                        Next
                        ' A single round trip sends every statement built for this tab.
                        CnBanco.Execute(SQL)
                    Else
                        Call Loading_Fim(False)
                        Exit Sub
                    End If
                ' Faturamento follows the same build-then-execute pattern as Ajuda, including the
                ' repeated row-count test.
                Case "Faturamento"
                    If dgv_Acessos_Faturamento.RowCount > 0 Then
                        For vContador = 0 To dgv_Acessos_Faturamento.RowCount - 1
                            If dgv_Acessos_Faturamento.RowCount > 0 Then
                                SQL = SQL & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Faturamento.Rows(vContador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                            Else
                                Exit Sub
                            End If
                        Next
                        CnBanco.Execute(SQL)
                    Else
                        Call Loading_Fim(False)
                        Exit Sub
                    End If
                ' From this tab onward the loop appends without the inner row-count test, since
                ' the outer check already guarantees at least one row.
                Case "Financeiro"
                    If dgv_Acessos_Financeiro.RowCount > 0 Then
                        For vContador = 0 To dgv_Acessos_Financeiro.RowCount - 1
                            ' Each row adds one UPDATE keyed on its form code and the same user
                            ' code, so duplicate form codes just repeat an identical statement.
                            SQL = SQL & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Financeiro.Rows(vContador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                        Next
                        CnBanco.Execute(SQL)
                    Else
                        Call Loading_Fim(False)
                        Exit Sub
                    End If
                Case "Estoque"
                    If dgv_Acessos_Estoque.RowCount > 0 Then
                        For vContador = 0 To dgv_Acessos_Estoque.RowCount - 1
                            SQL = SQL & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Estoque.Rows(vContador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                        Next
                        CnBanco.Execute(SQL)
                    Else
                        Call Loading_Fim(False)
                        Exit Sub
                    End If
                Case "Compras"
                    If dgv_Acessos_Compras.RowCount > 0 Then
                        For vContador = 0 To dgv_Acessos_Compras.RowCount - 1
                            SQL = SQL & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Compras.Rows(vContador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                        Next
                        CnBanco.Execute(SQL)
                    Else
                        Call Loading_Fim(False)
                        Exit Sub
                    End If
                ' The "Gerenciador Empresa" caption maps to dgv_Acessos_Gerenciador, so the tab
                ' text and the grid name differ here.
                Case "Gerenciador Empresa"
                    If dgv_Acessos_Gerenciador.RowCount > 0 Then
                        For vContador = 0 To dgv_Acessos_Gerenciador.RowCount - 1
                            SQL = SQL & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Gerenciador.Rows(vContador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                        Next
                        CnBanco.Execute(SQL)
                    Else
                        Call Loading_Fim(False)
                        Exit Sub
                    End If
                Case "Contabilidade"
                    If dgv_Acessos_Contabilidade.RowCount > 0 Then
                        For vContador = 0 To dgv_Acessos_Contabilidade.RowCount - 1
                            SQL = SQL & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Contabilidade.Rows(vContador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                        Next
                        CnBanco.Execute(SQL)
                    Else
                        Call Loading_Fim(False)
                        Exit Sub
                    End If
                Case "NF-e"
                    If dgv_Acessos_NFE.RowCount > 0 Then
                        For vContador = 0 To dgv_Acessos_NFE.RowCount - 1
                            SQL = SQL & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_NFE.Rows(vContador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                        Next
                        CnBanco.Execute(SQL)
                    Else
                        Call Loading_Fim(False)
                        Exit Sub
                    End If
                Case "Administração"
                    If dgv_Acessos_Administracao.RowCount > 0 Then
                        For vContador = 0 To dgv_Acessos_Administracao.RowCount - 1
                            SQL = SQL & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Administracao.Rows(vContador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                        Next
                        CnBanco.Execute(SQL)
                    Else
                        Call Loading_Fim(False)
                        Exit Sub
                    End If
                ' The "Arquivos" caption reads dgv_Acessos_Exportacao, not a grid named after the
                ' tab.
                Case "Arquivos"
                    If dgv_Acessos_Exportacao.RowCount > 0 Then
                        For vContador = 0 To dgv_Acessos_Exportacao.RowCount - 1
                            SQL = SQL & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Exportacao.Rows(vContador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                        Next
                        CnBanco.Execute(SQL)
                    Else
                        Call Loading_Fim(False)
                        Exit Sub
                    End If
                Case "CT-e"
                    If dgv_Acessos_CTE.RowCount > 0 Then
                        For vContador = 0 To dgv_Acessos_CTE.RowCount - 1
                            SQL = SQL & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_CTE.Rows(vContador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                        Next
                        CnBanco.Execute(SQL)
                    Else
                        Call Loading_Fim(False)
                        Exit Sub
                    End If
                ' The "Cereais" caption reads dgv_Acessos_Agricola.
                Case "Cereais"
                    If dgv_Acessos_Agricola.RowCount > 0 Then
                        For vContador = 0 To dgv_Acessos_Agricola.RowCount - 1
                            SQL = SQL & "UPDATE DBO.TBL_USUARIOS_PERMISSOES SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Agricola.Rows(vContador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & vbCrLf
                        Next
                        CnBanco.Execute(SQL)
                    Else
                        Call Loading_Fim(False)
                        Exit Sub
                    End If
            End Select

            ' This line runs after any Case finished its Execute, or when no Case matched.
            Call Loading_Fim(False)
            MsgBox("OPERAÇÃO REALIZADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            ' Pesquisar runs only after the user dismisses the success message.
            Call Pesquisar()

        Catch ex As Exception
            ' The error text is joined with the current method's name, found through reflection,
            ' and Me.Name is passed so Trata_Erros receives the form's name.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
