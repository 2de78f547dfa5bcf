''' <summary>
''' Maintains the instalments of one third-party title inside a financial settlement. The
''' constructor loads the title header by id, reads the title total, fills the instalment grid and
''' opens a blank instalment. Toolbar buttons and shortcut keys lead to Novo, Gravar, Alterar,
''' Excluir and Cancelar, which all pass through ControlarBotoes to switch between add, edit and
''' browse states. The enabled flags of btnEditar, btnSalvar and btnExcluir are the only record of
''' which state is active, so other methods test them instead of a mode field. Closing is refused
''' while the instalment sum differs from the title total.
''' </summary>
Public Class frmAcertoFinanceiroTitulosTerceirosParcelas

    'Declarations
    Dim codigoIdAtual As Integer = 0
    ''' <summary>
    ''' These three values are the only commands ControlarBotoes acts on; any other byte matches no
    ''' Case and leaves every button unchanged.
    ''' </summary>
    Private Const ADICIONAR_REGISTRO As Byte = 1
    Private Const ALTERAR_REGISTRO As Byte = 2
    Private Const LOCALIZAR_REGISTRO As Byte = 3

    Public Sub New(ByVal codigoTituloTerceiro As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.ShowInTaskbar = False
        Me.MinimizeBox = False
        ' KeyPreview lets the form's KeyDown and KeyPress handlers see keys before the focused
        ' control, which the shortcut keys and Enter-to-Tab depend on.
        Me.WindowState = FormWindowState.Maximized
        Me.AutoScroll = True
        Me.KeyPreview = True

        ' Processa a Proxima Caixa de Texto Pressionando ENTER
        Dim tab_order As nMivorio.TabOrder.TabOrderManager = New nMivorio.TabOrder.TabOrderManager(Me)

        Try
            ' Altera a ordem de processamento do controles de acordo com a tula
            tab_order.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            ' Dicas para Barra de Menu
            Call Dicas_BarraMenu(Me, bar_Menu)

            ' Configura os Campos do Formulário ( Componentes não possuem Design Prório para Formatação
            Call Carrega_Configuracoes_Formulario(Me)

            ' Carrega Icones para Botões
            Call CarregarIconeBotoes()

            Dim sql As Text.StringBuilder = New Text.StringBuilder

            ' The alias CD_TITULO_TERCEIRO lets the header id reach the header control for that
            ' column, and the later queries all read txtCodigoTituloTerceiro, so this load must
            ' come before PesquisarDadosGrid and Novo.
            sql.Append("SELECT TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS.CD_ID as CD_TITULO_TERCEIRO, CD_CLIENTE, TBL_ENTIDADES.DS_ENTIDADE, TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS.CD_FORMA_PAGAMENTO, TBL_FINANCEIRO_FORMAS_PAGAMENTO.DS_FORMA_PAGAMENTO, TBL_FINANCEIRO_CARTEIRA.CD_CARTEIRA, TBL_FINANCEIRO_CARTEIRA.DS_CARTEIRA ")
            sql.Append("FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS ")
            sql.Append("INNER JOIN TBL_ENTIDADES ON TBL_ENTIDADES.CD_ENTIDADE = TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS.CD_CLIENTE ")
            sql.Append("INNER JOIN TBL_FINANCEIRO_FORMAS_PAGAMENTO ON TBL_FINANCEIRO_FORMAS_PAGAMENTO.CD_FORMA_PAGAMENTO = TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS.CD_FORMA_PAGAMENTO ")
            sql.Append("INNER JOIN TBL_FINANCEIRO_CARTEIRA ON TBL_FINANCEIRO_CARTEIRA.CD_CARTEIRA = TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS.CD_CARTEIRA ")
            sql.Append($"WHERE TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS.CD_ID = {codigoTituloTerceiro}")

            ' If the header is not found, the total, grid and first blank instalment are skipped
            ' and the buttons keep their designer state.
            If Not (LocalizarDadosPorTag(Me.gpxCabecalho.Controls, "TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS", sql.ToString())) Then
                Exit Sub
            End If

            ' The default uses a comma decimal separator, the same format the "0,00" checks
            ' elsewhere in this form compare against.
            Me.txtValorTotalTitulo.Text = retornarValorConsulta(Of String)($"SELECT VL_TITULO from TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS WHERE CD_ID = {codigoTituloTerceiro}", "0,00")

            PesquisarDadosGrid()

            ' False skips the btnNovo check and the save prompt, since nothing has been typed yet.
            Call Novo(False)
        Catch ex As Exception
            ' A failure anywhere in the loading is only reported, so the form still opens with
            ' whatever was loaded before the error.
            Call Trata_Erros(ex.Message & vbNewLine &
                   "Natureza Do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub frmAcertoFinanceiroTitulosTerceirosParcelas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Every key goes to the dispatcher, which ignores any combination with Shift held.
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)

    End Sub

    Private Sub frmAcertoFinanceiroTitulosTerceirosParcelas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Call Enter_Tab(Me, e)

    End Sub

    Private Sub Evento_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' The total check runs first, so a mismatched sum blocks closing even when the user would
        ' have discarded the current instalment.
        If Not VerificarTotalParcelas() Then
            e.Cancel = True
            Exit Sub
        End If

        ' btnEditar is disabled only in add and edit mode, so this branch means an instalment may
        ' be unsaved.
        If Not btnEditar.Enabled Then
            ' DefaultButton3 makes Cancel the default answer, so pressing Enter keeps the form
            ' open.
            Select Case MsgBox("Parcela " & Me.txtNumeroParcela.Text & " não salva." & Chr(13) & "Salvar Registro?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                Case MsgBoxResult.Cancel
                    e.Cancel = True
                    Exit Sub
                Case MsgBoxResult.Yes
                    If Gravar() Then
                        ' Dispose is called explicitly when the close comes from the parent MDI
                        ' form or from the Escape handler, which sends that reason.
                        If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    Else
                        e.Cancel = True
                    End If
                Case MsgBoxResult.No
                    frm_Principal.ErrorProvider.Clear()
                    If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
            End Select
        Else
            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
        End If

    End Sub

    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click

        Call Novo(True)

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

        Informacao_Tabelas(Me, "TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS_PARCELAS")

    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Me.Close()

    End Sub

    Private Sub btnCarteira_Click(sender As Object, e As EventArgs) Handles btnCarteira.Click

        ' frm_Nome and SelecionouRegistroPesquisa are shared with the lookup form; resetting the
        ' flag first stops an earlier search's selection from being applied here.
        frm_Nome = Me.Name
        SelecionouRegistroPesquisa = False

        Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira")
        If SelecionouRegistroPesquisa Then
            BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_FINANCEIRO_CARTEIRA", Me.lblCarteira, Me.txtCarteira, "DS_CARTEIRA", "CD_CARTEIRA")
        End If

    End Sub

    Private Sub dgvDetalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgvDetalhamento.DoubleClick

        If Me.dgvDetalhamento.RowCount > 0 Then
            ' The grid value is the instalment number only; Localizar pairs it with the title id
            ' to find the row.
            Localizar(Me.dgvDetalhamento.CurrentRow.Cells("NR_PARCELA").Value)
        End If

    End Sub

    ''' <summary>
    ''' Despite its name this handles MouseClick, sending TAB so focus moves on after the lookup
    ''' button is clicked.
    ''' </summary>
    Private Sub TirarFocoBotaoPesquisa_GotFocus(sender As Object, e As EventArgs) Handles btnCarteira.MouseClick

        SendKeys.Send("{TAB}")

    End Sub

    Private Sub CamposNumerico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCarteira.KeyPress,
                                                                                                                                    txtDataVencimento.KeyPress

        ' The typed character is replaced with whatever code Numeros returns for it, rather than
        ' being cancelled through e.Handled.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub CamposNumericoFlutuantes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValorParcela.KeyPress

        ' NumerosD also gets the text already in the active control, so its result for a key can
        ' depend on what has been typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub CamposNumericosFlutuantes_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtValorParcela.Validating

        ValidarCampoNumericoFlutuante(CType(sender, TextBox))

    End Sub

    Private Sub txtData_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataVencimento.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txtDataVencimento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDataVencimento.Validating

        ' An empty date is not checked here; its error icon is cleared and the required-date rule
        ' is left to ValidarDadosInformados at save time.
        If Not String.IsNullOrEmpty(Me.txtDataVencimento.Text.Trim()) Then
            e.Cancel = Not ValidarDataTextBox(sender, False)
        Else
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtDataVencimento, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If

    End Sub

    Private Sub bar_Menu_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown

        If e.KeyCode = Keys.Escape Then
            ' The args start with Cancel set to True, so the window is not closed by the
            ' framework; it closes only through the Dispose calls in the closing handler.
            Dim e_close As FormClosingEventArgs = New FormClosingEventArgs(CloseReason.MdiFormClosing, True)

            Call Evento_FormClosing(Me, e_close)
        End If

    End Sub

    Private Sub txtCarteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCarteira.Validating

        BuscaNomePesquisaSecundaria(Me.txtCarteira.Text, "TBL_FINANCEIRO_CARTEIRA", Me.lblCarteira, Me.txtCarteira, "DS_CARTEIRA", "CD_CARTEIRA")

    End Sub

    Private Sub txtObservacoes_KeyDown(sender As Object, e As KeyEventArgs) Handles txtObservacoes.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' Gravar returns at once in browse mode because btnSalvar is disabled there, so Enter
            ' saves only while adding or editing.
            Call Gravar()
        End If

    End Sub

    Private Sub CarregarIconeBotoes()

        ' Each icon is picked by its index in the main form's image list, so reordering that list
        ' changes the icons here.
        btnAjuda.Image = frm_Principal.img_Menus.Images(7)
        btnCancelar.Image = frm_Principal.img_Menus.Images(6)
        btnEditar.Image = frm_Principal.img_Menus.Images(1)
        btnExcluir.Image = frm_Principal.img_Menus.Images(2)
        btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        Me.bar_Menu.ImageList = frm_Principal.img_Menus
        btnNovo.Image = frm_Principal.img_Menus.Images(0)
        btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        btnSalvar.Image = frm_Principal.img_Menus.Images(5)
        btnGerarParcelas.Image = frm_Principal.img_Menus.Images(11)

    End Sub

    Private Function VerificarTotalParcelas() As Boolean

        ' Text that cannot be read counts as zero. For example a title of 300,00 with instalments
        ' summing to 250,00 gives the "does not total" message, 350,00 gives "exceeds", and an
        ' empty title with no instalments passes.
        If ToDecimal(Me.txtValorTotalTitulo.Text, 0) = ToDecimal(Me.txtValorTotalParcelas.Text, 0) Then
            Return True
        End If

        If ToDecimal(Me.txtValorTotalTitulo.Text, 0) < ToDecimal(Me.txtValorTotalParcelas.Text, 0) Then
            MsgBox("O valor das total parcelas excede o total do título!",
                   MsgBoxStyle.Critical,
                   "Erro de Totalização")
        Else
            MsgBox("O valor das parcelas não totaliza o valor do título!",
                   MsgBoxStyle.Critical,
                   "Erro de Totalização")
        End If

        Return False

    End Function

    Private Sub Localizar(ByVal numeroParcela As String)

        ' numeroParcela is placed into the query text as given; callers pass a grid value or a
        ' number already checked with IsNumeric.
        Dim sql As String = $"SELECT NR_PARCELA, DT_VENCIMENTO, TBL_FINANCEIRO_CARTEIRA.CD_CARTEIRA,TBL_FINANCEIRO_CARTEIRA.DS_CARTEIRA, VL_PARCELA, DS_OBSERVACOES
                        FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS_PARCELAS
                        LEFT JOIN TBL_FINANCEIRO_CARTEIRA ON TBL_FINANCEIRO_CARTEIRA.CD_CARTEIRA = TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS_PARCELAS.CD_CARTEIRA
                        WHERE CD_TITULO_TERCEIRO = {txtCodigoTituloTerceiro.Text} AND NR_PARCELA = {numeroParcela}"

        ' The load targets all of Me.Controls, not only pnlParcela, using the tags to match
        ' columns to controls.
        If LocalizarDadosPorTag(Me.Controls, "TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS_PARCELAS", sql) Then

            Call ControlarBotoes(LOCALIZAR_REGISTRO)
            ' The load query does not return CD_ID, so the row id is fetched with a second query
            ' on the same title and number.
            codigoIdAtual = retornarValorConsulta(Of Integer)($"SELECT CD_ID FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS_PARCELAS WHERE CD_TITULO_TERCEIRO = {txtCodigoTituloTerceiro.Text} AND NR_PARCELA = {numeroParcela}")
        Else
            ' The number was not found, so start a new instalment instead, discarding whatever is
            ' on screen.
            If txtValorParcela.Enabled Then
                txtValorParcela.Focus()
            End If
            txtValorParcela.Text = "0,00"
            Call Novo(False)
        End If

    End Sub

    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As Keys, ByVal Shift As Boolean)

        If Shift Then Exit Sub

        Select Case KeyCode
            Case Cd_Cancelar
                Cancelar()
            Case Cd_Editar
                Alterar()
            Case Cd_Excluir
                Excluir()
            Case Cd_InfoTab
                Informacao_Tabelas(Me, "TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS_PARCELAS")
            Case Cd_Novo
                Novo(True)
            Case Cd_Sair
                Me.Close()
            Case Cd_Salvar
                Gravar()
            ' F5 opens the lookup for the focused field; only the wallet field has one.
            Case Keys.F5
                ChamarPesquisasSecundariosDigitacao()
        End Select

    End Sub

    ''' <summary>
    ''' Returns True only after a successful write; the closing handler and Novo treat False as a
    ''' reason to stop.
    ''' </summary>
    Private Function Gravar() As Boolean

        ' Guards the shortcut-key and Enter-key paths, which reach here even in browse mode.
        If Not btnSalvar.Enabled Then
            Return False
        End If

        If Not ValidarDadosInformados() Then
            Return False
        End If

        ' Title id and instalment number together identify the row the tagged controls are written
        ' to.
        Dim sql As String = $"NR_PARCELA = {Me.txtNumeroParcela.Text} and CD_TITULO_TERCEIRO = {txtCodigoTituloTerceiro.Text}"

        If GravarDadosPorTagFiltro(Me.Controls, "TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS_PARCELAS", sql) Then
            Call ControlarBotoes(LOCALIZAR_REGISTRO)

            ' Refreshing the grid also recomputes txtValorTotalParcelas, which the closing check
            ' compares with the title total.
            PesquisarDadosGrid()

            Return True
        End If

        Return False

    End Function

    Private Sub Alterar()

        If Not btnEditar.Enabled Then
            Exit Sub
        End If

        Call ControlarBotoes(ALTERAR_REGISTRO)

        ' Focus goes to the wallet code, the first field the user is expected to change.
        txtCarteira.Focus()

    End Sub

    Private Sub Excluir()

        ' In browse mode btnExcluir is disabled and this branch only asks whether to drop the
        ' screen; in add and edit mode it deletes the row with the shown title and number.
        If Not btnExcluir.Enabled Then

            If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
        Else

            'Variável de status
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            ' DoEvents lets the status text paint before the confirmation dialog blocks.
            Application.DoEvents()

            If MsgBox($"Confirma Exclusão da parcela {txtNumeroParcela.Text}?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            ' The matching Loading_Fim is in the add branch of ControlarBotoes, reached through
            ' Novo(False) at the end of this method.
            Call Loading_Inicia(False)

            Try
                ' A failed delete is only reported; the grid refresh and the reset to a new
                ' instalment still run.
                Call Deleta_Dados("TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS_PARCELAS", $"CD_TITULO_TERCEIRO = {txtCodigoTituloTerceiro.Text} and NR_PARCELA = {txtNumeroParcela.Text}")

            Catch ex As Exception
                Call Trata_Erros(ex.Message & vbNewLine &
                       "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
            End Try

            PesquisarDadosGrid()
        End If

        ' Both branches end on a blank instalment with the next free number.
        Call Novo(False)

    End Sub

    ''' <summary>
    ''' Marks each missing field on the shared ErrorProvider, then asks Verifica_ErrorProvider
    ''' whether any error is set, which also counts icons left by the Validating handlers.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean

        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        Application.DoEvents()

        ' "0,00" is treated the same as an empty value, so an instalment of zero cannot be saved.
        If txtValorParcela.Text = "" Or txtValorParcela.Text = "0,00" Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txtValorParcela, "É obrigatorio informar o valor da parcela")
        End If

        If txtDataVencimento.Text = "" Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txtDataVencimento, "É obrigatório informar a data de vencimento")
        End If

        frm_Principal.st_Status.Text = "Pronto."

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", 48, My.Application.Info.Title)
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' validarRegistro is True only for user actions; internal resets pass False to skip the button
    ''' check and the save prompt.
    ''' </summary>
    Private Sub Novo(ByVal validarRegistro As Boolean)

        'Variável de status
        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        Application.DoEvents()

        If validarRegistro Then
            If Not btnNovo.Enabled Then Exit Sub

            ' The prompt appears only in add or edit mode with a value typed. Answering No
            ' discards it, and answering Yes with a failed save stops the new instalment.
            If Not btnEditar.Enabled AndAlso
               btnSalvar.Enabled AndAlso
               txtValorParcela.Text <> "" Then
                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes AndAlso Not Gravar() Then Exit Sub
            End If
        End If

        Call ControlarBotoes(ADICIONAR_REGISTRO)
        ' Zero means no stored instalment is on screen.
        Me.codigoIdAtual = 0

        frm_Principal.st_Status.Text = "Pronto."

    End Sub

    Private Sub Cancelar()

        ' In add mode the number shown is one past the highest stored, so Localizar finds no row
        ' and starts a new instalment again. For example with 3 stored, Cancel on number 4 shows a
        ' blank number 4.
        If IsNumeric(Me.txtNumeroParcela.Text) Then
            Call Localizar(Me.txtNumeroParcela.Text)
        Else
            Call ControlarBotoes(ADICIONAR_REGISTRO)
        End If

    End Sub

    Private Sub ControlarBotoes(ByVal Comando As Byte)

        Dim frm As System.Windows.Forms.Form
        Dim bar As System.Windows.Forms.ToolStrip

        Try
            'Variável de status
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' While the settlement form's lot field is disabled, every command is forced to browse
            ' mode, so the instalments stay read-only.
            If Not frmAcertoFinanceiro.txtLote.Enabled Then
                Comando = LOCALIZAR_REGISTRO
            End If

            Select Case Comando
                Case ADICIONAR_REGISTRO

                    btnCancelar.Enabled = True
                    btnEditar.Enabled = False
                    btnExcluir.Enabled = True
                    btnNovo.Enabled = False
                    btnSalvar.Enabled = True

                    ' Fields are cleared and then enabled; txtNumeroParcela is disabled again
                    ' below, so the number is always assigned by this method.
                    Call InicializaCamposPorTag(Me.pnlParcela.Controls)
                    Call DesabilitarControles(Me.pnlParcela.Controls, True)

                    frm_Principal.ErrorProvider.Clear()

                    txtNumeroParcela.Enabled = False

                    btnCarteira.Enabled = True

                    Call Loading_Fim(False)

                    ' The next number is the highest stored plus one. If 3 is the highest the new
                    ' one is 4, and with no instalments MAX is empty, the "0" default applies and
                    ' the result is 1.
                    txtNumeroParcela.Text = ToInteger(retornarValorConsulta(Of String)($"select max(NR_PARCELA) from TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS_PARCELAS where CD_TITULO_TERCEIRO = {txtCodigoTituloTerceiro.Text}", "0")) + 1


                Case ALTERAR_REGISTRO

                    btnCancelar.Enabled = True
                    btnEditar.Enabled = False
                    btnExcluir.Enabled = True
                    btnSalvar.Enabled = True

                    Call DesabilitarControles(Me.pnlParcela.Controls, True)

                    txtNumeroParcela.Enabled = False

                    btnCarteira.Enabled = True

                    frm = Me : bar = bar_Menu
                    Call SetarFocoBarMenu(frm, bar)
                    bar_Menu = bar

                Case LOCALIZAR_REGISTRO

                    ' Browse mode locks every panel field; only the toolbar stays usable.
                    Call DesabilitarControles(Me.pnlParcela.Controls, False)

                    btnCancelar.Enabled = False
                    btnEditar.Enabled = True
                    btnExcluir.Enabled = False
                    btnNovo.Enabled = True
                    btnSalvar.Enabled = False

                    btnCarteira.Enabled = False

                    txtNumeroParcela.Enabled = False

                    frm = Me : bar = bar_Menu
                    Call SetarFocoBarMenu(frm, bar)
                    bar_Menu = bar

                    frm_Principal.ErrorProvider.Clear()

            End Select

            ' Focus is taken only when this form is the active MDI child, so a refresh of a
            ' background window does not pull focus to it.
            If frm_Principal.ActiveMdiChild Is Me Then
                Me.bar_Menu.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                  "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when the title has no instalments; on an error it is only reported and the
    ''' Function's default False is returned. Callers here ignore the result.
    ''' </summary>
    Private Function PesquisarDadosGrid() As Boolean

        Try
            Dim sql As String = $"SELECT NR_PARCELA, DT_VENCIMENTO,VL_PARCELA,DS_CARTEIRA,DS_OBSERVACOES
                                          FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS_PARCELAS
                                          LEFT JOIN TBL_FINANCEIRO_CARTEIRA ON TBL_FINANCEIRO_CARTEIRA.CD_CARTEIRA = TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS_PARCELAS.CD_CARTEIRA
                                          WHERE CD_TITULO_TERCEIRO = {txtCodigoTituloTerceiro.Text}"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            Dim ds As New DataSet
            Dim bs As New BindingSource

            Call Set_Data_Pesquisa(sql, ds, "TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS_PARCELAS")

            bs = New BindingSource With {
                .DataSource = ds,
                .DataMember = "TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS_PARCELAS"
            }

            ' The user's saved sort order is applied before the grid is bound.
            Call Ordenar_Dados_Configuracao_Usuario(bs)

            Me.dgvDetalhamento.DataSource = bs

            Me.txtTotalQuantidade.Text = bs.Count
            ' SUM gives no value when there are no instalments, and the "" default is then read as
            ' zero by the closing check.
            Me.txtValorTotalParcelas.Text = retornarValorConsulta(Of String)($"select SUM(VL_PARCELA) from TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS_TERCEIROS_PARCELAS WHERE CD_TITULO_TERCEIRO = {txtCodigoTituloTerceiro.Text}", "")

            frm_Principal.st_Status.Text = "Pronto."

            Return bs.Count = 0

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                  "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try

    End Function

    'Chama as pesquisas secundárias durante a digitação
    Public Sub ChamarPesquisasSecundariosDigitacao()

        ' F5 does something only while the wallet field has focus; in every other field it is
        ' ignored.
        If txtCarteira.Focused Then
            btnCarteira.PerformClick()
        End If

    End Sub

    Private Sub btnGerarParcelas_Click(sender As Object, e As EventArgs) Handles btnGerarParcelas.Click

        ' After generation the form goes to add mode, whose MAX query sees the generated rows, and
        ' then the grid and total are reloaded.
        frmAcertoFinanceiroTitulosTerceiros.GerarParcelasTitulo()
        ControlarBotoes(ADICIONAR_REGISTRO)
        PesquisarDadosGrid()

    End Sub

End Class
