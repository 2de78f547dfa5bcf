' Handles a button on a permissions form. For the selected tab, it sets X_OCULTA_PESQUISA to 1 in
' TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS for every form code listed in that tab's grid. Each update
' is keyed by the row's first cell, the group code shown on frm_Usuarios_Grupo, and the company
' and branch codes typed into this form's two permission text boxes. All statements for a tab are
' built into one newline-separated string and sent through a single ConexaoBd.CnBanco.Execute
' call, after which Pesquisar(True) is called. Errors anywhere go to Procedures.Trata_Erros.
Partial Public Class frm_Usuarios_Grupo_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each of the twelve Case branches repeats the same pattern against a different grid, so any
    ''' change to the WHERE clause or to the flag value must be made in all of them.
    ''' </summary>
    Private Sub btn_Oculta_Pesquisa_Click(sender As System.Object, e As System.EventArgs) Handles btn_Oculta_Pesquisa.Click
        Try
            ' This loop counter is shared by every branch, and each For resets it to 0.
            Dim i As Integer = 0
            ' One UPDATE is added here per grid row. For example, with rows holding form codes 10
            ' and 11, group 3, company 1 and branch 2, it ends as two statements, the first being
            ' UPDATE ... WHERE CD_FORMULARIO = 10 AND CD_GRUPO = 3 AND (CD_EMPRESA = 1) AND
            ' (CD_FILIAL = 2), each followed by a line break.
            Dim vSQL As String = ""

            ' The branch is chosen by the literal caption of the selected tab, so renaming a tab's
            ' text without changing its Case makes the click match nothing. There is no Case Else,
            ' so an unmatched caption runs no update but still reaches Pesquisar(True).
            Select Case Me.tab_Acessos.SelectedTab.Text

                ' Cell 0 of each row is read as the form code. The group, company and branch parts
                ' come from controls that are the same for every row, so all statements in one
                ' click share those three values.
                Case Is = "Ajuda"

                    ' An empty grid leaves the handler at once, skipping both the database call
                    ' and Pesquisar(True).
                    If Me.dgv_Acessos_Ajuda.RowCount > 0 Then
                        For i = 0 To Me.dgv_Acessos_Ajuda.RowCount - 1
                            If Me.dgv_Acessos_Ajuda.RowCount > 0 Then
                                ' CLng is applied to the cell value and to all three key texts on
                                ' every row. If any of them cannot be converted, the exception
                                ' jumps to the Catch before Execute is reached, so no statement of
                                ' the batch is sent.
                                vSQL += "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS " & _
                                        "SET X_OCULTA_PESQUISA = 1 " & _
                                        "WHERE CD_FORMULARIO = " & CLng(Me.dgv_Acessos_Ajuda.Rows(i).Cells(0).Value) & _
                                        " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & _
                                        " AND (CD_EMPRESA = " & CLng(Me.txt_Empresa_Permissao.Text) & _
                                        ") AND (CD_FILIAL = " & CLng(Me.txt_Filial_Permissao.Text) & _
                                        ")" & vbNewLine
                            Else
                                Exit Sub
                            End If
                        Next

                        ' The accumulated batch goes to the database in one call, only after every
                        ' row has been appended.
                        ConexaoBd.CnBanco.Execute(vSQL)

                    Else
                        Exit Sub
                    End If

                ' This branch works like the Ajuda branch, including the inner row-count check,
                ' but reads dgv_Acessos_Faturamento.
                Case Is = "Faturamento"

                    If Me.dgv_Acessos_Faturamento.RowCount > 0 Then
                        For i = 0 To Me.dgv_Acessos_Faturamento.RowCount - 1
                            If Me.dgv_Acessos_Faturamento.RowCount > 0 Then
                                vSQL += "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS " & _
                                        "SET X_OCULTA_PESQUISA = 1 " & _
                                        "WHERE CD_FORMULARIO = " & CLng(Me.dgv_Acessos_Faturamento.Rows(i).Cells(0).Value) & _
                                        " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & _
                                        " AND (CD_EMPRESA = " & CLng(Me.txt_Empresa_Permissao.Text) & _
                                        ") AND (CD_FILIAL = " & CLng(Me.txt_Filial_Permissao.Text) & _
                                        ")" & vbNewLine
                            Else
                                Exit Sub
                            End If
                        Next

                        ConexaoBd.CnBanco.Execute(vSQL)

                    Else
                        Exit Sub
                    End If

                ' From here on, the branches rely only on the outer row-count check, which already
                ' guarantees at least one row before the loop starts.
                Case Is = "Financeiro"

                    If Me.dgv_Acessos_Financeiro.RowCount > 0 Then
                        For i = 0 To Me.dgv_Acessos_Financeiro.RowCount - 1
                            ' Each row adds one statement keyed by its column 0 value. Duplicate
                            ' form codes in the grid produce duplicate UPDATEs that set the same
                            ' flag again.
                            vSQL += "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS " & _
                                    "SET X_OCULTA_PESQUISA = 1 " & _
                                    "WHERE CD_FORMULARIO = " & CLng(Me.dgv_Acessos_Financeiro.Rows(i).Cells(0).Value) & _
                                    " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & _
                                    " AND (CD_EMPRESA = " & CLng(Me.txt_Empresa_Permissao.Text) & _
                                    ") AND (CD_FILIAL = " & CLng(Me.txt_Filial_Permissao.Text) & _
                                    ")" & vbNewLine
                        Next

                        ConexaoBd.CnBanco.Execute(vSQL)

                    Else
                        Exit Sub
                    End If

                Case Is = "Estoque"

                    If Me.dgv_Acessos_Estoque.RowCount > 0 Then
                        For i = 0 To Me.dgv_Acessos_Estoque.RowCount - 1
                            vSQL += "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS " & _
                                    "SET X_OCULTA_PESQUISA = 1 " & _
                                    "WHERE CD_FORMULARIO = " & CLng(Me.dgv_Acessos_Estoque.Rows(i).Cells(0).Value) & _
                                    " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & _
                                    " AND (CD_EMPRESA = " & CLng(Me.txt_Empresa_Permissao.Text) & _
                                    ") AND (CD_FILIAL = " & CLng(Me.txt_Filial_Permissao.Text) & _
                                    ")" & vbNewLine
                        Next

                        ConexaoBd.CnBanco.Execute(vSQL)

                    Else
                        Exit Sub
                    End If

                Case Is = "Compras"

                    If Me.dgv_Acessos_Compras.RowCount > 0 Then
                        For i = 0 To Me.dgv_Acessos_Compras.RowCount - 1
                            vSQL += "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS " & _
                                    "SET X_OCULTA_PESQUISA = 1 " & _
                                    "WHERE CD_FORMULARIO = " & CLng(Me.dgv_Acessos_Compras.Rows(i).Cells(0).Value) & _
                                    " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & _
                                    " AND (CD_EMPRESA = " & CLng(Me.txt_Empresa_Permissao.Text) & _
                                    ") AND (CD_FILIAL = " & CLng(Me.txt_Filial_Permissao.Text) & _
                                    ")" & vbNewLine
                        Next

                        ConexaoBd.CnBanco.Execute(vSQL)

                    Else
                        Exit Sub
                    End If

                ' The tab caption differs from the grid name here: Gerenciador Empresa reads
                ' dgv_Acessos_Gerenciador.
                Case Is = "Gerenciador Empresa"

                    If Me.dgv_Acessos_Gerenciador.RowCount > 0 Then
                        For i = 0 To Me.dgv_Acessos_Gerenciador.RowCount - 1
                            vSQL += "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS " & _
                                    "SET X_OCULTA_PESQUISA = 1 " & _
                                    "WHERE CD_FORMULARIO = " & CLng(Me.dgv_Acessos_Gerenciador.Rows(i).Cells(0).Value) & _
                                    " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & _
                                    " AND (CD_EMPRESA = " & CLng(Me.txt_Empresa_Permissao.Text) & _
                                    ") AND (CD_FILIAL = " & CLng(Me.txt_Filial_Permissao.Text) & _
                                    ")" & vbNewLine
                        Next

                        ConexaoBd.CnBanco.Execute(vSQL)

                    Else
                        Exit Sub
                    End If

                Case Is = "Contabilidade"

                    If Me.dgv_Acessos_Contabilidade.RowCount > 0 Then
                        For i = 0 To Me.dgv_Acessos_Contabilidade.RowCount - 1
                            vSQL += "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS " & _
                                    "SET X_OCULTA_PESQUISA = 1 " & _
                                    "WHERE CD_FORMULARIO = " & CLng(Me.dgv_Acessos_Contabilidade.Rows(i).Cells(0).Value) & _
                                    " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & _
                                    " AND (CD_EMPRESA = " & CLng(Me.txt_Empresa_Permissao.Text) & _
                                    ") AND (CD_FILIAL = " & CLng(Me.txt_Filial_Permissao.Text) & _
                                    ")" & vbNewLine
                        Next

                        ConexaoBd.CnBanco.Execute(vSQL)

                    Else
                        Exit Sub
                    End If

                ' The caption is compared with its hyphen exactly as written, and the same applies
                ' to CT-e below.
                Case Is = "NF-e"

                    If Me.dgv_Acessos_NFE.RowCount > 0 Then
                        For i = 0 To Me.dgv_Acessos_NFE.RowCount - 1
                            vSQL += "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS " & _
                                    "SET X_OCULTA_PESQUISA = 1 " & _
                                    "WHERE CD_FORMULARIO = " & CLng(Me.dgv_Acessos_NFE.Rows(i).Cells(0).Value) & _
                                    " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & _
                                    " AND (CD_EMPRESA = " & CLng(Me.txt_Empresa_Permissao.Text) & _
                                    ") AND (CD_FILIAL = " & CLng(Me.txt_Filial_Permissao.Text) & _
                                    ")" & vbNewLine
                        Next

                        ConexaoBd.CnBanco.Execute(vSQL)

                    Else
                        Exit Sub
                    End If

                ' The Case text includes accented characters, so it must match the tab caption
                ' exactly, accents included.
                Case Is = "Administração"

                    If Me.dgv_Acessos_Administracao.RowCount > 0 Then
                        For i = 0 To Me.dgv_Acessos_Administracao.RowCount - 1
                            vSQL += "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS " & _
                                    "SET X_OCULTA_PESQUISA = 1 " & _
                                    "WHERE CD_FORMULARIO = " & CLng(Me.dgv_Acessos_Administracao.Rows(i).Cells(0).Value) & _
                                    " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & _
                                    " AND (CD_EMPRESA = " & CLng(Me.txt_Empresa_Permissao.Text) & _
                                    ") AND (CD_FILIAL = " & CLng(Me.txt_Filial_Permissao.Text) & _
                                    ")" & vbNewLine
                        Next

                        ConexaoBd.CnBanco.Execute(vSQL)

                    Else
                        Exit Sub
                    End If

                ' Arquivos reads dgv_Acessos_Exportacao, another case where caption and grid name
                ' differ.
                Case Is = "Arquivos"

                    If Me.dgv_Acessos_Exportacao.RowCount > 0 Then
                        For i = 0 To Me.dgv_Acessos_Exportacao.RowCount - 1
                            vSQL += "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS " & _
                                    "SET X_OCULTA_PESQUISA = 1 " & _
                                    "WHERE CD_FORMULARIO = " & CLng(Me.dgv_Acessos_Exportacao.Rows(i).Cells(0).Value) & _
                                    " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & _
                                    " AND (CD_EMPRESA = " & CLng(Me.txt_Empresa_Permissao.Text) & _
                                    ") AND (CD_FILIAL = " & CLng(Me.txt_Filial_Permissao.Text) & _
                                    ")" & vbNewLine
                        Next

                        ConexaoBd.CnBanco.Execute(vSQL)

                    Else
                        Exit Sub
                    End If

                Case Is = "CT-e"

                    If Me.dgv_Acessos_CTE.RowCount > 0 Then
                        For i = 0 To Me.dgv_Acessos_CTE.RowCount - 1
                            vSQL += "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS " & _
                                    "SET X_OCULTA_PESQUISA = 1 " & _
                                    "WHERE CD_FORMULARIO = " & CLng(Me.dgv_Acessos_CTE.Rows(i).Cells(0).Value) & _
                                    " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & _
                                    " AND (CD_EMPRESA = " & CLng(Me.txt_Empresa_Permissao.Text) & _
                                    ") AND (CD_FILIAL = " & CLng(Me.txt_Filial_Permissao.Text) & _
                                    ")" & vbNewLine
                        Next

                        ConexaoBd.CnBanco.Execute(vSQL)

                    Else
                        Exit Sub
                    End If

                ' Cereais maps to dgv_Acessos_Agricola.
                Case Is = "Cereais"

                    If Me.dgv_Acessos_Agricola.RowCount > 0 Then
                        For i = 0 To Me.dgv_Acessos_Agricola.RowCount - 1
                            vSQL += "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS " & _
                                    "SET X_OCULTA_PESQUISA = 1 " & _
                                    "WHERE CD_FORMULARIO = " & CLng(Me.dgv_Acessos_Agricola.Rows(i).Cells(0).Value) & _
                                    " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & _
                                    " AND (CD_EMPRESA = " & CLng(Me.txt_Empresa_Permissao.Text) & _
                                    ") AND (CD_FILIAL = " & CLng(Me.txt_Filial_Permissao.Text) & _
                                    ")" & vbNewLine
                        Next

                        ' As in every branch, the statements run once after the loop, and the
                        ' handler then falls through to Pesquisar(True).
                        ConexaoBd.CnBanco.Execute(vSQL)

                    Else
                        Exit Sub
                    End If

            End Select

            ' This call is reached only when a matched tab's batch ran or no Case matched, because
            ' every empty-grid path has already returned.
            Call Pesquisar(True)

        Catch ex As Exception
            ' The message passed on carries the exception text plus this handler's own name,
            ' obtained through reflection, while Me.Name identifies the form.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
