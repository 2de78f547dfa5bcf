' Runs the pilotage maneuvers window for one service order: the constructor loads the order
' header, prepares a blank entry and fills the item grid, then menu buttons, lookup buttons and
' field validation drive saving, editing and recalculation. Module-level globals link this form to
' the search dialogs: SelecionouRegistroPesquisa and Codigo_Pesquisado carry the picked record
' back and are reset after each use. The ordemFaturada flag, set once from the order status,
' decides whether closing checks the pilot requirement and is passed on to the detail forms.
' Closing, by window or Escape, goes through one handler that may prompt to save.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frmOrdemServicoPraticagemManobras
    Inherits System.Windows.Forms.Form

    Dim Vetor_Dados_Atual(0) As String            'Vetor utilizado para armazenar os dados atuais da Ordem
    Dim Vetor_Dados_Anterior(0) As String        'Vetor utilizado para armazenar os dados anteriores da Ordem
    ''' <summary>
    ''' Key of the record for the change-history button; an Integer compared with Nothing is
    ''' compared with 0, so while this stays 0 the history button does nothing.
    ''' </summary>
    Dim codigoIdAtual As Integer = 0

    Public Sub New(codigoOrdem As String, statusOrdem As String)

        InitializeComponent()

        ' KeyPreview lets the form's KeyDown see keys before the focused control, which the
        ' shortcut handler below relies on.
        ShowInTaskbar = False
        MinimizeBox = False
        WindowState = FormWindowState.Maximized
        AutoScroll = True
        KeyPreview = True

        'Define a ordem de tabulação do sistema.
        Dim tom As nMivorio.TabOrder.TabOrderManager = New nMivorio.TabOrder.TabOrderManager(Me)
        Try
            ' AcrossFirst orders tabbing across a row of controls before moving down.
            tom.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            Get_Permissao_Usuario(_tbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Configuracoes_Formulario(Me)

            CarregarIconeBotoes()

            'Limpar os label de busca
            lblServico.Text = ""
            lblBerco.Text = ""
            lblTabelaPreco.Text = ""
            LimparLabelsNavio()

            ' When this combined permission and user-code expression is true, the constructor
            ' stops here, and the order header, entry fields and grid are never loaded.
            If Not _tbPermissoes.Fields("X_ACESSO").Value And Codigo_Usuario Then Exit Sub

            Dim sqlBusca = $"Select CD_ORDEM, CD_CLIENTE, DS_CLIENTE from TBL_ORDEM_SERVICO where CD_ORDEM = {CLng(Val(codigoOrdem))}"
            ' LocalizarDadosPorTag fills the header group's controls, matched by tag, from this
            ' query; if the order number returns no row, the form warns and closes.
            If Not LocalizarDadosPorTag(gpxCabecalho.Controls, "TBL_ORDEM_SERVICO", sqlBusca) Then
                MsgBox("Não existem manobras informadas", MsgBoxStyle.Exclamation, "Atenção")
                Me.Close()
                Exit Sub
            End If
            ' Status "2" or "7" sets ordemFaturada, which puts the buttons in mode 3, skips the
            ' pilot check on close, and goes to the praticante and rebocador detail forms.
            ordemFaturada = (statusOrdem = "2" Or statusOrdem = "7")

            ' Novo(False) prepares the entry fields before the grid for this order is filled, so
            ' the form opens ready for a new item.
            Novo(False)
            PesquisarDadosGrid()

            If ordemFaturada Then
                ControlarBotoes(3)
            End If

            VerificarConfiguracaoTotais()
            CarregarConfiguracoesGrid()
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza Do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub




#Region "Teclas de Atalhos"

    Private Sub frmOrdemServicoPraticagemManobras_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmOrdemServicoPraticagemManobras_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Enter_Tab(Me, e)
    End Sub

    Private Sub frmOrdemServicoPraticagemManobras_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        LiberarRecursos()
    End Sub

    Private Sub Evento_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If Not ordemFaturada Then
                ' For orders not flagged as faturada, the form cannot close until the pilot
                ' requirement for this launch passes; a failed check cancels the close.
                If Not ValidarObrigatoriedadePratico(CInt(Codigo_Usuario), CInt(txtLancamento.Text)) Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            ' The save prompt runs only for users with change permission; for anyone else nothing
            ' here runs and the close goes ahead.
            If _tbPermissoes.Fields("X_Alterar").Value = True Then
                ' A disabled edit button means the record is being entered or edited and is still
                ' unsaved.
                If Not btnEditar.Enabled Then
                    ' 32 + 3 + 512 is Question icon, Yes/No/Cancel buttons and the third button
                    ' (Cancel) as default.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", 32 + 3 + 512, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            ' A failed save cancels the close so the user's data stays on screen.
                            If Gravar() Then
                                ' Dispose is called only when the close comes from the MDI parent;
                                ' the Escape path also passes that reason so the form goes away
                                ' after Yes or No.
                                If e.CloseReason = CloseReason.MdiFormClosing Then
                                    Me.Dispose()
                                End If
                            Else
                                e.Cancel = True
                            End If
                        Case MsgBoxResult.No
                            ' Choosing No discards the changes and clears any error icons left on
                            ' the main form's ErrorProvider.
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                Else
                    If e.CloseReason = CloseReason.MdiFormClosing Then
                        Me.Dispose()
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Botões Barra dos Menu"

    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        Novo(True)
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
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
        Informacao_Tabelas(Me, "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS", "")
    End Sub

#End Region

#Region "Pesquisa Trigger"

    Private Sub btnServico_Click(sender As Object, e As EventArgs) Handles btnServico.Click
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqServicos, "frm_Servicos", False, False)

        ' The search dialog sets this shared flag; resetting it right away keeps a later lookup
        ' from reusing an old selection.
        If SelecionouRegistroPesquisa Then
            SelecionouRegistroPesquisa = False
            PesquisaServicoUnidade(CStr(Codigo_Pesquisado))
        End If
    End Sub

    Private Sub btnNavio_Click(sender As Object, e As EventArgs) Handles btnNavio.Click
        frmPraticagemNavio.ChamarFormularioPesquisa()
        If SelecionouRegistroPesquisa Then
            SelecionouRegistroPesquisa = False
            BuscaNomePesquisaSecundaria(CStr(Codigo_Pesquisado), "TBL_PRATICAGEM_NAVIO", lblNavio, txtNavio, "DS_PRATICAGEM_NAVIO", "CD_PRATICAGEM_NAVIO", "", True, False)
            ' Loads the values that depend on the ship once its name is shown.
            BuscaValoresDependentesNavio()
        End If
    End Sub

    Private Sub btnArmador_Click(sender As Object, e As EventArgs) Handles btnArmador.Click
        frmPraticagemArmador.ChamarFormularioPesquisa()
        If SelecionouRegistroPesquisa Then
            SelecionouRegistroPesquisa = False
            If BuscaNomePesquisaSecundaria(CStr(Codigo_Pesquisado), "TBL_PRATICAGEM_ARMADOR", lblArmador, txtArmador, "DS_PRATICAGEM_ARMADOR", "CD_PRATICAGEM_ARMADOR", "", True, False) Then
                ' An empty message clears the error icon once the armador code is found.
                Provider_Erro(frm_Principal.ErrorProvider, txtArmador, "", ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub

    Private Sub btnBerco_Click(sender As Object, e As EventArgs) Handles btnBerco.Click
        frmPraticagemBerco.ChamarFormularioPesquisa()
        If SelecionouRegistroPesquisa Then
            SelecionouRegistroPesquisa = False
            If BuscaNomePesquisaSecundaria(CStr(Codigo_Pesquisado), "TBL_PRATICAGEM_BERCO", lblBerco, txtBerco, "DS_PRATICAGEM_BERCO", "CD_PRATICAGEM_BERCO", "", True, False) Then
                Provider_Erro(frm_Principal.ErrorProvider, txtBerco, "", ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub

    Private Sub btnTabelaPreco_Click(sender As Object, e As EventArgs) Handles btnTabelaPreco.Click
        ' Both the ship and the service must be numeric codes, because the tariff filter is built
        ' from ship data and the service code.
        If IsNumeric(txtNavio.Text) And IsNumeric(txtServico.Text) Then
            Dim pp = New ParametrosPesquisa()
            pp.tituloFormulario = "Pesquisa de tabelas de preço"
            pp.AdicionarColunaGrid("Código", "CD_TABELA_PRECO", False, 160, True, False, DataGridViewContentAlignment.NotSet)
            pp.AdicionarColunaGrid("Nome", "DS_TABELA_PRECO", True, 400, True, True, DataGridViewContentAlignment.NotSet)
            pp.AdicionarColunaGrid("GRT Inicio", "VL_GRT_INICIAL", False, 100, True, False, DataGridViewContentAlignment.NotSet)
            pp.AdicionarColunaGrid("GRT Final", "VL_GRT_FINAL", False, 100, True, False, DataGridViewContentAlignment.NotSet)
            pp.AdicionarColunaGrid("Tipo Navio", "DS_PRATICAGEM_TIPO_NAVIO", False, 120, True, True, DataGridViewContentAlignment.NotSet)
            pp.AdicionarColunaGrid("Valor", "VL_VALOR", False, 100, False, False, DataGridViewContentAlignment.NotSet)

            pp.tabelaPesquisa = "TBL_TABELA_PRECOS"
            pp.sqlPesquisa = "SELECT DISTINCT TBL_TABELA_PRECOS.CD_TABELA_PRECO, DS_TABELA_PRECO, VL_GRT_FINAL, VL_GRT_INICIAL,DS_PRATICAGEM_TIPO_NAVIO,VL_VALOR
                                       FROM TBL_TABELA_PRECOS  
                                       JOIN TBL_TABELA_PRECOS_PRATICAGEM_MANOBRAS on TBL_TABELA_PRECOS.CD_TABELA_PRECO = TBL_TABELA_PRECOS_PRATICAGEM_MANOBRAS.CD_TABELA_PRECO  
                                       JOIN TBL_PRATICAGEM_TIPO_NAVIO on TBL_PRATICAGEM_TIPO_NAVIO.CD_PRATICAGEM_TIPO_NAVIO = TBL_TABELA_PRECOS_PRATICAGEM_MANOBRAS.CD_PRATICAGEM_TIPO_NAVIO"
            ' Filters tariffs by flag, ship type and service, and keeps rows whose GRT range holds
            ' the ship's GRT: a GRT of 5000 matches a table running 4000 to 6000 but not one
            ' running 6000 to 8000.
            pp.filtroSqlPesquisa = $"X_TIPO_BANDEIRA = {lblCodigoBandeira.Text} and TBL_PRATICAGEM_TIPO_NAVIO.CD_PRATICAGEM_TIPO_NAVIO = {lblCodigoTipoNavio.Text} and  VL_GRT_FINAL >= {FormatDecimalValue(lblGRT.Text)} and  VL_GRT_INICIAL <= {FormatDecimalValue(lblGRT.Text)} and CD_MATERIAL = {txtServico.Text}"

            Dim formularioPesquisa = New frmPesquisaPadraoPraticagem(pp, 0)
            formularioPesquisa.ShowDialog()

            ' Any close of the dialog without a pick, cancelling included, shows the not-found
            ' message.
            If SelecionouRegistroPesquisa Then
                SelecionouRegistroPesquisa = False
                BuscarValoresDependentesTabelaPreco(CStr(Codigo_Pesquisado))
            Else
                MsgBox("Nenhuma tabela encontrada com os dados especificados", MsgBoxStyle.Exclamation)
            End If
        Else
            MsgBox("É necessário informar o navio e serviço para então informa a tabela de preço", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub dgvDetalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgvDetalhamento.DoubleClick
        If dgvDetalhamento.RowCount > 0 Then
            ' Loads the clicked row's item, keyed by its CD_ITEM cell, into the entry fields.
            Localizar(dgvDetalhamento.CurrentRow.Cells("CD_ITEM").Value)
        End If
    End Sub

    Private Sub btnDetalhamentoPraticos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDetalhamentoPraticos.Click
        ' The pilot detail needs a saved record and a numeric item; the praticante and rebocador
        ' details below check only that the record is saved.
        If btnSalvar.Enabled OrElse Not IsNumeric(txtItem.Text) Then
            MsgBox("Salve ou selecione o serviço para acessar o detalhamento!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim frmManobras = New frmOrdemServicoPraticagemManobrasPratico(txtLancamento.Text, txtItem.Text)

        frmManobras.ShowDialog()
    End Sub

    Private Sub btnDetalhamentoPraticantes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDetalhamentoPraticantes.Click
        If btnSalvar.Enabled Then
            MsgBox("Salve o serviço para acessar o detalhamento!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim frmManobrasRebocador = New frmOrdemServicoPraticagemManobrasPraticante(txtLancamento.Text, txtItem.Text, ordemFaturada)

        frmManobrasRebocador.ShowDialog()
    End Sub

    Private Sub btnDetalhamentoRebocadores_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDetalhamentoRebocadores.Click
        If btnSalvar.Enabled Then
            MsgBox("Salve o serviço para acessar o detalhamento!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim frmManobrasRebocador = New frmOrdemServicoPraticagemManobrasRebocadores(txtLancamento.Text, txtItem.Text, ordemFaturada)

        frmManobrasRebocador.ShowDialog()
    End Sub

    ''' <summary>
    ''' After a mouse click on a lookup button, a TAB moves focus on to the next control so the
    ''' button does not keep it.
    ''' </summary>
    Private Sub TirarFocoBotaoPesquisa_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles btnArmador.MouseClick, btnBerco.MouseClick, btnNavio.MouseClick, btnServico.MouseClick, btnTabelaPreco.MouseClick
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub btnConfigurarColunasGrid_Click(sender As Object, e As EventArgs) Handles btnConfigurarColunasGrid.Click
        ConfigurarColunasGrid(Me.Name, dgvDetalhamento, False)
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click 'Botao Historico de Alteracoes
        ' Sets the global form name and record key that the change-log search reads, then opens
        ' it.
        If codigoIdAtual <> Nothing Then
            Variaveis.frm_Nome = "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS"
            Variaveis.Codigo_Pesquisado = codigoIdAtual
            Procedures.Centra_Pesquisa(My.Forms.frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

#End Region

#Region "Label Click"

    Private Sub lbkDescricaoArmador_Click(sender As Object, e As EventArgs) Handles lbkDescricaoArmador.Click
        CentraMDIFilho_Modal(frmPraticagemArmador)
    End Sub

    Private Sub lbkDescricaoBerco_Click(sender As Object, e As EventArgs) Handles lbkDescricaoBerco.Click
        CentraMDIFilho_Modal(frmPraticagemBerco)
    End Sub

    Private Sub lbkDescricaoServico_Click(sender As Object, e As EventArgs) Handles lbkDescricaoServico.Click
        CentraMDIFilho_Modal(frm_Servicos)
    End Sub

    Private Sub lbkDescricaoNavio_Click(sender As Object, e As EventArgs) Handles lbkDescricaoNavio.Click
        CentraMDIFilho_Modal(frmPraticagemNavio)
    End Sub

    Private Sub lbkDescricaoTabelaPreco_Click(sender As Object, e As EventArgs) Handles lbkDescricaoTabelaPreco.Click
        CentraMDIFilho_Modal(frm_Tabela_Precos)
    End Sub


#End Region

#Region "Validações"

    Private Sub txtObservacoes_KeyDown(sender As Object, e As KeyEventArgs) Handles txtObservacoes.KeyDown
        ' Enter in the observations box saves the record directly.
        If e.KeyCode = Keys.Enter Then Gravar()
    End Sub

    Private Sub txtNavio_Validating(sender As Object, e As EventArgs) Handles txtNavio.Validating
        ' The price table depends on the ship's attributes, so changing the ship clears any table
        ' already chosen.
        txtTabelaPreco.Text = ""
        lblTabelaPreco.Text = ""
        ' A known ship loads its dependent values; an unknown code clears the ship labels.
        If BuscaNomePesquisaSecundaria(txtNavio.Text, "TBL_PRATICAGEM_NAVIO", lblNavio, txtNavio, "DS_PRATICAGEM_NAVIO", "CD_PRATICAGEM_NAVIO", "", True, False) Then
            BuscaValoresDependentesNavio()
        Else
            LimparLabelsNavio()
        End If
    End Sub

    Private Sub txtTabelaPreco_Validating(sender As Object, e As CancelEventArgs) Handles txtTabelaPreco.Validating
        BuscarValoresDependentesTabelaPreco(txtTabelaPreco.Text)
    End Sub

    Private Sub txtArmador_Validating(sender As Object, e As CancelEventArgs) Handles txtArmador.Validating
        If BuscaNomePesquisaSecundaria(txtArmador.Text, "TBL_PRATICAGEM_ARMADOR", lblArmador, txtArmador, "DS_PRATICAGEM_ARMADOR", "CD_PRATICAGEM_ARMADOR", "", True, False) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtArmador, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txtServico_Validating(sender As Object, e As EventArgs) Handles txtServico.Validating
        If IsNumeric(txtServico.Text) Then
            PesquisaServicoUnidade(txtServico.Text)
        Else
            ' A blank or non-numeric service gets an error icon and loses its description.
            Provider_Erro(frm_Principal.ErrorProvider, txtServico, "É obrigatório informar o serviço", ErrorIconAlignment.MiddleLeft)
            lblServico.Text = ""
        End If
    End Sub

    Private Sub txtBerco_Validating(sender As Object, e As EventArgs) Handles txtBerco.Validating
        If BuscaNomePesquisaSecundaria(txtBerco.Text, "TBL_PRATICAGEM_BERCO", lblBerco, txtBerco, "DS_PRATICAGEM_BERCO", "CD_PRATICAGEM_BERCO", "", True, False) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtBerco, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub CamposNumerico_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtItem.KeyPress, txtQuantidade.KeyPress, txtDataInicio.KeyPress, txtHoraInicio.KeyPress, txtDataFim.KeyPress, txtHoraFim.KeyPress, txtArmador.KeyPress, txtNavio.KeyPress, txtTabelaPreco.KeyPress, txtBerco.KeyPress
        ' Numeros receives the typed character code and returns the code to keep, which replaces
        ' the keystroke.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub CamposNumericoFlutuantes_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCaladoFW.KeyPress, txtCaladoAFT.KeyPress, txtPorcentagemDesconto.KeyPress, txtValorDesconto.KeyPress, txtValorUnitario.KeyPress
        ' NumerosD also gets the active control's current text, so whether a key is kept can
        ' depend on what is already typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub CamposNumericosFlutuantes_Validating(sender As Object, e As EventArgs) Handles txtValorUnitario.LostFocus, txtValorUnitario.Validating, txtValorDesconto.LostFocus, txtValorDesconto.Validating, txtPorcentagemDesconto.LostFocus, txtPorcentagemDesconto.Validating, txtCaladoFW.LostFocus, txtCaladoFW.Validating, txtCaladoAFT.LostFocus, txtCaladoAFT.Validating
        ' Runs on both LostFocus and Validating, so the field is normalised and the total
        ' recalculated whenever focus leaves it.
        ValidarCampoNumericoFlutuante(DirectCast(sender, TextBox))
        CalculaTotal()
    End Sub

    Private Sub txtQuantidade_Validating(sender As Object, e As EventArgs) Handles txtQuantidade.Validating
        If IsNumeric(txtQuantidade.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtQuantidade, "", ErrorIconAlignment.MiddleLeft)
        Else
            ' A non-numeric quantity becomes 0 so the total calculation below gets a number.
            txtQuantidade.Text = "0"
        End If
        CalculaTotal()

        ' Recomputes the discount value from the percentage after the total changes: a total of
        ' 200 at 10 percent gives 20.
        txtValorDesconto.Text = txtValorTotal.Text * (txtPorcentagemDesconto.Text / 100)
    End Sub

    Private Sub txtValorDesconto_Validating(sender As Object, e As EventArgs) Handles txtValorDesconto.Validating
        ' A discount above the total resets both discount fields to 0 and returns focus here for a
        ' new value.
        If CDbl(txtValorDesconto.Text) > CDbl(txtValorTotal.Text) Then
            MsgBox("Valor do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            txtValorDesconto.Text = 0
            txtPorcentagemDesconto.Text = 0
            txtValorDesconto.Focus()
        ElseIf IsNumeric(txtValorTotal.Text) And txtValorTotal.Text > 0 Then
            txtPorcentagemDesconto.Text = (txtValorDesconto.Text / txtValorTotal.Text) * 100
        End If
    End Sub

    Private Sub txtPorcentagemDesconto_Validating(sender As Object, e As EventArgs) Handles txtPorcentagemDesconto.Validating
        ' A percentage above 100 resets both discount fields to 0 and sends focus back to the
        ' percentage.
        If txtPorcentagemDesconto.Text > 100 Then
            MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            txtPorcentagemDesconto.Text = 0
            txtValorDesconto.Text = 0.0

            txtPorcentagemDesconto.Focus()
        ElseIf IsNumeric(txtPorcentagemDesconto.Text) And txtPorcentagemDesconto.Text > 0 Then
            ' Discount value follows the percentage: 15 percent of a total of 400 gives 60.
            txtValorDesconto.Text = txtValorTotal.Text * (txtPorcentagemDesconto.Text / 100)
        End If
    End Sub

    Private Sub CampoData_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDataInicio.Validating, txtDataFim.Validating
        ' An empty date is allowed; a filled one that fails validation cancels the focus change so
        ' the user must correct it.
        If String.IsNullOrEmpty(DirectCast(sender, TextBox).Text.Trim) Then Exit Sub
        e.Cancel = Not ValidarDataTextBox(sender, False)
    End Sub

    Private Sub CampoHora_Validating(sender As Object, e As CancelEventArgs) Handles txtHoraInicio.Validating, txtHoraFim.Validating
        ' Same rule as dates: blank passes, an invalid time keeps focus in the box.
        If String.IsNullOrEmpty(DirectCast(sender, TextBox).Text.Trim) Then Exit Sub
        e.Cancel = Not ValidarHoraTextBox(sender)
    End Sub

    Private Sub bar_Menu_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape builds close arguments with the MDI reason and runs the closing handler
            ' directly, so the same permission check, save prompt and dispose apply.
            Dim ev = New FormClosingEventArgs(CloseReason.MdiFormClosing, True)
            Evento_FormClosing(Me, ev)
        End If
    End Sub

#End Region

#Region "Métodos Form"

    ''' <summary>
    ''' Each button takes its icon by fixed index from the main form's shared image list, so these
    ''' indexes must match that list's order.
    ''' </summary>
    Private Sub CarregarIconeBotoes()
        'Carrega Icones dos Botões com ImageList
        btnAjuda.Image = frm_Principal.img_Menus.Images(7)
        btnCancelar.Image = frm_Principal.img_Menus.Images(6)
        btnEditar.Image = frm_Principal.img_Menus.Images(1)
        btnExcluir.Image = frm_Principal.img_Menus.Images(2)
        btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        bar_Menu.ImageList = frm_Principal.img_Menus
        btnNovo.Image = frm_Principal.img_Menus.Images(0)
        btnSalvar.Image = frm_Principal.img_Menus.Images(5)
        btnDetalhamento.Image = frm_Principal.img_Menus.Images(10)
        btnConfigurarColunasGrid.Image = frm_Principal.img_Menus.Images(113)
        btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
    End Sub


#End Region

End Class
