' Sets X_VISUALIZAR to 1 for every form listed in the grid of the selected access tab, for the
' group whose code is shown in frm_Usuarios_Grupo.lbl_Cod. The click handler picks the grid that
' matches the open tab's caption. It turns each grid row into an UPDATE on
' TBL_USUARIOS_GRUPO_PERMISSOES, keyed by the form code in the row's first cell, and sends the
' whole batch through CnBanco in a single Execute call. It then calls Pesquisar(True), and any
' exception is handed to Trata_Erros with the handler's name appended.
Imports ADODB
Imports System.Data.OleDb

Partial Public Class frm_Usuarios_Grupo_Acessos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the grid of the selected tab is affected, and the other tabs keep their X_VISUALIZAR
    ''' values. Clicking again only sets the same flags to 1 a second time.
    ''' </summary>
    Private Sub btn_Visualizar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Visualizar.Click
        Try

            Dim Contador As Integer = 0
            ' Holds one UPDATE per grid row, each ending in vbCrLf, so all statements reach the
            ' database as one command text. For example, rows with form codes 5 and 9 and group
            ' code 3 give two lines: "...CD_FORMULARIO = 5 AND CD_GRUPO = 3" and "...CD_FORMULARIO
            ' = 9 AND CD_GRUPO = 3".
            Dim Query As String = ""

            ' The match is on the tab page's caption text, so renaming a tab makes its Case
            ' unreachable. When no Case matches, nothing is executed, but Pesquisar(True) still
            ' runs.
            Select Case tab_Acessos.SelectedTab.Text

                Case "Ajuda"

                    ' An empty grid leaves the Sub before any statement is built, which also skips
                    ' the Pesquisar(True) call at the end.
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub

                    For Contador = 0 To dgv_Acessos_Ajuda.RowCount - 1

                        If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub

                        ' Column 0 must hold the form code and lbl_Cod must hold a numeric group
                        ' code. CLng throws on non-numeric text, which jumps to the Catch before
                        ' Execute, so no statement of the batch is sent.
                        Query = Query & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Ajuda.Rows(Contador).Cells(0).Value) &
                                   " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbCrLf

                    Next
                    ' Execute runs only after the loop has built every line, so the statements go
                    ' out together rather than one call per row.
                    CnBanco.Execute(Query)

                Case "Faturamento"

                    If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub

                    For Contador = 0 To dgv_Acessos_Faturamento.RowCount - 1

                        If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub

                        Query = Query & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Faturamento.Rows(Contador).Cells(0).Value) &
                                   " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbCrLf

                    Next
                    CnBanco.Execute(Query)

                Case "Financeiro"

                    If dgv_Acessos_Financeiro.RowCount <= 0 Then Exit Sub

                    For Contador = 0 To dgv_Acessos_Financeiro.RowCount - 1

                        Query = Query & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Financeiro.Rows(Contador).Cells(0).Value) &
                                   " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbCrLf

                    Next
                    CnBanco.Execute(Query)

                Case "Estoque"

                    If dgv_Acessos_Estoque.RowCount <= 0 Then Exit Sub

                    For Contador = 0 To dgv_Acessos_Estoque.RowCount - 1

                        Query = Query & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Estoque.Rows(Contador).Cells(0).Value) &
                                   " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbCrLf

                    Next
                    CnBanco.Execute(Query)

                Case "Compras"

                    If dgv_Acessos_Compras.RowCount <= 0 Then Exit Sub

                    For Contador = 0 To dgv_Acessos_Compras.RowCount - 1

                        Query = Query & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Compras.Rows(Contador).Cells(0).Value) &
                                   " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbCrLf

                    Next
                    CnBanco.Execute(Query)

                Case "Gerenciador Empresa"

                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then Exit Sub

                    For Contador = 0 To dgv_Acessos_Gerenciador.RowCount - 1

                        Query = Query & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Gerenciador.Rows(Contador).Cells(0).Value) &
                                   " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbCrLf

                    Next
                    CnBanco.Execute(Query)

                Case "Contabilidade"

                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then Exit Sub

                    For Contador = 0 To dgv_Acessos_Contabilidade.RowCount - 1

                        Query = Query & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Contabilidade.Rows(Contador).Cells(0).Value) &
                                   " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbCrLf

                    Next
                    CnBanco.Execute(Query)

                Case "NF-e"

                    If dgv_Acessos_NFE.RowCount <= 0 Then Exit Sub

                    For Contador = 0 To dgv_Acessos_NFE.RowCount - 1

                        Query = Query & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_NFE.Rows(Contador).Cells(0).Value) &
                                   " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbCrLf

                    Next
                    CnBanco.Execute(Query)

                Case "Administração"

                    If dgv_Acessos_Administracao.RowCount <= 0 Then Exit Sub

                    For Contador = 0 To dgv_Acessos_Administracao.RowCount - 1

                        Query = Query & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Administracao.Rows(Contador).Cells(0).Value) &
                                   " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbCrLf

                    Next
                    CnBanco.Execute(Query)

                ' The "Arquivos" tab takes its form codes from dgv_Acessos_Exportacao rather than
                ' from a grid named after the tab.
                Case "Arquivos"

                    If dgv_Acessos_Exportacao.RowCount <= 0 Then Exit Sub

                    For Contador = 0 To dgv_Acessos_Exportacao.RowCount - 1

                        Query = Query & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Exportacao.Rows(Contador).Cells(0).Value) &
                                   " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbCrLf

                    Next
                    CnBanco.Execute(Query)

                Case "CT-e"

                    If dgv_Acessos_CTE.RowCount <= 0 Then Exit Sub

                    For Contador = 0 To dgv_Acessos_CTE.RowCount - 1

                        Query = Query & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_CTE.Rows(Contador).Cells(0).Value) &
                                   " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbCrLf

                    Next
                    CnBanco.Execute(Query)

                ' Likewise, the "Cereais" tab reads its form codes from dgv_Acessos_Agricola.
                Case "Cereais"

                    If dgv_Acessos_Agricola.RowCount <= 0 Then Exit Sub

                    For Contador = 0 To dgv_Acessos_Agricola.RowCount - 1

                        Query = Query & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Agricola.Rows(Contador).Cells(0).Value) &
                                   " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbCrLf

                    Next
                    CnBanco.Execute(Query)

            End Select

            ' Reached after whichever branch ran, and also when no Case matched. An empty grid's
            ' Exit Sub or any exception raised above skips this call.
            Pesquisar(True)

        Catch ex As Exception

            ' The text passed on is the exception message plus a line naming this handler through
            ' reflection, together with the form's Name. The exception is not rethrown, so the
            ' click simply ends after reporting.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub


End Class
