' Marks every form listed in the grid of the currently selected permission tab with
' X_HABILITA_CAMPOS = 1 in TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS, limited to one group, company
' and branch. The click handler picks the grid by the tab's caption, turns each row's first cell
' into one UPDATE statement, joins them with line breaks and sends the whole text through
' CnBanco.Execute in a single call, then calls Pesquisar(True). Every key value passes through
' SqlNumero, so non-numeric input throws and goes to Trata_Erros before that click executes
' anything. The group code is read from lbl_Cod on the frm_Usuarios_Grupo instance, so that form
' must hold a numeric code when this button is pressed.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports ADODB
Imports MivorioRepositorio

Partial Public Class frm_Usuarios_Grupo_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each Case block is identical except for the grid it reads, so any change to the statement
    ''' text or its WHERE keys has to be repeated in all twelve blocks.
    ''' </summary>
    Private Sub btn_Habilita_Campos_Click(sender As Object, e As EventArgs) Handles btn_Habilita_Campos.Click
        Try

            Dim linha As Integer = 0
            ' Accumulates the batch of statements; only one Case runs per click, so it only ever
            ' holds rows from a single grid.
            Dim strIN As String = ""

            ' The match is on the visible tab caption, including accents such as "Administração",
            ' so renaming a tab makes this Select fall through with no update; a tab control with
            ' no selected tab throws here and is reported by the Catch.
            Select Case tab_Acessos.SelectedTab.Text
                Case Is = "Ajuda"
                    ' An empty grid leaves the handler at once, so neither Execute nor Pesquisar
                    ' runs in that case.
                    If Not dgv_Acessos_Ajuda.RowCount > 0 Then Exit Sub
                    For linha = 0 To dgv_Acessos_Ajuda.RowCount - 1
                        If Not dgv_Acessos_Ajuda.RowCount > 0 Then Exit Sub
                        ' Example: a row whose first cell is 15, with group 3, company 1 and
                        ' branch 2, appends "UPDATE ... SET X_HABILITA_CAMPOS = 1 WHERE
                        ' CD_FORMULARIO = 15 AND CD_GRUPO = 3 AND (CD_EMPRESA = 1) AND (CD_FILIAL
                        ' = 2)" plus a line break; three rows give three such statements in one
                        ' string.
                        strIN &= "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS " &
                                         "SET X_HABILITA_CAMPOS = 1 " &
                                         "WHERE CD_FORMULARIO = " & SqlNumero(dgv_Acessos_Ajuda.Rows(linha).Cells(0).Value) &
                                         " AND CD_GRUPO = " & SqlNumero(frm_Usuarios_Grupo.lbl_Cod.Text) &
                                         " AND (CD_EMPRESA = " & SqlNumero(txt_Empresa_Permissao.Text) & ")" & " AND (CD_FILIAL = " & SqlNumero(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    ' The batch is sent only after the loop has finished, so a conversion error on
                    ' any row or on the company, branch or group text throws before this call and
                    ' no row is updated by that click.
                    CnBanco.Execute(strIN)
                Case Is = "Faturamento"
                    If Not dgv_Acessos_Faturamento.RowCount > 0 Then Exit Sub
                    For linha = 0 To dgv_Acessos_Faturamento.RowCount - 1
                        If Not dgv_Acessos_Faturamento.RowCount > 0 Then Exit Sub
                        strIN &= "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS " &
                                         "SET X_HABILITA_CAMPOS = 1 " &
                                         "WHERE CD_FORMULARIO = " & SqlNumero(dgv_Acessos_Faturamento.Rows(linha).Cells(0).Value) &
                                         " AND CD_GRUPO = " & SqlNumero(frm_Usuarios_Grupo.lbl_Cod.Text) &
                                         " AND (CD_EMPRESA = " & SqlNumero(txt_Empresa_Permissao.Text) & ")" & " AND (CD_FILIAL = " & SqlNumero(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(strIN)
                Case Is = "Financeiro"
                    ' Column 0 of every grid is taken as the form code; if the grid's column order
                    ' changes, the WHERE clause matches on the wrong value or SqlNumero throws.
                    If Not dgv_Acessos_Financeiro.RowCount > 0 Then Exit Sub
                    For linha = 0 To dgv_Acessos_Financeiro.RowCount - 1
                        strIN &= "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS " &
                                         "SET X_HABILITA_CAMPOS = 1 " &
                                         "WHERE CD_FORMULARIO = " & SqlNumero(dgv_Acessos_Financeiro.Rows(linha).Cells(0).Value) &
                                         " AND CD_GRUPO = " & SqlNumero(frm_Usuarios_Grupo.lbl_Cod.Text) &
                                         " AND (CD_EMPRESA = " & SqlNumero(txt_Empresa_Permissao.Text) & ")" & " AND (CD_FILIAL = " & SqlNumero(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(strIN)
                Case Is = "Estoque"
                    If Not dgv_Acessos_Estoque.RowCount > 0 Then Exit Sub
                    For linha = 0 To dgv_Acessos_Estoque.RowCount - 1
                        strIN &= "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS " &
                                         "SET X_HABILITA_CAMPOS = 1 " &
                                         "WHERE CD_FORMULARIO = " & SqlNumero(dgv_Acessos_Estoque.Rows(linha).Cells(0).Value) &
                                         " AND CD_GRUPO = " & SqlNumero(frm_Usuarios_Grupo.lbl_Cod.Text) &
                                         " AND (CD_EMPRESA = " & SqlNumero(txt_Empresa_Permissao.Text) & ")" & " AND (CD_FILIAL = " & SqlNumero(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(strIN)
                Case Is = "Compras"
                    If Not dgv_Acessos_Compras.RowCount > 0 Then Exit Sub
                    For linha = 0 To dgv_Acessos_Compras.RowCount - 1
                        strIN &= "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS " &
                                         "SET X_HABILITA_CAMPOS = 1 " &
                                         "WHERE CD_FORMULARIO = " & SqlNumero(dgv_Acessos_Compras.Rows(linha).Cells(0).Value) &
                                         " AND CD_GRUPO = " & SqlNumero(frm_Usuarios_Grupo.lbl_Cod.Text) &
                                         " AND (CD_EMPRESA = " & SqlNumero(txt_Empresa_Permissao.Text) & ")" & " AND (CD_FILIAL = " & SqlNumero(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(strIN)
                Case Is = "Gerenciador Empresa"
                    If Not dgv_Acessos_Gerenciador.RowCount > 0 Then Exit Sub
                    For linha = 0 To dgv_Acessos_Gerenciador.RowCount - 1
                        strIN &= "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS " &
                                         "SET X_HABILITA_CAMPOS = 1 " &
                                         "WHERE CD_FORMULARIO = " & SqlNumero(dgv_Acessos_Gerenciador.Rows(linha).Cells(0).Value) &
                                         " AND CD_GRUPO = " & SqlNumero(frm_Usuarios_Grupo.lbl_Cod.Text) &
                                         " AND (CD_EMPRESA = " & SqlNumero(txt_Empresa_Permissao.Text) & ")" & " AND (CD_FILIAL = " & SqlNumero(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(strIN)
                Case Is = "Contabilidade"
                    If Not dgv_Acessos_Contabilidade.RowCount > 0 Then Exit Sub
                    For linha = 0 To dgv_Acessos_Contabilidade.RowCount - 1
                        strIN &= "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS " &
                                         "SET X_HABILITA_CAMPOS = 1 " &
                                         "WHERE CD_FORMULARIO = " & SqlNumero(dgv_Acessos_Contabilidade.Rows(linha).Cells(0).Value) &
                                         " AND CD_GRUPO = " & SqlNumero(frm_Usuarios_Grupo.lbl_Cod.Text) &
                                         " AND (CD_EMPRESA = " & SqlNumero(txt_Empresa_Permissao.Text) & ")" & " AND (CD_FILIAL = " & SqlNumero(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(strIN)
                Case Is = "NF-e"
                    If Not dgv_Acessos_NFE.RowCount > 0 Then Exit Sub
                    For linha = 0 To dgv_Acessos_NFE.RowCount - 1
                        strIN &= "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS " &
                                         "SET X_HABILITA_CAMPOS = 1 " &
                                         "WHERE CD_FORMULARIO = " & SqlNumero(dgv_Acessos_NFE.Rows(linha).Cells(0).Value) &
                                         " AND CD_GRUPO = " & SqlNumero(frm_Usuarios_Grupo.lbl_Cod.Text) &
                                         " AND (CD_EMPRESA = " & SqlNumero(txt_Empresa_Permissao.Text) & ")" & " AND (CD_FILIAL = " & SqlNumero(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(strIN)
                Case Is = "Administração"
                    If Not dgv_Acessos_Administracao.RowCount > 0 Then Exit Sub
                    For linha = 0 To dgv_Acessos_Administracao.RowCount - 1
                        strIN &= "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS " &
                                         "SET X_HABILITA_CAMPOS = 1 " &
                                         "WHERE CD_FORMULARIO = " & SqlNumero(dgv_Acessos_Administracao.Rows(linha).Cells(0).Value) &
                                         " AND CD_GRUPO = " & SqlNumero(frm_Usuarios_Grupo.lbl_Cod.Text) &
                                         " AND (CD_EMPRESA = " & SqlNumero(txt_Empresa_Permissao.Text) & ")" & " AND (CD_FILIAL = " & SqlNumero(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(strIN)
                Case Is = "Arquivos"
                    ' The "Arquivos" caption is served by the dgv_Acessos_Exportacao grid, so
                    ' caption and grid name differ here.
                    If Not dgv_Acessos_Exportacao.RowCount > 0 Then Exit Sub
                    For linha = 0 To dgv_Acessos_Exportacao.RowCount - 1
                        strIN &= "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS " &
                                         "SET X_HABILITA_CAMPOS = 1 " &
                                         "WHERE CD_FORMULARIO = " & SqlNumero(dgv_Acessos_Exportacao.Rows(linha).Cells(0).Value) &
                                         " AND CD_GRUPO = " & SqlNumero(frm_Usuarios_Grupo.lbl_Cod.Text) &
                                         " AND (CD_EMPRESA = " & SqlNumero(txt_Empresa_Permissao.Text) & ")" & " AND (CD_FILIAL = " & SqlNumero(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(strIN)
                Case Is = "CT-e"
                    If Not dgv_Acessos_CTE.RowCount > 0 Then Exit Sub
                    For linha = 0 To dgv_Acessos_CTE.RowCount - 1
                        strIN &= "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS " &
                                         "SET X_HABILITA_CAMPOS = 1 " &
                                         "WHERE CD_FORMULARIO = " & SqlNumero(dgv_Acessos_CTE.Rows(linha).Cells(0).Value) &
                                         " AND CD_GRUPO = " & SqlNumero(frm_Usuarios_Grupo.lbl_Cod.Text) &
                                         " AND (CD_EMPRESA = " & SqlNumero(txt_Empresa_Permissao.Text) & ")" & " AND (CD_FILIAL = " & SqlNumero(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(strIN)
                Case Is = "Cereais"
                    ' The "Cereais" caption is likewise served by dgv_Acessos_Agricola.
                    If Not dgv_Acessos_Agricola.RowCount > 0 Then Exit Sub
                    For linha = 0 To dgv_Acessos_Agricola.RowCount - 1
                        strIN &= "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS " &
                                         "SET X_HABILITA_CAMPOS = 1 " &
                                         "WHERE CD_FORMULARIO = " & SqlNumero(dgv_Acessos_Agricola.Rows(linha).Cells(0).Value) &
                                         " AND CD_GRUPO = " & SqlNumero(frm_Usuarios_Grupo.lbl_Cod.Text) &
                                         " AND (CD_EMPRESA = " & SqlNumero(txt_Empresa_Permissao.Text) & ")" & " AND (CD_FILIAL = " & SqlNumero(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next
                    CnBanco.Execute(strIN)

            End Select

            ' Reached after a batch has been executed, and also when the caption matched no Case
            ' and nothing was sent; skipped on an empty grid and on any exception.
            Pesquisar(True)

        Catch ex As Exception
            ' The report joins the exception text with the running method's name, taken by
            ' reflection, and passes the form's Name; nothing is rethrown, so the click ends
            ' quietly after the report.
            Call Trata_Erros(ex.Message & vbNewLine & _
                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Converts through CLng and back to text, so each key is written into the SQL as a bare whole
    ''' number. Fractions are rounded to the nearest integer, with halves going to the even one: 2.5
    ''' gives "2" and 3.5 gives "4". An empty or non-numeric string, or DBNull, raises
    ''' InvalidCastException, while Nothing becomes "0".
    ''' </summary>
    Private Shared Function SqlNumero(valor As Object) As String
        Return CStr(CLng(valor))
    End Function
End Class
