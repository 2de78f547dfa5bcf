' Wires the form's buttons and access tabs to loading routines. The search button runs
' Pesquisar(True) directly. Clicking the tab control loads only the selected tab's grid, and only
' while that grid is still empty. Exit is done by simulating a keystroke rather than closing the
' form here.
Partial Public Class frm_Usuarios_Grupo_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Pesquisar(True)
    End Sub

    ''' <summary>
    ''' Lazy loading: a tab whose grid already has rows is left as is, so clicking it again does not
    ''' refresh its data.
    ''' </summary>
    Private Sub tab_Acessos_Click(sender As Object, e As EventArgs) Handles tab_Acessos.Click

        ' Tabs are matched by their visible caption, so renaming a tab page's Text silently stops
        ' its grid from loading. Each test checks only the grid belonging to that caption, even
        ' though the first twelve all call the same Pesquisar(True).
        If dgv_Acessos_Ajuda.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Ajuda" Then
            Pesquisar(True)
        End If

        If dgv_Acessos_Faturamento.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Faturamento" Then
            Pesquisar(True)
        End If

        If dgv_Acessos_Financeiro.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Financeiro" Then
            Pesquisar(True)
        End If

        If dgv_Acessos_Estoque.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Estoque" Then
            Pesquisar(True)
        End If

        If dgv_Acessos_Compras.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Compras" Then
            Pesquisar(True)
        End If

        If dgv_Acessos_Gerenciador.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Gerenciador Empresa" Then
            Pesquisar(True)
        End If

        If dgv_Acessos_Contabilidade.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Contabilidade" Then
            Pesquisar(True)
        End If

        If dgv_Acessos_NFE.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "NF-e" Then
            Pesquisar(True)
        End If

        If dgv_Acessos_Administracao.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Administração" Then
            Pesquisar(True)
        End If

        If dgv_Acessos_Exportacao.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Arquivos" Then
            Pesquisar(True)
        End If

        If dgv_Acessos_CTE.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "CT-e" Then
            Pesquisar(True)
        End If

        If dgv_Acessos_Agricola.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Cereais" Then
            Pesquisar(True)
        End If

        ' The last four tabs use their own grid loaders instead of Pesquisar.
        If dgv_Natureza_Estoque.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Natureza Estoque" Then
            Carrega_Grid_Natureza_Estoque()
        End If

        If dgv_Empresas.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Empresas" Then
            Carrega_Grid_Empresa()
        End If

        If dgv_Filial.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Filiais" Then
            Carrega_Grid_Filial()
        End If

        If dgv_Conta_Corrente.RowCount <= 0 And tab_Acessos.SelectedTab.Text = "Contas Correntes" Then
            Carrega_Grid_Conta_Corrente()
        End If


    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' The key name for Cd_Sair is wrapped in braces, the SendKeys syntax for named keys.
            ' Closing is then left to whatever handles that keystroke.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch objException As Exception
            ' The failing method's name is appended to the message so the error report shows which
            ' event raised it.
            Trata_Erros(objException.Message & vbNewLine & _
            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
