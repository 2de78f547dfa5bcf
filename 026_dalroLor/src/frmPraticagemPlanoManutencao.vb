''' <summary>
''' A Windows Forms screen for creating, viewing, editing and deleting maintenance plans in
''' TBL_PRATICAGEM_PLANO_MANUTENCAO, each of which is tied to one launch (lancha). Buttons and
''' shortcut keys all lead into the same routines (Novo, Gravar, Alterar, Excluir, Cancelar,
''' Pesquisar and Localizar). Those routines use ControlarBotoes to switch the form between add,
''' edit and locate modes. Which buttons are enabled then acts as the form's state: a disabled
''' btnEditar means an edit is in progress, and an enabled btnSalvar means saving is allowed.
''' Permissions are read once at load into _tbPermissoes and gate every mode change. Each time a
''' record is located, a snapshot of the screen is kept so that the next save can log what changed.
''' </summary>
Public Class frmPraticagemPlanoManutencao

    ''' <summary>
    ''' Permission flags (X_INCLUIR, X_ALTERAR, X_EXCLUIR) for the current user, filled at load and
    ''' read by ControlarBotoes and the closing handler; closed in LiberarRecursos.
    ''' </summary>
    Private _tbPermissoes As ADODB.Recordset

    ''' <summary>
    ''' Code of the record last loaded by Localizar, or 0 after Novo; txtCodigo_Validating compares
    ''' against it so that leaving the field on the same code does not reload the record.
    ''' </summary>
    Dim codigoAtual As Object = 0
    ''' <summary>
    ''' Screen snapshot taken on each locate; the one-element initial size matters because
    ''' ControlarBotoes writes the change log only when the previous snapshot has more than one
    ''' element.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Mode codes passed to ControlarBotoes.
    ''' </summary>
    Const ADICIONAR_REGISTRO As Byte = 1
    Const ALTERAR_REGISTRO As Byte = 2
    Const LOCALIZAR_REGISTRO As Byte = 3

#Region "Eventos"
    ''' <summary>
    ''' Permissions must be loaded before anything that reads _tbPermissoes, such as the closing
    ''' handler or ControlarBotoes, runs.
    ''' </summary>
    Private Sub frmPraticagemPlanoManutencao_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim _tbo As nMivorio.TabOrder.TabOrderManager = New nMivorio.TabOrder.TabOrderManager(Me)

        Try

            'TabOrder
            _tbo.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst) 'AcrossFirst / DownFirst

            Get_Permissao_Usuario(_tbPermissoes, Me)

            'Dicas Botão Menu
            Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Configuracoes_Formulario(Me)

            CarregarIconeBotoes()

        Catch ex As Exception
            ' Errors are reported with the failing method's name appended rather than thrown, so
            ' the form still opens.
            Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Form-level key handling routes shortcut keys to the same routines the menu buttons use.
    ''' </summary>
    Private Sub frmPraticagemPlanoManutencao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmPraticagemPlanoManutencao_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        'Salta Linha ao Pressionar Enter
        Enter_Tab(Me, e)
    End Sub

    Private Sub frmPraticagemPlanoManutencao_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        LiberarRecursos()
    End Sub

    ''' <summary>
    ''' Runs only for users with X_Alterar; a disabled btnEditar means the form is in add or edit
    ''' mode, so there may be unsaved input to ask about.
    ''' </summary>
    Private Sub Evento_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            'ADMINISTRADOR
            If _tbPermissoes.Fields("X_Alterar").Value = True Then

                'HOUVE ALTERAÇÕES EM ALGUM CAMPO ?
                If btnEditar.Enabled = False Then 'SIM ! PERGUNTA DE SALVAMENTO

                    ' DefaultButton3 makes Cancel the default, so pressing Enter at the prompt
                    ' keeps the form open.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)

                        Case MsgBoxResult.Yes 'SIM!

                            ' If the save fails, for example because validation flagged a field,
                            ' the close is cancelled so that the user can correct the input.
                            If Gravar() Then
                                'FOI UM COMPONENTE?
                                If e.CloseReason = CloseReason.MdiFormClosing Then
                                    'SIM! UTILIZAR DISPOSE
                                    Me.Dispose()
                                End If
                            Else
                                e.Cancel = True
                            End If
                        Case MsgBoxResult.No 'NÃO!

                            'LIMPA MENSAGENS DE ERRO, CASO TENHAM ACONTECIDO
                            frm_Principal.ErrorProvider.Clear()

                            'FOI UM COMPONENTE?
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                'SIM! UTILIZAR DISPOSE
                                Me.Dispose()
                            End If

                        Case MsgBoxResult.Cancel 'CANCELAR

                            'NÃO FECHA O SISTEMA
                            e.Cancel = True

                    End Select
                Else 'NÃO ! FECHAR O SISTEMA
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
#Region "Formulário"

    Private Sub btnLancha_Click(sender As Object, e As EventArgs) Handles btnLancha.Click
        PesquisarLancha()
    End Sub

    Private Sub btnNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNovo.Click
        Novo(True)
    End Sub

    Private Sub btnSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalvar.Click
        Gravar()
    End Sub

    Private Sub btnEditar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditar.Click
        Alterar()
    End Sub

    Private Sub btnExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcluir.Click
        Excluir()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Cancelar()
    End Sub

    Private Sub btnInformacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInformacao.Click
        Informacao_Tabelas(Me, "TBL_PRATICAGEM_PLANO_MANUTENCAO", "")
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    Private Sub btnPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPesquisar.Click
        Pesquisar()
    End Sub

    ''' <summary>
    ''' When the plan is marked with status index 0, the form checks whether the chosen launch
    ''' already has such a plan; if one exists, PesquisarPlanoAtivoLancha clears the launch and the
    ''' status is switched to index 1.
    ''' </summary>
    Private Sub cmbTipoBandeira_SelectedIndexChanged(sender As Object, e As EventArgs)
        If cmbAtivo.SelectedIndex = 0 Then
            If IsNumeric(txtLancha.Text) Then
                If PesquisarPlanoAtivoLancha(txtLancha.Text) Then
                    cmbAtivo.SelectedIndex = 1
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The services detail form is keyed by txtCodigo, so it is opened only once the plan has been
    ''' saved, which is when btnSalvar is disabled.
    ''' </summary>
    Private Sub btnDetalhamentoServicos_Click(sender As Object, e As EventArgs) Handles btnDetalhamentoServicos.Click

        If btnSalvar.Enabled Then
            MsgBox("Salve o plano de manutenção para acessar o detalhamento", vbExclamation, My.Application.Info.Title)
            Exit Sub
        End If

        Centra_Detalhamento(New frmPraticagemPlanoManutencaoServicos(txtCodigo.Text), 0)

    End Sub

    ''' <summary>
    ''' Pressing Enter on the last field (the status combo) saves directly.
    ''' </summary>
    Private Sub cmbAtivo_KeyDown(sender As Object, e As KeyEventArgs) Handles cmbAtivo.KeyDown

        If e.KeyCode = Keys.Enter Then Gravar()

    End Sub

    ''' <summary>
    ''' After a mouse click on the launch search button, a TAB is sent so that focus moves on from
    ''' the button.
    ''' </summary>
    Private Sub TirarFocoBotaoPesquisa_GotFocus(sender As Object, e As EventArgs) Handles btnLancha.MouseClick
        SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' The log search form reads its table and record from the shared frm_Nome and
    ''' Codigo_Pesquisado, so both are set before it opens.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As System.Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click

        If IsNumeric(txtCodigo.Text) Then
            'ACESSA O FORM_PESQUISA
            frm_Nome = "TBL_PRATICAGEM_PLANO_MANUTENCAO"
            Codigo_Pesquisado = CLng(txtCodigo.Text)
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

#End Region
#Region "TextBox"

    ''' <summary>
    ''' Validating only triggers Localizar when the typed code differs from the loaded one; for
    ''' example, with codigoAtual 12, leaving the box on "12" does nothing, while "13" loads plan
    ''' 13.
    ''' </summary>
    Private Sub txtCodigo_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodigo.Validating
        'SE CÓDIGO <> "" E CÓDIGO BOX <> CÓDIGO ATUAL
        If txtCodigo.Text <> "" AndAlso Not txtCodigo.Text = codigoAtual Then
            Localizar(txtCodigo.Text)
        End If
    End Sub

    Private Sub lbkDescricaoLancha_Click(sender As Object, e As EventArgs) Handles lbkDescricaoLancha.Click
        CentraMDIFilho_Modal(frmPraticagemLanchas)
    End Sub

    ''' <summary>
    ''' One handler serves both code boxes; each typed character is passed through Numeros, and
    ''' whatever character code it returns replaces the key.
    ''' </summary>
    Private Sub txtCodigo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress, txtLancha.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The one-active-plan check runs first; when it finds a conflict it has already cleared the
    ''' launch, so the name lookup is skipped.
    ''' </summary>
    Private Sub txtLancha_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txtLancha.Validating

        If PesquisarPlanoAtivoLancha(txtLancha.Text) Then Exit Sub

        If BuscaNomePesquisaSecundaria(txtLancha.Text, "TBL_PRATICAGEM_LANCHA",
                                       lblLancha,
                                       txtLancha,
                                       "DS_PRATICAGEM_LANCHA", "CD_PRATICAGEM_LANCHA", "", True, False) Then

            ' After a successful name lookup, this sends an empty message for txtLancha through
            ' Provider_Erro, the same call that ValidarDadosInformados uses with a message to flag
            ' the field.
            Provider_Erro(frm_Principal.ErrorProvider, txtLancha, "", ErrorIconAlignment.MiddleLeft)

        End If

    End Sub

    ''' <summary>
    ''' Sends an empty message for txtPlano once a name has been typed, mirroring the flag set when
    ''' it is blank during validation.
    ''' </summary>
    Private Sub txtPlano_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txtPlano.Validating
        If txtPlano.Text <> "" Then
            Provider_Erro(frm_Principal.ErrorProvider, txtPlano, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub
#End Region

#Region "Rotinas"

    ''' <summary>
    ''' Escape on the menu bar runs the closing logic directly; MdiFormClosing is passed so that the
    ''' handler's dispose branches close the form.
    ''' </summary>
    Private Sub bar_Menu_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown
        If e.KeyCode = Keys.Escape Then
            Dim Campo_Vazio As New FormClosingEventArgs(CloseReason.MdiFormClosing, True)
            Evento_FormClosing(Me, Campo_Vazio)
        End If
    End Sub

    ''' <summary>
    ''' Button images are taken by position from the main form's shared image list, so these indexes
    ''' must match that list's order.
    ''' </summary>
    Private Sub CarregarIconeBotoes()

        btnAjuda.Image = frm_Principal.img_Menus.Images(7)
        btnCancelar.Image = frm_Principal.img_Menus.Images(6)
        btnEditar.Image = frm_Principal.img_Menus.Images(1)
        btnExcluir.Image = frm_Principal.img_Menus.Images(2)
        btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        bar_Menu.ImageList = frm_Principal.img_Menus
        btnNovo.Image = frm_Principal.img_Menus.Images(0)
        btnPesquisar.Image = frm_Principal.img_Menus.Images(3)
        btnSalvar.Image = frm_Principal.img_Menus.Images(5)
        btnDetalhamento.Image = frm_Principal.img_Menus.Images(10)
        btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)


    End Sub

    ''' <summary>
    ''' Opens the launch search form and, if the user picked a row, fills txtLancha and its
    ''' description from the shared Codigo_Pesquisado.
    ''' </summary>
    Private Sub PesquisarLancha()

        frmPraticagemLanchas.ChamarFormularioPesquisa()

        If SelecionouRegistroPesquisa Then
            ' The shared selection flag is reset right away so that a later search does not see
            ' this selection.
            SelecionouRegistroPesquisa = False
            ' A launch that already has an active plan is rejected before it reaches the field; in
            ' that case the check has already shown its message.
            If PesquisarPlanoAtivoLancha(Codigo_Pesquisado) Then Exit Sub

            txtLancha.Text = Codigo_Pesquisado
            BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_PRATICAGEM_LANCHA",
                                        lblLancha,
                                        txtLancha,
                                        "DS_PRATICAGEM_LANCHA", "CD_PRATICAGEM_LANCHA", "", True, False)

            ' The launch search changes the shared frm_Nome, so it is set back to this form.
            frm_Nome = Me.Name
        End If

    End Sub

    ''' <summary>
    ''' Returns True, after warning the user and clearing the launch fields, when another plan for
    ''' this launch has X_ATIVO = 0; the plan being edited is left out of the query.
    ''' </summary>
    Private Function PesquisarPlanoAtivoLancha(ByVal codigoLancha As String) As Boolean
        Dim msgEdicao As String

        If Not IsNumeric(codigoLancha) Then Return False

        ' For a new plan txtCodigo is empty, so msgEdicao stays Nothing and adds nothing to the
        ' query; for plan 7, the query gains "AND CD_PRATICAGEM_PLANO_MANUTENCAO != 7".
        If IsNumeric(txtCodigo.Text) Then
            msgEdicao = " AND CD_PRATICAGEM_PLANO_MANUTENCAO != " & txtCodigo.Text
        End If

        ' The query sums the codes of the matching rows, and any non-empty result is taken to mean
        ' that a conflicting plan exists.
        If retornarValorConsulta(Of String)("SELECT SUM(CD_PRATICAGEM_PLANO_MANUTENCAO) FROM TBL_PRATICAGEM_PLANO_MANUTENCAO " &
                                                "WHERE X_ATIVO = 0 AND CD_PRATICAGEM_LANCHA = " & codigoLancha & " " & msgEdicao, "") <> "" Then

            MsgBox("Já existe um plano ativo para esta lancha !!" & vbCrLf & "Só é permitido um plano ativo por lancha", vbExclamation, My.Application.Info.Title)

            txtLancha.Text = ""
            lblLancha.Text = ""

            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Loads a plan into the controls by their tags; if the code is not found, the form falls back
    ''' to a new record.
    ''' </summary>
    Private Sub Localizar(ByVal codigoPlanoManutencao As String)

        'Verifica código
        If LocalizarDadosPorTag(Me.Controls, "TBL_PRATICAGEM_PLANO_MANUTENCAO", "CD_PRATICAGEM_PLANO_MANUTENCAO", codigoPlanoManutencao) Then

            ' Shrinking the previous snapshot to one element stops ControlarBotoes from logging a
            ' change for a plain load; it then takes this record's snapshot, which becomes the
            ' baseline for the next save.
            ReDim Vetor_Dados_Anterior(0)
            ControlarBotoes(LOCALIZAR_REGISTRO)

            BuscaNomePesquisaSecundaria(txtLancha.Text, "TBL_PRATICAGEM_LANCHA",
                                        lblLancha, txtLancha, "DS_PRATICAGEM_LANCHA", "CD_PRATICAGEM_LANCHA", "", True, False)

            ' Fills the status bar with the record's creation and change details.
            LocalizarDadosSobreCadastro("TBL_PRATICAGEM_PLANO_MANUTENCAO", stb_Usuarios, " CD_PRATICAGEM_PLANO_MANUTENCAO = " & codigoPlanoManutencao)

            codigoAtual = txtCodigo.Text

        Else
            ' On a failed lookup the code is cleared before Novo runs. If Novo returns True with a
            ' code still shown, because the user chose to save pending input, the form reloads
            ' codigoAtual and goes into edit mode.
            txtCodigo.Text = ""
            If Novo(True) Then
                If txtCodigo.Text <> "" AndAlso Not codigoAtual = txtCodigo.Text Then
                    Localizar(codigoAtual)
                    ControlarBotoes(ALTERAR_REGISTRO)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shortcut keys are ignored while Shift is held; F5 opens the lookup for whichever secondary
    ''' field has focus.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As Windows.Forms.Keys, ByVal Shift As Boolean)
        If Shift = False Then
            Select Case KeyCode

                Case Cd_Cancelar
                    Cancelar()
                Case Cd_Editar
                    Alterar()
                Case Cd_Excluir
                    Excluir()
                Case Cd_InfoTab
                    Informacao_Tabelas(Me, "TBL_PRATICAGEM_PLANO_MANUTENCAO", "")
                Case Cd_Novo
                    Novo(True)
                Case Cd_Pesquisar
                    Pesquisar()
                Case Cd_Sair
                    Me.Close()
                Case Cd_Salvar
                    Gravar()

                Case Keys.F5
                    ChamarPesquisasSecundariosDigitacao()

            End Select
        End If
    End Sub

    ''' <summary>
    ''' A disabled btnSalvar means the form is not in add or edit mode, so save requests from keys
    ''' or the closing prompt do nothing and return False.
    ''' </summary>
    Private Function Gravar() As Boolean

        If btnSalvar.Enabled = False OrElse Not ValidarDadosInformados() Then Return False

        ' GravarDadosPorTag receives the current code, which is empty for a new plan. On success,
        ' locate mode takes a new snapshot and writes the change log against the previous one.
        If GravarDadosPorTag(Me.Controls, "TBL_PRATICAGEM_PLANO_MANUTENCAO", "CD_PRATICAGEM_PLANO_MANUTENCAO", txtCodigo.Text) Then

            ControlarBotoes(LOCALIZAR_REGISTRO)

            Return True
        Else
            Return False
        End If

    End Function

    Private Sub Alterar()
        ' btnEditar is enabled only in locate mode with X_ALTERAR permission, so this is the
        ' single entry into edit mode.
        If btnEditar.Enabled Then
            ControlarBotoes(ALTERAR_REGISTRO)
            txtPlano.Focus()
        End If
    End Sub

    ''' <summary>
    ''' With a located record and delete enabled, the user confirms and the plan is deleted;
    ''' otherwise the same button asks whether to abandon the current entry.
    ''' </summary>
    Private Sub Excluir()
        If btnExcluir.Enabled And IsNumeric(txtCodigo.Text) Then
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            ' DoEvents lets the status text repaint before the modal prompt and the delete.
            System.Windows.Forms.Application.DoEvents()

            If (MsgBox("Confirma Exclusão do Plano de manutenção de código " + txtCodigo.Text + "?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title)) = vbNo Then
                Exit Sub
            Else
                Call Loading_Inicia(False)
                Try
                    ' A failed delete is reported, but the form still resets to a blank record
                    ' afterwards.
                    Deleta_RegTabela("TBL_PRATICAGEM_PLANO_MANUTENCAO", "CD_PRATICAGEM_PLANO_MANUTENCAO", txtCodigo.Text)
                Catch ex As System.Exception

                    Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

                End Try

                Novo(False)
            End If

        Else
            If MsgBox("Cancelar Cadastro?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
            Else
                Novo(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Marks each invalid field on the shared error provider, then fails if any field on the form
    ''' still carries an error, including errors left by earlier Validating events.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        System.Windows.Forms.Application.DoEvents()

        If String.IsNullOrEmpty(txtPlano.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtPlano, "É necessário informar o nome do Plano de manutenção.", ErrorIconAlignment.MiddleLeft)
        End If

        ' For an active plan this also catches the one-active-plan conflict, under the "lancha"
        ' message. The call clears txtLancha in that case.
        If Not IsNumeric(txtLancha.Text) OrElse (cmbAtivo.SelectedIndex = 0 AndAlso PesquisarPlanoAtivoLancha(txtLancha.Text)) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtLancha, "É obrigatório informar a lancha", ErrorIconAlignment.MiddleLeft)
        End If

        frm_Principal.st_Status.Text = "Pronto."

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            ' Focus moves to the first flagged field so that the user can correct it.
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Resets the form to a blank new record. validarRegistro=False skips the permission check and
    ''' the unsaved-input prompt, as used after a delete.
    ''' </summary>
    Private Function Novo(ByVal validarRegistro As Boolean) As Boolean

        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        System.Windows.Forms.Application.DoEvents()

        If validarRegistro Then
            'Checa permissão
            If Not btnNovo.Enabled Then Return False

            'VERIFICA SE A FUNÇÃO SALVAR ESTÁ ATIVA E PERGUNTA AO USUÁRIO
            If btnEditar.Enabled = False AndAlso btnSalvar.Enabled AndAlso txtPlano.Text <> "" Then
                If (MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title)) = vbYes Then
                    ' When the user chooses to save, Novo returns the save result and does not
                    ' clear the form; answering No falls through and discards the input.
                    If ValidarDadosInformados() Then Return Gravar()
                    Return False
                End If
            End If
        End If

        ControlarBotoes(ADICIONAR_REGISTRO)
        ' Resetting to 0 makes any later typed code differ, so txtCodigo_Validating will load it.
        codigoAtual = 0

        frm_Principal.st_Status.Text = "Pronto."

        Return True
    End Function

    ''' <summary>
    ''' Cancel discards edits by reloading the stored record, or returns a form that has no saved
    ''' code to a blank add state.
    ''' </summary>
    Private Sub Cancelar()
        If IsNumeric(txtCodigo.Text) Then
            Localizar(txtCodigo.Text)
        Else
            ControlarBotoes(ADICIONAR_REGISTRO)
        End If
    End Sub

    ''' <summary>
    ''' In edit mode the user may save first; if the save fails the search is skipped, and answering
    ''' No lets the search continue so that the located record replaces the edits.
    ''' </summary>
    Private Sub Pesquisar()
        Dim GravouRegistro As Boolean = True

        If txtCodigo.Text <> "" Then
            If btnEditar.Enabled = False Then
                If MsgBox("Salvar Registro?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                    GravouRegistro = Gravar()
                End If
            End If
        End If
        If GravouRegistro = True Then
            frm_Nome = Me.Name
            Codigo_Pesquisado = 0
            ' The search form is shown modally, so Localizar runs only after it closes, and only
            ' when a code was chosen.
            ChamarFormularioPesquisa()
            If Codigo_Pesquisado <> 0 Then Call Localizar(Codigo_Pesquisado)
        End If
    End Sub

    ''' <summary>
    ''' Central mode switch: it sets field editability, the button states and the focus for add,
    ''' edit or locate. Users with none of the three permissions get a read-only form whatever the
    ''' mode.
    ''' </summary>
    Private Sub ControlarBotoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            'SEM PERMISSÃO
            If Not _tbPermissoes.Fields("X_INCLUIR").Value AndAlso Not _tbPermissoes.Fields("X_EXCLUIR").Value AndAlso Not _tbPermissoes.Fields("X_ALTERAR").Value Then
                Habilita_Campo(2, Me)

                btnNovo.Enabled = False
                btnSalvar.Enabled = False
                btnEditar.Enabled = False
                btnExcluir.Enabled = False

            Else 'CONTROLA BOTÕES

                Select Case Comando
                    Case ADICIONAR_REGISTRO 'ADICIONAR
                        ' Fields are made editable (1) only if inclusion is allowed; otherwise
                        ' they get the same value 2 that the locate branch uses.
                        Habilita_Campo(IIf(_tbPermissoes.Fields("X_INCLUIR").Value, 1, 2), Me)

                        'VARRER CONTROLES PARA INICIALIZÁ-LOS
                        InicializaCamposPorTag(Me.Controls)

                        btnCancelar.Enabled = True
                        btnEditar.Enabled = False
                        ' Deleting from the add state needs both inclusion and deletion rights.
                        btnExcluir.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value AndAlso _tbPermissoes.Fields("X_EXCLUIR").Value
                        btnNovo.Enabled = False
                        btnSalvar.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value

                        SetarFocoBarMenu(Me, bar_Menu)

                        frm_Principal.ErrorProvider.Clear()

                        txtPlano.Focus()

                    Case ALTERAR_REGISTRO  'ALTERAR
                        ' Without X_ALTERAR the request leaves the form as it was.
                        If _tbPermissoes.Fields("X_ALTERAR").Value Then
                            Habilita_Campo(1, Me)

                            btnCancelar.Enabled = True
                            btnEditar.Enabled = False
                            btnExcluir.Enabled = _tbPermissoes.Fields("X_EXCLUIR").Value
                            btnSalvar.Enabled = True

                            SetarFocoBarMenu(Me, bar_Menu)

                            txtPlano.Focus()
                        End If

                    Case LOCALIZAR_REGISTRO 'LOCALIZAR
                        Habilita_Campo(2, Me)

                        btnCancelar.Enabled = False
                        btnEditar.Enabled = _tbPermissoes.Fields("X_ALTERAR").Value
                        btnExcluir.Enabled = False
                        btnNovo.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                        btnSalvar.Enabled = False

                        SetarFocoBarMenu(Me, bar_Menu)

                        frm_Principal.ErrorProvider.Clear()

                        'Armazena Vetor de Dados Originais
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        'Grava Log de Alterações, se necessário
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_PRATICAGEM_PLANO_MANUTENCAO", txtCodigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline for the next save.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Called on FormClosed; state 1 is ADO's open state, so the recordset is closed only if it is
    ''' still open.
    ''' </summary>
    Private Sub LiberarRecursos()
        If _tbPermissoes.State = 1 Then
            _tbPermissoes.Close()
        End If
        _tbPermissoes = Nothing

        Libera_Form(Me)

    End Sub

    ''' <summary>
    ''' F5 opens the launch search only while the launch code box has focus.
    ''' </summary>
    Public Sub ChamarPesquisasSecundariosDigitacao()
        If txtLancha.Focused Then
            btnLancha.PerformClick()

        End If
    End Sub

    ''' <summary>
    ''' Sets up and shows the plan search grid modally, with the code, plan name and launch name
    ''' joined from TBL_PRATICAGEM_LANCHA. It always returns Nothing; the choice comes back through
    ''' the shared Codigo_Pesquisado.
    ''' </summary>
    Public Function ChamarFormularioPesquisa() As Object
        ChamarFormularioPesquisa = Nothing
        frm_Nome = Me.Name
        ' Cleared before the dialog so that a closed search without a selection leaves 0, which
        ' Pesquisar treats as nothing chosen.
        Codigo_Pesquisado = 0

        'Definição rápida dos paramentos
        Dim parametros As New ParametrosPesquisa
        parametros.tituloFormulario = "Pesquisa de Plano de Manutenção"
        parametros.AdicionarColunaGrid("Código", "CD_PRATICAGEM_PLANO_MANUTENCAO", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Nome", "DS_PRATICAGEM_PLANO_MANUTENCAO", True, 400, True, True, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Lancha", "DS_PRATICAGEM_LANCHA", False, 250, True, True, DataGridViewContentAlignment.NotSet)
        parametros.tabelaPesquisa = "TBL_PRATICAGEM_PLANO_MANUTENCAO"
        parametros.sqlPesquisa = "SELECT CD_PRATICAGEM_PLANO_MANUTENCAO, DS_PRATICAGEM_PLANO_MANUTENCAO, DS_PRATICAGEM_LANCHA 
                                  FROM TBL_PRATICAGEM_PLANO_MANUTENCAO 
                                  JOIN TBL_PRATICAGEM_LANCHA ON TBL_PRATICAGEM_PLANO_MANUTENCAO.CD_PRATICAGEM_LANCHA = TBL_PRATICAGEM_LANCHA.CD_PRATICAGEM_LANCHA "


        Dim pesquisa As New frmPesquisaPadraoPraticagem(parametros, 0)
        ' ShowDialog blocks until the search form closes.
        pesquisa.ShowDialog()
    End Function

#End Region

End Class
