' Event handlers for the financial settlement operation form, with the record logic in Novo,
' Gravar, Alterar, Excluir, Cancelar and Pesquisar. Load prepares the form and then opens a blank
' record. Toolbar buttons pass straight to those routines. Lookup buttons open search dialogs and
' write the chosen code into a text box and its description into a label. They share state with
' the dialogs through the flag SelecionouRegistroPesquisa and, for single-pick searches, through
' Codigo_Pesquisado. Closing reads the X_Alterar permission that Load stored in _tbPermissoes, so
' the closing prompt depends on Load having run.
Imports nMivorio.TabOrder

Partial Public Class frmAcertoFinanceiroOperacoes
    Inherits System.Windows.Forms.Form

    Private Sub frmAcertoFinanceiroOperacoes_Load(Sender As Object, e As EventArgs) Handles MyBase.Load

        ' The manager is created outside the Try, so a failure while constructing it is not
        ' reported through Trata_Erros.
        Dim objOrdem As New TabOrderManager(Me)

        Try

            objOrdem.SetTabOrder(TabOrderManager.TabScheme.DownFirst) 'Desta forma ele irá ordenar primeiro pelas colunas.

            ' Permissions are read first because FormClosing later tests _tbPermissoes. Novo runs
            ' last, once configuration and icons are in place.
            Call Get_Permissao_Usuario(_tbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Configuracoes_Formulario(Me)
            Call CarregarIconeBotoes()
            ' Load passes False, while the New button passes True.
            Call Novo(False)

        Catch ex As Exception
            ' The message is the exception text, a line break, then "Natureza Do Evento: " and the
            ' running method's name, which here is frmAcertoFinanceiroOperacoes_Load.
            Trata_Erros(String.Format("{0}{1}Natureza Do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frmAcertoFinanceiroOperacoes_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Forwards both the key code and the Shift state, so a shortcut can tell a plain key from
        ' a Shift combination.
        Me.ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub
    Private Sub frmAcertoFinanceiroOperacoes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Every key press on the form goes to Enter_Tab.
        Call Enter_Tab(Me, e)
    End Sub

    Private Sub frmAcertoFinanceiroOperacoes_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Runs only when FormClosing has not cancelled the close.
        Me.LiberarRecursos()
    End Sub

    Private Sub Evento_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try

            ' Without X_Alterar nothing here runs: there is no prompt and no Dispose, and the
            ' close goes ahead.
            If _tbPermissoes.Fields("X_Alterar").Value = True Then

                If btnEditar.Enabled = False Then

                    ' vbDefaultButton3 makes Cancel the default, so pressing Enter keeps the form
                    ' open.
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", vbApplicationModal + vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)

                        Case vbCancel
                            ' Cancel, and a Yes whose save fails, stop the close; No lets it
                            ' proceed.
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            If Gravar() = True Then
                                ' Dispose is called here only when the MDI parent is closing.
                                ' Other close reasons are left to the normal close.
                                If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                            Else
                                e.Cancel = True
                            End If
                        Case vbNo
                            ' Answering No clears the main form's error markers before the unsaved
                            ' data is dropped.
                            Call frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select

                Else

                    If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()

                End If

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
#Region "Funções"
    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        Novo(True)
    End Sub
    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        ' Gravar returns a Boolean, which FormClosing uses, but the button ignores it.
        Gravar()
    End Sub
    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        Alterar()
    End Sub
    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        Excluir()
    End Sub
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Cancelar()
    End Sub
    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        ' Shows information for the table TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO, with an empty
        ' second argument.
        Informacao_Tabelas(Me, "TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO", "")
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub
    Private Sub btnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click
        Pesquisar()
    End Sub
    ''' <summary>
    ''' Despite the name, this is bound to MouseClick. A button pressed from the keyboard raises
    ''' Click but not MouseClick, so TAB is sent only when the mouse is used.
    ''' </summary>
    Private Sub TirarFocoBotaoPesquisa_GotFocus(sender As Object, e As EventArgs) Handles _
        btnContaContabil.MouseClick,
        btnContaCorrente.MouseClick,
        btnMoeda.MouseClick,
        btnTabelaContabil.MouseClick,
        btnHistoricoContabil.MouseClick,
        btnFiliaisPermitidas.MouseClick,
        btnRestringirSituacaoTitulo.MouseClick,
        btnContaContabilLancamentoDiario.MouseClick,
        btnHistoricoContabilLancamentoDiario.MouseClick,
        btnHistoricoContabilTroco.MouseClick,
        btnContaContabilTroco.MouseClick,
        btnHistoricoContabilResgate.MouseClick,
        btnContaCorrenteResgate.MouseClick,
        btnTabelaContabilTitulosTerceiros.MouseClick,
        btnHistoricoContabilTitulosTerceiros.MouseClick,
        btnContaContabilTituloTerceiros.MouseClick,
        btnCarteiraTituloTerceiros.MouseClick

        ' SendKeys sends to the active window, moving focus from the button to the next control in
        ' tab order.
        SendKeys.Send("{TAB}")

    End Sub

    Private Sub btnContaCorrente_Click(sender As Object, e As EventArgs) Handles btnContaCorrente.Click
        PesquisarContaCorrente(txtContaCorrente, lblContaCorrente)
    End Sub

    Private Sub btnMoeda_Click(sender As Object, e As EventArgs) Handles btnMoeda.Click

        ' The flag is cleared before the search opens, so a true value left by an earlier search
        ' cannot fill the currency fields.
        SelecionouRegistroPesquisa = False

        ' For this form, frm_Nome becomes "frmAcertoFinanceiroOperacoesMoeda".
        frm_Nome = Name & "Moeda"

        Call Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)

        If SelecionouRegistroPesquisa Then

            ' Passes the picked code, the currency table, the label, the text box and the column
            ' names DS_MOEDA and CD_MOEDA.
            BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_FINANCEIRO_MOEDAS", lblMoeda, txtMoeda, "DS_MOEDA", "CD_MOEDA", "", True, False)

        End If

    End Sub

    Private Sub btnContaContabil_Click(sender As Object, e As EventArgs) Handles btnContaContabil.Click
        PesquisarContaContabil(txtContaContabil, lblContaContabil)
    End Sub
    Private Sub btnHistoricoContabil_Click(sender As Object, e As EventArgs) Handles btnHistoricoContabil.Click
        PesquisarHistoricoContabil(txtHistoricoContabil, lblHistoricoContabil)
    End Sub
    Private Sub btnTabelaContabil_Click(sender As Object, e As EventArgs) Handles btnTabelaContabil.Click
        PesquisarTabelaContabil(txtTabelaContabil, lblTabelaContabil)
    End Sub
    Private Sub btnFiliaisPermitidas_Click(sender As Object, e As EventArgs) Handles btnFiliaisPermitidas.Click

        ' One parameter object holds the grid columns, table, SQL and multi-select switch, and is
        ' passed whole to the search form.
        Dim pesquisaFilial As New ParametrosPesquisa

        pesquisaFilial.tituloFormulario = "Pesquisa Filial"
        pesquisaFilial.AdicionarColunaGrid("Código", "CD_FILIAL", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        pesquisaFilial.AdicionarColunaGrid("Empresa", "CD_EMPRESA", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        pesquisaFilial.AdicionarColunaGrid("Nome", "DS_FILIAL", True, 400, True, True, DataGridViewContentAlignment.NotSet)
        pesquisaFilial.tabelaPesquisa = "TBL_EMPRESAS_FILIAIS"
        pesquisaFilial.sqlPesquisa = "SELECT CD_FILIAL , CD_EMPRESA, DS_FILIAL FROM TBL_EMPRESAS_FILIAIS"
        ' Multi-select lets codigoSelecionados carry several branch codes, which are written into
        ' the text box unchanged.
        pesquisaFilial.habilitaMultSelecao = True

        Dim fPesquisa As New frmPesquisaPadraoPraticagem(pesquisaFilial, 0)
        Call fPesquisa.ShowDialog()

        ' The text is replaced only when the flag is set; otherwise it is kept. codigoSelecionados
        ' is read before Dispose, because a form shown with ShowDialog is not disposed when it
        ' closes.
        If SelecionouRegistroPesquisa Then txtFiliaisPermitidas.Text = fPesquisa.codigoSelecionados
        fPesquisa.Dispose()


    End Sub

    Private Sub btnRestringirSituacaoTitulo_Click(sender As Object, e As EventArgs) Handles btnRestringirSituacaoTitulo.Click

        ' Same pattern as the branch search, here with two columns over the title situation table.
        Dim pesquisaFilial As New ParametrosPesquisa

        pesquisaFilial.tituloFormulario = "Pesquisa de situação de titulos"
        pesquisaFilial.AdicionarColunaGrid("Código", "CD_TIPO", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        pesquisaFilial.AdicionarColunaGrid("Descrição", "DS_DESCRICAO", True, 400, True, True, DataGridViewContentAlignment.NotSet)
        pesquisaFilial.tabelaPesquisa = "TBL_FINANCEIRO_TIPO_SITUACAO_TITULO"
        pesquisaFilial.sqlPesquisa = "SELECT CD_TIPO,DS_DESCRICAO FROM TBL_FINANCEIRO_TIPO_SITUACAO_TITULO"
        pesquisaFilial.habilitaMultSelecao = True

        Dim fPesquisa As New frmPesquisaPadraoPraticagem(pesquisaFilial, 0)
        Call fPesquisa.ShowDialog()

        ' As with branches, the text box is overwritten only when the flag reports a selection.
        If SelecionouRegistroPesquisa Then txtRestringirSituacaoTitulo.Text = fPesquisa.codigoSelecionados
        fPesquisa.Dispose()

    End Sub

    Private Sub btnCarteiraTituloTerceiros_Click(sender As Object, e As EventArgs) Handles btnCarteiraTituloTerceiros.Click

        ' Unlike the currency search, frm_Nome is set before the flag is reset. Both happen before
        ' Centra_Pesquisa, so the order has no effect.
        frm_Nome = Name & "Carteira"

        SelecionouRegistroPesquisa = False

        Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        If SelecionouRegistroPesquisa Then

            ' Fills the wallet text box and label from TBL_FINANCEIRO_CARTEIRA using DS_CARTEIRA
            ' and CD_CARTEIRA.
            Call BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_FINANCEIRO_CARTEIRA", lblCarteiraTituloTerceiros, txtCarteiraTituloTerceiros, "DS_CARTEIRA", "CD_CARTEIRA", "", True, False)

        End If

    End Sub

    ''' <summary>
    ''' These handlers reuse the three shared lookups, each with its own text box and label pair, so
    ''' adding a field only needs a new pair and a handler.
    ''' </summary>
    Private Sub btnContaContabilTituloTerceiros_Click(sender As Object, e As EventArgs) Handles btnContaContabilTituloTerceiros.Click
        PesquisarContaContabil(txtContaContabilTituloTerceiros, lblContaContabilTituloTerceiros)
    End Sub
    Private Sub btnHistoricoContabilTitulosTerceiros_Click(sender As Object, e As EventArgs) Handles btnHistoricoContabilTitulosTerceiros.Click
        PesquisarHistoricoContabil(txtHistoricoContabilTitulosTerceiros, lblHistoricoContabilTitulosTerceiros)
    End Sub
    Private Sub btnTabelaContabilTitulosTerceiros_Click(sender As Object, e As EventArgs) Handles btnTabelaContabilTitulosTerceiros.Click
        PesquisarTabelaContabil(txtTabelaContabilTitulosTerceiros, lblTabelaContabilTitulosTerceiros)
    End Sub
    Private Sub btnContaContabilTroco_Click(sender As Object, e As EventArgs) Handles btnContaContabilTroco.Click
        PesquisarContaContabil(txtContaContabilTroco, lblContaContabilTroco)
    End Sub
    Private Sub btnContaContabilLancamentoDiario_Click(sender As Object, e As EventArgs) Handles btnContaContabilLancamentoDiario.Click
        PesquisarContaContabil(txtContaContabilLancamentoDiario, lblContaContabilLancamentoDiario)
    End Sub
    Private Sub btnHistoricoContabilLancamentoDiario_Click(sender As Object, e As EventArgs) Handles btnHistoricoContabilLancamentoDiario.Click
        PesquisarHistoricoContabil(txtHistoricoContabilLancamentoDiario, lblHistoricoContabilLancamentoDiario)
    End Sub
    Private Sub btnHistoricoContabilResgate_Click(sender As Object, e As EventArgs) Handles btnHistoricoContabilResgate.Click
        PesquisarHistoricoContabil(txtHistoricoContabilResgate, lblHistoricoContabilResgate)
    End Sub
    Private Sub btnHistoricoContabilTroco_Click(sender As Object, e As EventArgs) Handles btnHistoricoContabilTroco.Click
        PesquisarHistoricoContabil(txtHistoricoContabilTroco, lblHistoricoContabilTroco)
    End Sub


#End Region

End Class
