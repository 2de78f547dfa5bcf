' Sets X_OCULTA_PESQUISA to 1 in TBL_USUARIOS_PERMISSOES_FILIAIS for each form listed in the grid
' of the currently selected access tab, for one user at one company and branch. The click handler
' first asks for confirmation. It then picks the grid by the selected tab's caption, builds one
' UPDATE statement per grid row, and sends them together in a single CnBanco.Execute call. The
' user code is read from the lbl_Cod label on frm_Usuarios, and the company and branch come from
' txt_Empresa_Permissao and txt_Filial_Permissao, so all three must hold numeric text before the
' click. After a completed run a success message is shown and Pesquisar is called.
Partial Public Class frm_Usuarios_Acessos_Filiais
    Inherits System.Windows.Forms.Form

#Region "Botões"

    Private Sub btn_Oculta_Pesquisa_Click(sender As Object, e As EventArgs) Handles btn_Oculta_Pesquisa.Click

        Try

            ' vbDefaultButton2 makes No the default button, so pressing Enter declines. Answering
            ' No leaves before Loading_Inicia is called, so there is no loading state to close on
            ' this path.
            If MsgBox("CONFIRMA OPERAÇÃO?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            ' Loading_Inicia(False) is paired with Loading_Fim(False), which the empty-grid exits
            ' and the code after End Select call.
            Call Loading_Inicia(False)

            Dim _Contador As Integer = 0
            ' Local to the click, so each run starts with an empty batch. If the caption matches
            ' no Case, the string stays empty and no Execute call is made.
            Dim _String_SQL As String = ""

            ' Dispatch is by the tab's visible caption text, not by the tab object. A caption that
            ' matches none of the Case strings skips every branch, and the code after End Select
            ' still closes the loading state, shows the message and calls Pesquisar.
            Select Case tab_Acessos.SelectedTab.Text

                ' AJUDA
                Case "Ajuda"
                    ' An empty grid ends the click after Loading_Fim. No Execute call is made with
                    ' an empty string, and neither the success message nor Pesquisar runs.
                    If Not dgv_Acessos_Ajuda.RowCount > 0 Then
                        Call Loading_Fim(False)
                        Exit Sub
                    End If

                    ' Every statement is collected before Execute runs. If CLng throws on any row,
                    ' for example on an empty or non-numeric cell in column 0, control jumps to
                    ' the Catch block and nothing from this batch reaches the database.
                    For _Contador = 0 To dgv_Acessos_Ajuda.RowCount - 1
                        If Not dgv_Acessos_Ajuda.RowCount > 0 Then
                            Exit Sub
                        End If

                        ' Worked example: user 5, company 1, branch 2, and rows with form codes 10
                        ' and 20 give two statements. Each reads "... WHERE CD_FORMULARIO = 10
                        ' (then 20) AND CD_CODUSUARIO = 5 AND (CD_EMPRESA = 1) AND (CD_FILIAL =
                        ' 2)" and ends with vbNewLine, and both go to the database in one Execute
                        ' call. The user, company and branch values are converted again on every
                        ' row, so a non-numeric value in any of them fails on the first row.
                        _String_SQL += "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_OCULTA_PESQUISA = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Ajuda.Rows(_Contador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ' EXECUTA UPADATE
                    CnBanco.Execute(_String_SQL)
                    Exit Select

                    ' FATURAMENTO
                Case "Faturamento"
                    If Not dgv_Acessos_Faturamento.RowCount > 0 Then
                        Call Loading_Fim(False)
                        Exit Sub
                    End If

                    For _Contador = 0 To dgv_Acessos_Faturamento.RowCount - 1
                        If Not dgv_Acessos_Faturamento.RowCount > 0 Then
                            Exit Sub
                        End If

                        _String_SQL += "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_OCULTA_PESQUISA = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Faturamento.Rows(_Contador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ' EXECUTA UPADATE
                    CnBanco.Execute(_String_SQL)
                    Exit Select

                    ' Financeiro
                Case "Financeiro"
                    ' This branch and the ones after it follow the same steps as Ajuda and
                    ' Faturamento: an empty-grid exit, one UPDATE per row keyed by column 0, then
                    ' a single Execute.
                    If Not dgv_Acessos_Financeiro.RowCount > 0 Then
                        Call Loading_Fim(False)
                        Exit Sub
                    End If

                    For _Contador = 0 To dgv_Acessos_Financeiro.RowCount - 1

                        _String_SQL += "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_OCULTA_PESQUISA = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Financeiro.Rows(_Contador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ' EXECUTA UPADATE
                    CnBanco.Execute(_String_SQL)
                    Exit Select

                    ' Estoque
                Case "Estoque"

                    If Not dgv_Acessos_Estoque.RowCount > 0 Then
                        Call Loading_Fim(False)
                        Exit Sub
                    End If

                    For _Contador = 0 To dgv_Acessos_Estoque.RowCount - 1

                        _String_SQL += "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_OCULTA_PESQUISA = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Estoque.Rows(_Contador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ' EXECUTA UPADATE
                    CnBanco.Execute(_String_SQL)
                    Exit Select

                    ' Compras
                Case "Compras"

                    If Not dgv_Acessos_Compras.RowCount > 0 Then
                        Call Loading_Fim(False)
                        Exit Sub
                    End If

                    For _Contador = 0 To dgv_Acessos_Compras.RowCount - 1

                        _String_SQL += "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_OCULTA_PESQUISA = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Compras.Rows(_Contador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ' EXECUTA UPADATE
                    CnBanco.Execute(_String_SQL)
                    Exit Select

                    ' Gerenciador
                Case "Gerenciador Empresa"

                    ' The caption must read "Gerenciador Empresa" in full, including the space,
                    ' while the rows come from dgv_Acessos_Gerenciador.
                    If Not dgv_Acessos_Gerenciador.RowCount > 0 Then
                        Call Loading_Fim(False)
                        Exit Sub
                    End If

                    For _Contador = 0 To dgv_Acessos_Gerenciador.RowCount - 1

                        _String_SQL += "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_OCULTA_PESQUISA = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Gerenciador.Rows(_Contador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ' EXECUTA UPADATE
                    CnBanco.Execute(_String_SQL)
                    Exit Select

                    ' CONTABILIDADE
                Case "Contabilidade"

                    If Not dgv_Acessos_Contabilidade.RowCount > 0 Then
                        Call Loading_Fim(False)
                        Exit Sub
                    End If

                    For _Contador = 0 To dgv_Acessos_Contabilidade.RowCount - 1

                        _String_SQL += "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_OCULTA_PESQUISA = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Contabilidade.Rows(_Contador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ' EXECUTA UPADATE
                    CnBanco.Execute(_String_SQL)
                    Exit Select

                    ' NFE
                Case "NF-e"

                    If Not dgv_Acessos_NFE.RowCount > 0 Then
                        Call Loading_Fim(False)
                        Exit Sub
                    End If

                    For _Contador = 0 To dgv_Acessos_NFE.RowCount - 1

                        _String_SQL += "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_OCULTA_PESQUISA = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_NFE.Rows(_Contador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ' EXECUTA UPADATE
                    CnBanco.Execute(_String_SQL)
                    Exit Select

                    ' ADMIN
                Case "Administração"

                    If Not dgv_Acessos_Administracao.RowCount > 0 Then
                        Call Loading_Fim(False)
                        Exit Sub
                    End If

                    For _Contador = 0 To dgv_Acessos_Administracao.RowCount - 1

                        _String_SQL += "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_OCULTA_PESQUISA = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Administracao.Rows(_Contador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ' EXECUTA UPADATE
                    CnBanco.Execute(_String_SQL)
                    Exit Select

                    ' Arquivos
                Case "Arquivos"

                    ' The "Arquivos" tab is served by dgv_Acessos_Exportacao, so the grid and the
                    ' tab caption do not share a name.
                    If Not dgv_Acessos_Exportacao.RowCount > 0 Then
                        Call Loading_Fim(False)
                        Exit Sub
                    End If

                    For _Contador = 0 To dgv_Acessos_Exportacao.RowCount - 1

                        _String_SQL += "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_OCULTA_PESQUISA = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Exportacao.Rows(_Contador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ' EXECUTA UPADATE
                    CnBanco.Execute(_String_SQL)
                    Exit Select

                    ' CT-e
                Case "CT-e"

                    If Not dgv_Acessos_CTE.RowCount > 0 Then
                        Call Loading_Fim(False)
                        Exit Sub
                    End If

                    For _Contador = 0 To dgv_Acessos_CTE.RowCount - 1

                        _String_SQL += "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_OCULTA_PESQUISA = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_CTE.Rows(_Contador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ' EXECUTA UPADATE
                    CnBanco.Execute(_String_SQL)
                    Exit Select

                    ' Agrícola
                Case "Cereais"

                    ' The "Cereais" tab reads its form codes from dgv_Acessos_Agricola.
                    If Not dgv_Acessos_Agricola.RowCount > 0 Then
                        Call Loading_Fim(False)
                        Exit Sub
                    End If

                    For _Contador = 0 To dgv_Acessos_Agricola.RowCount - 1

                        _String_SQL += "UPDATE DBO.TBL_USUARIOS_PERMISSOES_FILIAIS SET X_OCULTA_PESQUISA = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Agricola.Rows(_Contador).Cells(0).Value) & " AND CD_CODUSUARIO = " & CLng(frm_Usuarios.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ' EXECUTA UPADATE
                    CnBanco.Execute(_String_SQL)
                    Exit Select

            End Select

            ' Reached after the selected branch's Execute returns, or directly when no Case
            ' matched.
            Call Loading_Fim(False)

            ' Skipped whenever an exception is raised, because control goes straight to the Catch
            ' block.
            MsgBox("OPERAÇÃO REALIZADA COM SUCESSO!", vbInformation, My.Application.Info.Title)

            ' MsgBox is modal, so Pesquisar runs only after the user dismisses the success
            ' message.
            Pesquisar()

        Catch ex As Exception
            ' Any exception from the CLng conversions, from reading grid cells, or from Execute
            ' lands here. The reported text joins the exception message with the current method
            ' name, found through reflection, and passes the form name. The sub then ends without
            ' the success message or Pesquisar.
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
