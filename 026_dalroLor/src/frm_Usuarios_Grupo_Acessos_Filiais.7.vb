' Clears every permission flag for all forms listed in the grid of the currently selected access
' tab. The flags are cleared for one group, company and branch. For each grid row it appends an
' UPDATE statement built from the row's first cell and from the group code, company text box and
' branch text box. The whole batch goes to ConexaoBd.CnBanco.Execute in a single call. It then
' calls Pesquisar(True), and any exception is reported through Trata_Erros.
Imports ADODB
Imports Mivorio.Empresarial

Partial Public Class frm_Usuarios_Grupo_Acessos_Filiais
    Inherits System.Windows.Forms.Form

#Region "Procedimentos/Botões"

    ''' <summary>
    ''' The tab caption picks which grid is used, so the Case strings must match the tab text
    ''' exactly. Renaming a tab makes that tab fall through the Select, so nothing is updated,
    ''' though Pesquisar still runs.
    ''' </summary>
    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        Try
            Dim Linha As Integer = 0
            ' Starts empty and grows by one statement per row. Only one Case runs, so the batch
            ' only ever holds statements for the selected tab's grid.
            Dim Texto_SQL As String = ""

            ' If no Case matches, no SQL is executed and control goes straight to Pesquisar(True).
            Select Case tab_Acessos.SelectedTab.Text
                Case Is = "Ajuda"
                    ' An empty grid leaves the whole Sub here, so Pesquisar is not called and
                    ' nothing is refreshed.
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub


                    ' Visits each row from 0 to RowCount - 1. For example, a grid of three rows
                    ' gives Linha = 0, 1, 2 and three UPDATE lines.
                    For Linha = 0 To dgv_Acessos_Ajuda.RowCount - 1
                        If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub

                        ' Cell 0 holds the form code and the group code is read from
                        ' frm_Usuarios_Grupo.lbl_Cod. With form 10, group 5, company 1 and branch
                        ' 2 this appends "... WHERE CD_FORMULARIO = 10 AND CD_GRUPO = 5 AND
                        ' (CD_EMPRESA = 1) AND (CD_FILIAL = 2)" plus a line break. CLng throws on
                        ' an empty or non-numeric value, which jumps to the Catch before Execute,
                        ' so no statement from the batch runs.
                        Texto_SQL += "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Ajuda.Rows(Linha).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ' All statements are sent in one Execute call only after the loop has built
                    ' them all. An UPDATE only changes rows that already exist, so a form with no
                    ' permission row for this group, company and branch stays without one.
                    ConexaoBd.CnBanco.Execute(Texto_SQL)


                ' Same steps as the previous tab, applied to the Faturamento grid.
                Case Is = "Faturamento"
                    If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub


                    For Linha = 0 To dgv_Acessos_Faturamento.RowCount - 1
                        If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub

                        Texto_SQL += "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Faturamento.Rows(Linha).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Texto_SQL)

                ' From this tab on there is no row-count check inside the loop; the check before
                ' the loop is the only guard.
                Case Is = "Financeiro"
                    If dgv_Acessos_Financeiro.RowCount <= 0 Then Exit Sub


                    For Linha = 0 To dgv_Acessos_Financeiro.RowCount - 1

                        Texto_SQL += "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Financeiro.Rows(Linha).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Texto_SQL)

                Case Is = "Estoque"
                    If dgv_Acessos_Estoque.RowCount <= 0 Then Exit Sub


                    For Linha = 0 To dgv_Acessos_Estoque.RowCount - 1

                        Texto_SQL += "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Estoque.Rows(Linha).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Texto_SQL)

                Case Is = "Compras"
                    If dgv_Acessos_Compras.RowCount <= 0 Then Exit Sub


                    For Linha = 0 To dgv_Acessos_Compras.RowCount - 1

                        Texto_SQL += "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Compras.Rows(Linha).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Texto_SQL)

                ' The "Gerenciador Empresa" tab is served by dgv_Acessos_Gerenciador.
                Case Is = "Gerenciador Empresa"
                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then Exit Sub


                    For Linha = 0 To dgv_Acessos_Gerenciador.RowCount - 1

                        Texto_SQL += "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Gerenciador.Rows(Linha).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Texto_SQL)

                Case Is = "Contabilidade"
                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then Exit Sub


                    For Linha = 0 To dgv_Acessos_Contabilidade.RowCount - 1

                        Texto_SQL += "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Contabilidade.Rows(Linha).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Texto_SQL)

                ' The caption must match "NF-e" exactly, hyphen included.
                Case Is = "NF-e"
                    If dgv_Acessos_NFE.RowCount <= 0 Then Exit Sub


                    For Linha = 0 To dgv_Acessos_NFE.RowCount - 1

                        Texto_SQL += "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_NFE.Rows(Linha).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Texto_SQL)

                ' The caption carries an accented character, so the string comparison depends on
                ' that exact spelling.
                Case Is = "Administração"
                    If dgv_Acessos_Administracao.RowCount <= 0 Then Exit Sub


                    For Linha = 0 To dgv_Acessos_Administracao.RowCount - 1

                        Texto_SQL += "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Administracao.Rows(Linha).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Texto_SQL)

                ' The "Arquivos" tab is served by dgv_Acessos_Exportacao, not by a grid named
                ' after the caption.
                Case Is = "Arquivos"
                    If dgv_Acessos_Exportacao.RowCount <= 0 Then Exit Sub


                    For Linha = 0 To dgv_Acessos_Exportacao.RowCount - 1

                        Texto_SQL += "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Exportacao.Rows(Linha).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Texto_SQL)

                Case Is = "CT-e"
                    If dgv_Acessos_CTE.RowCount <= 0 Then Exit Sub


                    For Linha = 0 To dgv_Acessos_CTE.RowCount - 1

                        Texto_SQL += "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_CTE.Rows(Linha).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Texto_SQL)

                ' The "Cereais" tab is served by dgv_Acessos_Agricola.
                Case Is = "Cereais"
                    If dgv_Acessos_Agricola.RowCount <= 0 Then Exit Sub


                    For Linha = 0 To dgv_Acessos_Agricola.RowCount - 1

                        Texto_SQL += "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES_FILIAIS SET X_ACESSO = 0, X_VISUALIZAR = 0, X_INCLUIR = 0, X_ALTERAR = 0, X_EXCLUIR = 0, X_OCULTA_PESQUISA = 0, X_METODO = 0, X_HABILITA_CAMPOS = 0 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Agricola.Rows(Linha).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & " AND (CD_EMPRESA = " & CLng(txt_Empresa_Permissao.Text) & ") AND (CD_FILIAL = " & CLng(txt_Filial_Permissao.Text) & ")" & vbNewLine
                    Next

                    ConexaoBd.CnBanco.Execute(Texto_SQL)

            End Select

            ' Reloads the data after the update so the grids show the cleared flags. It runs only
            ' when the Select finishes without an early Exit Sub and without an exception.
            Pesquisar(True)

        Catch ex As Exception
            ' The message passed on holds the exception text plus the name of this handler, taken
            ' through reflection, and the form name. Because Execute runs only after the loop
            ' finishes, an error raised while building the batch leaves the database unchanged.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

#End Region

End Class
