' Turns on the view permission for every form listed in the grid of the currently selected tab. It
' applies this to the group whose code is shown in frm_Usuarios_Grupo and the company and branch
' typed into the permission boxes. The handler builds one text batch of UPDATE statements, one per
' grid row, and sends it to CnBanco in a single Execute call. It then calls Pesquisar(True), and
' any exception is passed to Trata_Erros.
Imports System.Windows.Forms
Imports ADODB
Imports Mivorio.Empresarial

Partial Public Class frm_Usuarios_Grupo_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    '----------------------------------------------------------------------------------------------------------------------------
    ' EVENTOS BOTÕES PARA TODOS OS ACESSOS NAS RESPECTIVAS FILIAIS
    '----------------------------------------------------------------------------------------------------------------------------
    Private Sub btn_Visualizar_Click(sender As Object, e As EventArgs) Handles btn_Visualizar.Click
        ' Conversion failures land in the Catch, such as CLng on empty or non-numeric company,
        ' branch or group text. Statements run only after the loop ends, so a failure while
        ' building sends nothing.
        Try

            Dim I As Integer = 0
            ' Starts empty and grows by one statement per grid row, each ending in vbNewLine, so
            ' the whole tab is sent in one call.
            Dim Sql As String = ""

            ' The branch is chosen by the tab's caption text, so a renamed tab must also change
            ' its Case string. With no matching caption, nothing is executed but Pesquisar still
            ' runs.
            Select Case tab_Acessos.SelectedTab.Text

                Case "Ajuda"

                    ' An empty grid leaves the whole Sub here, so Pesquisar is not called in that
                    ' case.
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub
                    For I = 0 To dgv_Acessos_Ajuda.RowCount - 1
                        If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub

                        ' Cells(0) must hold the form code. For example, a code of 15, group 3,
                        ' company 1 and branch 2 gives "... WHERE CD_FORMULARIO = 15 AND CD_GRUPO
                        ' = 3 AND (CD_EMPRESA = 1) AND (CD_FILIAL = 2)". Only existing permission
                        ' rows are changed, and no rows are inserted.
                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Ajuda.Rows(I).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine

                    Next
                    ' Runs the accumulated batch once. The other tabs repeat this same
                    ' build-then-execute pattern with their own grid.
                    CnBanco.Execute(Sql)

                ' Uses the same statement as Ajuda, including the repeated row-count guard inside
                ' the loop.
                Case "Faturamento"
                    If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub
                    For I = 0 To dgv_Acessos_Faturamento.RowCount - 1
                        If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub

                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Faturamento.Rows(I).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine

                    Next
                    CnBanco.Execute(Sql)

                ' From this tab onward, the loop has no inner guard, and only the check before the
                ' loop applies.
                Case "Financeiro"
                    If dgv_Acessos_Financeiro.RowCount <= 0 Then Exit Sub
                    For I = 0 To dgv_Acessos_Financeiro.RowCount - 1
                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Financeiro.Rows(I).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(Sql)

                Case "Estoque"
                    If dgv_Acessos_Estoque.RowCount <= 0 Then Exit Sub
                    For I = 0 To dgv_Acessos_Estoque.RowCount - 1
                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Estoque.Rows(I).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(Sql)

                Case "Compras"

                    If dgv_Acessos_Compras.RowCount <= 0 Then Exit Sub
                    For I = 0 To dgv_Acessos_Compras.RowCount - 1
                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Compras.Rows(I).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(Sql)

                ' The "Gerenciador Empresa" caption reads dgv_Acessos_Gerenciador.
                Case "Gerenciador Empresa"

                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then Exit Sub
                    For I = 0 To dgv_Acessos_Gerenciador.RowCount - 1
                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Gerenciador.Rows(I).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(Sql)

                Case "Contabilidade"

                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then Exit Sub
                    For I = 0 To dgv_Acessos_Contabilidade.RowCount - 1
                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Contabilidade.Rows(I).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(Sql)

                Case "NF-e"

                    If dgv_Acessos_NFE.RowCount <= 0 Then Exit Sub
                    For I = 0 To dgv_Acessos_NFE.RowCount - 1
                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_NFE.Rows(I).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(Sql)

                Case "Administração"

                    If dgv_Acessos_Administracao.RowCount <= 0 Then Exit Sub
                    For I = 0 To dgv_Acessos_Administracao.RowCount - 1
                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Administracao.Rows(I).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(Sql)

                ' The "Arquivos" caption reads dgv_Acessos_Exportacao, so the caption and grid
                ' names differ here.
                Case "Arquivos"

                    If dgv_Acessos_Exportacao.RowCount <= 0 Then Exit Sub
                    For I = 0 To dgv_Acessos_Exportacao.RowCount - 1
                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Exportacao.Rows(I).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(Sql)

                ' The "CT-e" caption reads dgv_Acessos_CTE. The company and branch boxes are
                ' re-read for every row, like the other tabs.
                Case "CT-e"

                    If dgv_Acessos_CTE.RowCount <= 0 Then Exit Sub
                    For I = 0 To dgv_Acessos_CTE.RowCount - 1
                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_CTE.Rows(I).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(Sql)

                ' The "Cereais" caption reads dgv_Acessos_Agricola.
                Case "Cereais"

                    If dgv_Acessos_Agricola.RowCount <= 0 Then Exit Sub
                    For I = 0 To dgv_Acessos_Agricola.RowCount - 1
                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_VISUALIZAR = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Agricola.Rows(I).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    ' Ends the last branch. If any statement fails on the server, the exception
                    ' skips Pesquisar and goes to Trata_Erros.
                    CnBanco.Execute(Sql)

            End Select

            ' Runs after any branch that executed, so the screen reflects the updated flags. The
            ' True argument is passed unchanged from this handler.
            Me.Pesquisar(True)

        Catch ex As Exception
            ' Adds the running method's name to the error text and passes the form name with no
            ' extra object.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
