' Grants access to every form listed on the currently selected permissions tab for the user group
' whose code is shown on frm_Usuarios_Grupo. The handler reads the form codes from the first
' column of that tab's grid and builds one UPDATE per row setting X_ACESSO to 1. It then sends all
' of them to the database through ConexaoBd.CnBanco in a single Execute call. Afterwards it calls
' Pesquisar(True), and any exception is passed to Trata_Erros.
Imports ADODB
Partial Public Class frm_Usuarios_Grupo_Acessos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sql starts empty on each click, so a batch holds statements for one tab only. The group code
    ''' is read again from frm_Usuarios_Grupo.lbl_Cod for every row, so that form must hold a
    ''' numeric code while this one is in use.
    ''' </summary>
    Private Sub btn_Acesso_Click(sender As Object, e As EventArgs) Handles btn_Acesso.Click
        Try
            Dim Cont As Integer = 0
            Dim Sql As String = ""
            ' The branch is chosen by the tab's caption text, so renaming a tab without changing
            ' its Case leaves the button doing nothing for that tab. An unmatched caption falls
            ' through with no update, and Pesquisar still runs.
            Select Case tab_Acessos.SelectedTab.Text
                Case "Ajuda"
                    ' With an empty grid the handler leaves at once, so Pesquisar is not called in
                    ' that case.
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub
                    For Cont = 0 To dgv_Acessos_Ajuda.RowCount - 1
                        If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub
                        ' Cells(0) must hold the form code. For example, rows with codes 5, 8 and
                        ' 12 in group 2 produce three lines such as "UPDATE ... WHERE
                        ' CD_FORMULARIO = 5 AND CD_GRUPO = 2", each ended by vbNewLine.
                        Sql &= "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Ajuda.Rows(Cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next
                    ' Execute runs only after the loop has finished. If CLng fails on any row,
                    ' control jumps to the Catch before this call, and none of that tab's rows are
                    ' updated.
                    ConexaoBd.CnBanco.Execute(Sql)

                Case "Faturamento"
                    If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub
                    For Cont = 0 To dgv_Acessos_Faturamento.RowCount - 1
                        If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub
                        Sql &= "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Faturamento.Rows(Cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)

                Case "Financeiro"
                    If dgv_Acessos_Financeiro.RowCount <= 0 Then Exit Sub
                    For Cont = 0 To dgv_Acessos_Financeiro.RowCount - 1
                        Sql &= "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Financeiro.Rows(Cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)

                Case "Estoque"
                    If dgv_Acessos_Estoque.RowCount <= 0 Then Exit Sub
                    For Cont = 0 To dgv_Acessos_Estoque.RowCount - 1
                        Sql &= "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Estoque.Rows(Cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)

                Case "Compras"
                    If dgv_Acessos_Compras.RowCount <= 0 Then Exit Sub
                    For Cont = 0 To dgv_Acessos_Compras.RowCount - 1
                        Sql &= "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Compras.Rows(Cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)

                Case "Gerenciador Empresa"
                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then Exit Sub
                    For Cont = 0 To dgv_Acessos_Gerenciador.RowCount - 1
                        Sql &= "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Gerenciador.Rows(Cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)

                Case "Contabilidade"
                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then Exit Sub
                    For Cont = 0 To dgv_Acessos_Contabilidade.RowCount - 1
                        Sql &= "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Contabilidade.Rows(Cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)

                Case "NF-e"
                    If dgv_Acessos_NFE.RowCount <= 0 Then Exit Sub
                    For Cont = 0 To dgv_Acessos_NFE.RowCount - 1
                        Sql &= "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_NFE.Rows(Cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)

                Case "Administração"
                    If dgv_Acessos_Administracao.RowCount <= 0 Then Exit Sub
                    For Cont = 0 To dgv_Acessos_Administracao.RowCount - 1
                        Sql &= "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Administracao.Rows(Cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)

                ' The "Arquivos" tab still reads from dgv_Acessos_Exportacao, so that grid's name
                ' no longer matches the caption.
                Case "Arquivos" 'Antigo Exportacao
                    If dgv_Acessos_Exportacao.RowCount <= 0 Then Exit Sub
                    For Cont = 0 To dgv_Acessos_Exportacao.RowCount - 1
                        Sql &= "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Exportacao.Rows(Cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)

                Case "CT-e"
                    If dgv_Acessos_CTE.RowCount <= 0 Then Exit Sub
                    For Cont = 0 To dgv_Acessos_CTE.RowCount - 1
                        Sql &= "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_CTE.Rows(Cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)

                ' The "Cereais" tab reads from dgv_Acessos_Agricola, so the caption and the grid
                ' name differ here as well.
                Case "Cereais"
                    If dgv_Acessos_Agricola.RowCount <= 0 Then Exit Sub
                    For Cont = 0 To dgv_Acessos_Agricola.RowCount - 1
                        Sql &= "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Agricola.Rows(Cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine
                    Next
                    ConexaoBd.CnBanco.Execute(Sql)

            End Select
            ' Runs after any Select branch that finishes its Execute, including the case where no
            ' tab matched. Errors raised inside Pesquisar are also caught below.
            Call Pesquisar(True)
        Catch ex As Exception
            ' The reported text adds the handler's name, read through reflection, to the exception
            ' message. The form name is passed along so the error can be traced to this screen.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
