' Event handlers for the order-settings form: they pick a default seller through a modal search
' and show or hide integration panels based on the selected platform and integration type. The
' seller search uses shared state. frm_Nome and Codigo_Pesquisado are set before the search dialog
' opens, and Codigo_Pesquisado is read after it closes. Choosing a platform goes through
' ValidarCamposTipoIntegracao, which hides every integration panel and then shows the set for that
' platform, relabelling the two key fields.
Imports System.ComponentModel

Partial Class frm_Pedidos_Configuracoes
    Inherits System.Windows.Forms.Form

    Private Sub btnVendedorPadraoPluggTo_Click(sender As Object, e As EventArgs) Handles btnVendedorPadraoPluggTo.Click

        Try
            frm_Nome = Me.Name
            ' Reset to 0 so that closing the dialog without a choice leaves the test below false
            ' and the seller fields untouched.
            Codigo_Pesquisado = 0

            Dim parametrosPesquisa As New ParametrosPesquisa

            parametrosPesquisa.tituloFormulario = "Pesquisa de Vendedores"
            parametrosPesquisa.AdicionarColunaGrid("Codigo Entidade", "CD_ENTIDADE", True, 300, True, False, DataGridViewContentAlignment.NotSet)
            parametrosPesquisa.AdicionarColunaGrid("Descrição Entidade", "DS_ENTIDADE", True, 800, True, True, DataGridViewContentAlignment.NotSet)
            parametrosPesquisa.AdicionarColunaGrid("Numero Cpf/Cnpj", "NR_CPFCNPJ", True, 300, True, False, DataGridViewContentAlignment.NotSet)
            parametrosPesquisa.AdicionarColunaGrid("Descrição", "DS_OBS", True, 300, False, True, DataGridViewContentAlignment.NotSet)
            parametrosPesquisa.AdicionarColunaGrid("Descrição Email", "DS_EMAIL", True, 300, True, True, DataGridViewContentAlignment.NotSet)
            parametrosPesquisa.AdicionarColunaGrid("Percentual Comissao", "PR_COMISSAO", True, 300, False, False, DataGridViewContentAlignment.NotSet)
            parametrosPesquisa.tabelaPesquisa = "TBL_ENTIDADES"
            ' Only active sellers are listed. Whatever text the branch filter returns for this
            ' form is joined straight after "X_ATIVO = 1", so a non-empty filter has to carry its
            ' own leading connector.
            parametrosPesquisa.sqlPesquisa = "SELECT CD_ENTIDADE, DS_ENTIDADE, NR_CPFCNPJ, DS_OBS, DS_EMAIL, PR_COMISSAO FROM TBL_ENTIDADES WHERE X_VENDEDOR = 1 AND X_ATIVO = 1" & Get_Filtro_Entidade_Filial(Me)

            Dim frmPesquisaPadraoPraticagem As New frmPesquisaPadraoPraticagem(parametrosPesquisa, 0)
            ' ShowDialog blocks until the search closes, so Codigo_Pesquisado is read only after
            ' the user has chosen or cancelled.
            frmPesquisaPadraoPraticagem.ShowDialog()

            If Codigo_Pesquisado > 0 Then
                ' Passes the chosen code with the table, the name and key columns, and the label
                ' and textbox to fill for the default seller.
                BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_ENTIDADES", lbl_vendedorPadrao, txtVendedorPadraoPluggTo, "DS_ENTIDADE", "CD_ENTIDADE", "", True, False)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#Region "Personalização"

    Private Sub txtIntegracaoAutomatizadaTempo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cmbIntegracaoAutomatizadaTempo.KeyPress
        ' The typed character is replaced by the character whose code Numeros returns for the
        ' typed code, so that function decides which key reaches the combo box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub cmbIntegracaoAutomatizada_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbIntegracaoAutomatizada.SelectedIndexChanged
        ValidarMenuIntegracaoAutomatizadaMobile()
    End Sub

    Private Sub txtIntegracaoAutomatizadaTempo_Validating(sender As Object, e As CancelEventArgs) Handles cmbIntegracaoAutomatizadaTempo.Validating
        Try
            ' Blank text is accepted. Non-blank text that Format_Hora rejects cancels validation,
            ' which keeps focus in the combo until the time is corrected.
            If Trim(cmbIntegracaoAutomatizadaTempo.Text) <> "" AndAlso Not Format_Hora(cmbIntegracaoAutomatizadaTempo, cmbIntegracaoAutomatizadaTempo.Text) Then
                e.Cancel = True
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Integracao"

    Private Sub cmbPlataformaIntegracao_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPlataformaIntegracao.SelectedIndexChanged
        ValidarCamposTipoIntegracao()
    End Sub

    Private Function ValidarCamposTipoIntegracao()

        ' Index 1 loads the Loja Integrada controls and index 2 the PlugTo controls. Index 0, -1
        ' (no selection) or any other value hides all integration panels.
        Select Case cmbPlataformaIntegracao.SelectedIndex
            Case 1
                CarregarControlesIntegracaoLojaIntegrada()
            Case 2
                CarregarControlesIntegracaoPlugTo()
            Case Else
                DesativarControlesIntegracao()
        End Select

    End Function

    Private Sub DesativarControlesIntegracao()
        pnlChaveApi.Visible = False
        pnlChaveAplicacao.Visible = False
        pnlEntidadeIntermediadora.Visible = False
        pnlChaveApiNota.Visible = False
        pnlUsuarioIntegracao.Visible = False
        pnlSenhaUsuarioIntegracao.Visible = False
        pnlVendedorPadraoPluggTo.Visible = False
        pnlImportarPedidosStatusEspecifico.Visible = False
    End Sub

    Private Sub CarregarControlesIntegracaoPlugTo()
        ' Hiding everything first stops panels from the previously chosen platform, such as the
        ' intermediary entity or note key, from staying visible.
        DesativarControlesIntegracao()
        Label14.Text = "Id Cliente"
        ' Caption and X position are set together for each platform, so both labels must be
        ' updated as pairs.
        Label14.Location = New Point(233, 4)
        pnlChaveApi.Visible = True
        Label15.Text = "Id Secreto Cliente"
        Label15.Location = New Point(194, 4)
        pnlChaveAplicacao.Visible = True
        pnlUsuarioIntegracao.Visible = True
        pnlSenhaUsuarioIntegracao.Visible = True
        pnlVendedorPadraoPluggTo.Visible = True
        pnlImportarPedidosStatusEspecifico.Visible = False
    End Sub

    Private Sub CarregarControlesIntegracaoLojaIntegrada()
        DesativarControlesIntegracao()
        Label14.Text = "Chave de Api"
        Label14.Location = New Point(214, 4)
        pnlChaveApi.Visible = True
        Label15.Text = "Chave de Aplicação"
        Label15.Location = New Point(185, 4)
        pnlChaveAplicacao.Visible = True
        pnlEntidadeIntermediadora.Visible = True
        pnlChaveApiNota.Visible = True
        pnlImportarPedidosStatusEspecifico.Visible = True
    End Sub

    Private Sub cmbTipoIntegracao_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTipoIntegracao.SelectedIndexChanged
        ' The interval label and combo are shown only for the integration type at index 1. Any
        ' other index, including -1, hides both.
        labIntervalo.Visible = cmbTipoIntegracao.SelectedIndex = 1
        cmbIntervalo.Visible = cmbTipoIntegracao.SelectedIndex = 1
    End Sub

#End Region


End Class
