Partial Public Class frm_Usuarios_Grupo_Acessos
    Inherits System.Windows.Forms.Form

#Disable Warning IDE1006 ' Estilos de Nomenclatura
#Enable Warning IDE1006 ' Estilos de Nomenclatura

#Region "Botões"
    ''' <summary>
    ''' Reloads the grids on demand, passing True as every other caller in this file does; it is
    ''' also the only way to refresh a tab that was already loaded, since switching tabs does not
    ''' query again.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Pesquisar(True)
    End Sub
    ''' <summary>
    ''' Loads data lazily: a grid is queried only when its tab is selected and it has no rows yet.
    ''' Once a grid holds rows, coming back to its tab shows what is already there, even if the data
    ''' changed since. Each test uses And, which does not short-circuit, so both the row count and
    ''' the caption are read on every check. All module tabs share the same Pesquisar(True) call, so
    ''' that call must fill whichever module grid is showing.
    ''' </summary>
    Private Sub tab_Acessos_Click(sender As Object, e As EventArgs) Handles tab_Acessos.Click

        'Consulta apenas as abas que não tiverem linhas no grid

        ' Ajuda 
        If dgv_Acessos_Ajuda.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Ajuda" Then
            Pesquisar(True)
        End If
        'Faturamento 
        If dgv_Acessos_Faturamento.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Faturamento" Then
            Pesquisar(True)
        End If
        'Financeiro
        If dgv_Acessos_Financeiro.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Financeiro" Then
            Pesquisar(True)
        End If
        'Estoque
        If dgv_Acessos_Estoque.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Estoque" Then
            Pesquisar(True)
        End If
        'Compras
        If dgv_Acessos_Compras.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Compras" Then
            Pesquisar(True)
        End If
        'Gerenciador 
        If dgv_Acessos_Gerenciador.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Gerenciador Empresa" Then
            Pesquisar(True)
        End If
        'Contabilidade 
        If dgv_Acessos_Contabilidade.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Contabilidade" Then
            Pesquisar(True)
        End If
        'NF-e
        If dgv_Acessos_NFE.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "NF-e" Then
            Pesquisar(True)
        End If
        'Administração 
        If dgv_Acessos_Administracao.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Administração" Then
            Pesquisar(True)
        End If
        'Arquivos
        If dgv_Acessos_Exportacao.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Arquivos" Then
            Pesquisar(True)
        End If
        'CT-e
        If dgv_Acessos_CTE.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "CT-e" Then
            Pesquisar(True)
        End If
        'Cereais 
        If dgv_Acessos_Agricola.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Cereais" Then
            Pesquisar(True)
        End If
        'Natureza estoque
        If dgv_Natureza_Estoque.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Natureza Estoque" Then
            ' These record-type tabs use their own loaders instead of Pesquisar, so their grids
            ' are filled separately from the module permission grids.
            Carrega_Grid_Natureza_Estoque()
        End If

        'Empresas
        If dgv_Empresas.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Empresas" Then
            Carrega_Grid_Empresa()
        End If

        'Filiais
        If dgv_Filial.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Filiais" Then
            Carrega_Grid_Filial()
        End If
        'Conta Corrente
        If dgv_Conta_Corrente.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Contas Correntes" Then
            Carrega_Grid_Conta_Corrente()
        End If

        'Almoxarifado
        If dgv_Conta_Corrente.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Almoxarifado" Then
            CarregarGridAlmoxarifado()
        End If

    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try

            ' Busca_Descricao_Tecla maps the exit code to a key name, and the braces put it in
            ' SendKeys syntax. For example, a name of ESC gives "{ESC}". The button then acts like
            ' pressing that key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            ' Errors are passed to Trata_Erros with the method name and form name added, so the
            ' message says where it came from.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Grants full permission (access, view, insert, change, delete, hidden search, method and
    ''' field enabling, all set to 1) to every form listed in the grid of the selected module tab.
    ''' Tabs that have no Case here, such as Empresas or Filiais, change nothing but still get
    ''' reloaded at the end.
    ''' </summary>
    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click

        Try

            Dim Recebe, Sql As String, Cont As Int32

            Cont = 0
            ' Sql starts empty and collects one UPDATE per grid row, separated by new lines, so
            ' the whole tab is sent in a single Execute. For example, form codes 10, 11 and 12
            ' with group 5 give three statements ending in CD_FORMULARIO = 10 AND CD_GRUPO = 5,
            ' then 11, then 12.
            Sql = ""

            ' The Case strings must match the tab captions exactly, and must agree with the
            ' captions tested in tab_Acessos_Click.
            Select Case tab_Acessos.SelectedTab.Text

                Case Is = "Ajuda"
                    ' With an empty grid the handler leaves at once: no SQL is built and the final
                    ' reload is skipped.
                    If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub

                    For Cont = 0 To dgv_Acessos_Ajuda.RowCount - 1

                        If dgv_Acessos_Ajuda.RowCount <= 0 Then Exit Sub

                        ' Column 0 of each row must hold the numeric form code, and the group
                        ' label must hold a number too. If CLng fails on either, the exception
                        ' skips the Execute below, so nothing is written for that tab. Because
                        ' these are UPDATEs only, a form that has no permission row yet for this
                        ' group is left without one.
                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Ajuda.Rows(Cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine

                    Next

                    ' The batch runs only after the loop has finished, so a conversion error in
                    ' any row stops the whole tab from being written.
                    CnBanco.Execute(Sql)

                Case Is = "Faturamento"
                    If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub

                    For Cont = 0 To dgv_Acessos_Faturamento.RowCount - 1

                        If dgv_Acessos_Faturamento.RowCount <= 0 Then Exit Sub

                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Faturamento.Rows(Cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine

                    Next

                    CnBanco.Execute(Sql)

                ' The remaining cases repeat the same pattern, each one reading its own grid.
                Case Is = "Financeiro"
                    If dgv_Acessos_Financeiro.RowCount <= 0 Then Exit Sub

                    For Cont = 0 To dgv_Acessos_Financeiro.RowCount - 1

                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Financeiro.Rows(Cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine

                    Next

                    CnBanco.Execute(Sql)

                Case Is = "Estoque"
                    If dgv_Acessos_Estoque.RowCount <= 0 Then Exit Sub

                    For Cont = 0 To dgv_Acessos_Estoque.RowCount - 1

                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Estoque.Rows(Cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine

                    Next

                    CnBanco.Execute(Sql)

                Case Is = "Compras"
                    If dgv_Acessos_Compras.RowCount <= 0 Then Exit Sub

                    For Cont = 0 To dgv_Acessos_Compras.RowCount - 1

                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Compras.Rows(Cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine

                    Next

                    CnBanco.Execute(Sql)

                Case Is = "Gerenciador Empresa"
                    If dgv_Acessos_Gerenciador.RowCount <= 0 Then Exit Sub

                    For Cont = 0 To dgv_Acessos_Gerenciador.RowCount - 1

                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Gerenciador.Rows(Cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine

                    Next

                    CnBanco.Execute(Sql)

                Case Is = "Contabilidade"
                    If dgv_Acessos_Contabilidade.RowCount <= 0 Then Exit Sub

                    For Cont = 0 To dgv_Acessos_Contabilidade.RowCount - 1

                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Contabilidade.Rows(Cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine

                    Next

                    CnBanco.Execute(Sql)

                Case Is = "NF-e"
                    If dgv_Acessos_NFE.RowCount <= 0 Then Exit Sub

                    For Cont = 0 To dgv_Acessos_NFE.RowCount - 1

                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_NFE.Rows(Cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine

                    Next

                    CnBanco.Execute(Sql)

                Case Is = "Administração"
                    If dgv_Acessos_Administracao.RowCount <= 0 Then Exit Sub

                    For Cont = 0 To dgv_Acessos_Administracao.RowCount - 1

                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Administracao.Rows(Cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine

                    Next

                    CnBanco.Execute(Sql)

                Case Is = "Arquivos"
                    If dgv_Acessos_Exportacao.RowCount <= 0 Then Exit Sub

                    For Cont = 0 To dgv_Acessos_Exportacao.RowCount - 1

                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Exportacao.Rows(Cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine

                    Next

                    CnBanco.Execute(Sql)

                Case Is = "CT-e"
                    If dgv_Acessos_CTE.RowCount <= 0 Then Exit Sub

                    For Cont = 0 To dgv_Acessos_CTE.RowCount - 1

                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_CTE.Rows(Cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine

                    Next

                    CnBanco.Execute(Sql)

                Case Is = "Cereais"
                    If dgv_Acessos_Agricola.RowCount <= 0 Then Exit Sub

                    For Cont = 0 To dgv_Acessos_Agricola.RowCount - 1

                        Sql = Sql & "UPDATE TBL_USUARIOS_GRUPO_PERMISSOES SET X_ACESSO = 1, X_VISUALIZAR = 1, X_INCLUIR = 1, X_ALTERAR = 1, X_EXCLUIR = 1, X_OCULTA_PESQUISA = 1, X_METODO = 1, X_HABILITA_CAMPOS = 1 WHERE CD_FORMULARIO = " & CLng(dgv_Acessos_Agricola.Rows(Cont).Cells(0).Value) & " AND CD_GRUPO = " & CLng(frm_Usuarios_Grupo.lbl_Cod.Text) & vbNewLine

                    Next

                    CnBanco.Execute(Sql)

            End Select

            ' Reloading makes the grids show the flags just written. This also runs when the
            ' selected tab matched no Case.
            Pesquisar(True)

        Catch ex As Exception
            ' Failures from the SQL build or from Execute end up here, and the reload above is
            ' skipped.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub
#End Region

End Class
