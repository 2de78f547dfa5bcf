' Handles three kinds of events on the user access form: the search button, clicks on the access
' tabs, and the exit button. Tab grids are loaded lazily, only when the clicked tab's grid is
' still empty. The module access tabs all refresh through Pesquisar, while the stock nature,
' company, branch and current account tabs each call their own loader. Exit simulates a key press
' rather than closing the form directly, and its errors go to Trata_Erros along with the handler
' name.
Partial Public Class frm_Usuarios_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    Private Sub btn_Pesquisar_Click(ByVal sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Call Pesquisar()
    End Sub

    Private Sub tab_Acessos_Click(sender As Object, e As EventArgs) Handles tab_Acessos.Click
        ' Each check matches the tab by its caption text, so renaming a caption silently stops
        ' that grid from loading. The captions are all distinct, so at most one loader runs per
        ' click.
        If (dgv_Acessos_Ajuda.RowCount <= 0) And (tab_Acessos.SelectedTab.Text = "Ajuda") Then
            Call Pesquisar()
        End If

        If (dgv_Acessos_Faturamento.RowCount <= 0) And (tab_Acessos.SelectedTab.Text = "Faturamento") Then
            Call Pesquisar()
        End If

        If (dgv_Acessos_Financeiro.RowCount <= 0) And (tab_Acessos.SelectedTab.Text = "Financeiro") Then
            Call Pesquisar()
        End If

        If (dgv_Acessos_Estoque.RowCount <= 0) And (tab_Acessos.SelectedTab.Text = "Estoque") Then
            Call Pesquisar()
        End If

        If (dgv_Acessos_Compras.RowCount <= 0) And (tab_Acessos.SelectedTab.Text = "Compras") Then
            Call Pesquisar()
        End If

        If (dgv_Acessos_Gerenciador.RowCount <= 0) And (tab_Acessos.SelectedTab.Text = "Gerenciador Empresa") Then
            Call Pesquisar()
        End If

        If (dgv_Acessos_Contabilidade.RowCount <= 0) And (tab_Acessos.SelectedTab.Text = "Contabilidade") Then
            Call Pesquisar()
        End If

        If (dgv_Acessos_NFE.RowCount <= 0) And (tab_Acessos.SelectedTab.Text = "NF-e") Then
            Call Pesquisar()
        End If

        If (dgv_Acessos_Administracao.RowCount <= 0) And (tab_Acessos.SelectedTab.Text = "Administração") Then
            Call Pesquisar()
        End If

        ' The "Arquivos" caption loads the export grid, and "Cereais" below loads the agricultural
        ' grid, so the grid names differ from their captions.
        If (dgv_Acessos_Exportacao.RowCount <= 0) And (tab_Acessos.SelectedTab.Text = "Arquivos") Then
            Call Pesquisar()
        End If

        If (dgv_Acessos_CTE.RowCount <= 0) And (tab_Acessos.SelectedTab.Text = "CT-e") Then
            Call Pesquisar()
        End If

        If (dgv_Acessos_Agricola.RowCount <= 0) And (tab_Acessos.SelectedTab.Text = "Cereais") Then
            Call Pesquisar()
        End If

        ' From here on, each tab calls its own loader instead of Pesquisar.
        If (dgv_Natureza_Estoque.RowCount <= 0) And (tab_Acessos.SelectedTab.Text = "Natureza Estoque") Then
            Call Carrega_Grid_Natureza_Estoque()
        End If

        If (dgv_Empresas.RowCount <= 0) And (tab_Acessos.SelectedTab.Text = "Empresas") Then
            Call Carrega_Grid_Empresa()
        End If

        If (dgv_Filial.RowCount <= 0) And (tab_Acessos.SelectedTab.Text = "Filiais") Then
            Call Carrega_Grid_Filial()
        End If

        If (dgv_Conta_Corrente.RowCount <= 0) And (tab_Acessos.SelectedTab.Text = "Contas Correntes") Then
            Call Carrega_Grid_Conta_Corrente()
        End If

    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' The braces turn the key description into SendKeys syntax, so a description X is sent
            ' as {X}.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            ' The reflected method name tells the error handler which event failed.
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
