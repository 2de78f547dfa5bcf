' Edits the interest, fine and operation code of one cheque entry in a financial settlement. The
' entry is identified by a CD_ID that is copied once at load into _codigoChequeReceber. On Shown,
' CarregarFormulario reads that id, decides whether the fine panel is visible, loads the row
' through Localizar and then tries to enter edit mode through Alterar. ControlarBotoes switches
' between an edit state and a read-only locate state, and btn_Editar.Enabled doubles as the flag
' other methods test, where disabled means an unsaved edit is in progress. Gravar writes the row
' back and Excluir deletes it, both by the same id; Gravar then reloads the row and Excluir closes
' the form. The saldo total is rebuilt as cheque plus juros plus multa whenever either amount
' field is validated and again right before saving.
Imports System.Text
Imports ADODB
Imports nMivorio.TabOrder
Public Class frmAcertoFinanceiroChequesReceber

#Region "Enumeradores"

    ''' <summary>
    ''' Passed to ControlarBotoes to request the edit state: fields enabled, btn_Editar disabled,
    ''' and Cancelar, Excluir and Salvar enabled.
    ''' </summary>
    Const ALTERAR_REGISTRO As Byte = 3
    ''' <summary>
    ''' Passed to ControlarBotoes for the read-only state. ControlarBotoes also substitutes this
    ''' value when frmAcertoFinanceiro.txtLote is disabled.
    ''' </summary>
    Const LOCALIZAR_REGISTRO As Byte = 4

#End Region


#Region "Propriedades"

    ''' <summary>
    ''' CD_ID of the row this form works on. It is set once in CarregarFormulario from
    ''' Variaveis.Codigo_Pesquisado and used in the queries of Localizar, Gravar and Excluir.
    ''' </summary>
    Private _codigoChequeReceber As Long

#End Region


#Region "Métodos"

    ''' <summary>
    ''' Runs after the form has closed, whichever path led there: the Sair button, shortcut keys,
    ''' Excluir or the window's own close box. It then hands the instance to Procedures.Libera_Form.
    ''' </summary>
    Private Sub frmAcertoFinanceiroChequesReceber_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        '############################################################
        'Libera Form da memória
        '############################################################
        Call Procedures.Libera_Form(Me)

    End Sub


    ''' <summary>
    ''' ValidarFecharFormulario returns True to keep the form open, so its result maps straight onto
    ''' e.Cancel. Every Close() call in this form passes through here, including those from Excluir
    ''' and the shortcut keys.
    ''' </summary>
    Private Sub frmAcertoFinanceiroChequesReceber_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        '###############################################################
        'Validação antes de fechar o formulário
        '###############################################################
        e.Cancel = Me.ValidarFecharFormulario()

    End Sub


    ''' <summary>
    ''' Only KeyCode and the Shift flag are forwarded. KeyCode carries no modifier bits, so Ctrl or
    ''' Alt combinations reach ExecutarAcaoTeclaAtalho looking like the bare key.
    ''' </summary>
    Private Sub frmAcertoFinanceiroChequesReceber_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        '######################################################
        'Execulta rotina de comando para teclas de atalho
        '######################################################
        Call Me.ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)

    End Sub


    ''' <summary>
    ''' Procedures.Enter_Tab receives every KeyPress the form sees. txtValorMulta also reacts to
    ''' Enter in its own KeyDown handler, where it offers to save.
    ''' </summary>
    Private Sub frmAcertoFinanceiroChequesReceber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        '#####################################
        'Muda o enter por tab
        '#####################################
        Call Procedures.Enter_Tab(Me, e)

    End Sub


    ''' <summary>
    ''' Loading runs on Shown, after the form is visible, so the status bar messages and the loading
    ''' indicator started during Localizar appear over a drawn window.
    ''' </summary>
    Private Sub frmAcertoFinanceiroChequesReceber_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        '############################################################
        'Inicializações e Carga de objetos do formulário
        '############################################################
        Me.CarregarFormulario()

    End Sub


    ''' <summary>
    ''' Cancelar discards edits by reloading the stored row through Localizar. When the row is
    ''' found, this also returns the form to the read-only state.
    ''' </summary>
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click

        '############################################################
        'Carrega Configurações de Tela de Consulta
        '############################################################
        Call Me.Cancelar()

    End Sub


    ''' <summary>
    ''' Same path as the Editar shortcut key. Alterar does nothing while btn_Editar is disabled.
    ''' </summary>
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click

        '##################################
        'Editar o registro
        '##################################
        Call Me.Alterar()

    End Sub


    ''' <summary>
    ''' Excluir checks btn_Excluir.Enabled first, and ControlarBotoes enables that button only for
    ''' ALTERAR_REGISTRO.
    ''' </summary>
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click

        '#####################################
        'Exclui o cheque a receber
        '#####################################
        Call Me.Excluir()

    End Sub


    ''' <summary>
    ''' Shows the table's record information through Procedures.Informacao_Tabelas, using this form
    ''' as owner.
    ''' </summary>
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        '############################################################
        'Mostra dados de cadastro e última atualização do registro
        '############################################################
        Call Me.Informacao()

    End Sub


    ''' <summary>
    ''' Close() raises FormClosing, where an unsaved edit prompts before the form goes away.
    ''' </summary>
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        '######################################################
        'Fecha o formulário
        '######################################################
        Me.Close()

    End Sub


    ''' <summary>
    ''' Gravar returns at once when btn_Salvar is disabled, so clicking while read-only writes
    ''' nothing.
    ''' </summary>
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click

        '########################################
        'Grava os dados digitados
        '########################################
        Call Gravar()

    End Sub

    ''' <summary>
    ''' Procedures.ComFocus receives the hint text for this field; the matching SemFocus call runs
    ''' on LostFocus.
    ''' </summary>
    Private Sub txtValorJuros_GotFocus(sender As Object, e As EventArgs) Handles txtValorJuros.GotFocus

        '###############################################################################
        'Focar no controle
        '###############################################################################
        Call Procedures.ComFocus(Me, txtValorJuros, "Valor do Juro.", 0)

    End Sub


    ''' <summary>
    ''' NumerosD gets the typed character code plus the text already in the field, and its return
    ''' value replaces the keystroke. Me.ActiveControl is this text box while it has focus, so its
    ''' current value is what gets checked.
    ''' </summary>
    Private Sub txtValorJuros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValorJuros.KeyPress

        '###############################################################################
        'Formatar Campo Monetário
        '###############################################################################
        e.KeyChar = ChrW(Funcoes.NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))

    End Sub


    ''' <summary>
    ''' Counterpart of the ComFocus call made on GotFocus.
    ''' </summary>
    Private Sub txtValorJuros_LostFocus(sender As Object, e As EventArgs) Handles txtValorJuros.LostFocus

        '###############################################################################
        'Sair do controle
        '###############################################################################
        Call Procedures.SemFocus(Me, txtValorJuros, 1)

    End Sub


    ''' <summary>
    ''' Whatever was typed becomes a two-decimal amount, and empty or unparsable text becomes 0
    ''' through the Decimal.Zero fallback. The total is rebuilt only after that. For example, a
    ''' parsed value of 1234.5 shows as 1,234.50 in a culture with comma thousands and point
    ''' decimals.
    ''' </summary>
    Private Sub txtValorJuros_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtValorJuros.Validating

        '###############################################################################
        'Formatar Campo Monetário
        '###############################################################################
        txtValorJuros.Text = Format(Funcoes.ToDecimal(txtValorJuros.Text, Decimal.Zero), "Standard")

        '######################################
        'Atualizo o valor do saldo total
        '######################################
        Me.AtualizarValorSaldoTotal()

    End Sub


    ''' <summary>
    ''' Same focus hint pattern as the juros field, with its own hint text.
    ''' </summary>
    Private Sub txtValorMulta_GotFocus(sender As Object, e As EventArgs) Handles txtValorMulta.GotFocus

        '###############################################################################
        'Focar no controle
        '###############################################################################
        Call Procedures.ComFocus(Me, txtValorMulta, "Valor da Multa.", 0)

    End Sub


    ''' <summary>
    ''' Enter in this field offers to save. Validating has not fired yet because focus has not left,
    ''' so the field is formatted and the total recomputed here first.
    ''' </summary>
    Private Sub txtValorMulta_KeyDown(sender As Object, e As KeyEventArgs) Handles txtValorMulta.KeyDown

        ' Only Enter is handled here; other keys go on to the KeyPress filter. Gravar calls
        ' AtualizarValorSaldoTotal again anyway, so the stored total is rebuilt from the three
        ' fields whichever path reaches the save.
        If e.KeyCode = Keys.Enter Then

            '###############################################################################
            'Formatar Campo Monetário
            '###############################################################################
            txtValorMulta.Text = Format(Funcoes.ToDecimal(txtValorMulta.Text, Decimal.Zero), "Standard")

            '######################################
            'Atualizo o valor do saldo total
            '######################################
            Me.AtualizarValorSaldoTotal()

            '########################################################################
            'Verifico a existencia de tratamentos na tela e questiono a gravação
            '########################################################################
            Dim resultado = MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title)

            ' The prompt uses DefaultButton2, which makes No the default, so pressing Enter again
            ' on the message box declines the save.
            If resultado = MsgBoxResult.Yes Then

                ' Gravar re-checks btn_Salvar.Enabled and the operation code, so answering Yes
                ' here can still end without writing anything.
                Call Gravar()

            End If

        End If

    End Sub


    ''' <summary>
    ''' Same character filter as txtValorJuros, fed with this field's current text.
    ''' </summary>
    Private Sub txtValorMulta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValorMulta.KeyPress

        '###############################################################################
        'Formatar Campo Monetário
        '###############################################################################
        e.KeyChar = ChrW(Funcoes.NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))

    End Sub


    ''' <summary>
    ''' Counterpart of the ComFocus call made on GotFocus.
    ''' </summary>
    Private Sub txtValorMulta_LostFocus(sender As Object, e As EventArgs) Handles txtValorMulta.LostFocus

        '###############################################################################
        'Sair do controle
        '###############################################################################
        Call Procedures.SemFocus(Me, txtValorMulta, 1)

    End Sub


    ''' <summary>
    ''' Both amount fields do the same formatting and total refresh when left, so the displayed
    ''' total follows whichever one changed last.
    ''' </summary>
    Private Sub txtValorMulta_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtValorMulta.Validating

        '###############################################################################
        'Formatar Campo Monetário
        '###############################################################################
        txtValorMulta.Text = Format(Funcoes.ToDecimal(txtValorMulta.Text, Decimal.Zero), "Standard")

        '#############################################
        'Atualizo o valor do saldo total
        '#############################################
        Me.AtualizarValorSaldoTotal()

    End Sub

    ''' <summary>
    ''' Funcoes.Numeros maps the typed character code to the one that is kept, so the operation code
    ''' only receives the characters it lets through.
    ''' </summary>
    Private Sub txt_Operacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtOperacao.KeyPress

        '################################################################################
        'Esse comando serve para que o usuário informe apenas números nessa caixa de texto
        '################################################################################
        e.KeyChar = ChrW(Funcoes.Numeros(AscW(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Checks the typed code against TipoMovimentacao.ResgateCheques and fills lblOperacao.
    ''' btnOperacao_Click makes the same call after a selection from the search.
    ''' </summary>
    Private Sub txtOperacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtOperacao.Validating
        Call AcertoFinanceiro.Biblioteca.VerificarOperacaoInformada(txtOperacao, lblOperacao, TipoMovimentacao.ResgateCheques, True)
    End Sub

    ''' <summary>
    ''' F5 reuses btnOperacao_Click through PerformClick, so the search behaves the same from the
    ''' keyboard as from the button.
    ''' </summary>
    Private Sub txtOperacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txtOperacao.KeyDown
        '######################################
        'Chama a tela de pesquisa.
        '######################################
        If e.KeyCode = Keys.F5 Then btnOperacao.PerformClick()
    End Sub

    ''' <summary>
    ''' Enters edit mode only when btn_Editar is enabled, that is, from the read-only state; calling
    ''' it while already editing does nothing.
    ''' </summary>
    Private Sub Alterar()

        '###########################################################################################
        'Habilita o modo de edição
        '###########################################################################################
        If Me.btn_Editar.Enabled Then
            Try
                '############################################################
                'Chama o modo de alteração
                '############################################################
                Call Me.ControlarBotoes(ALTERAR_REGISTRO)

                ' ControlarBotoes may have downgraded the request to the locate state. Focus is
                ' therefore attempted only when the juros field actually came out enabled.
                If txtValorJuros.Enabled = True Then
                    txtValorJuros.Focus()
                End If

                '############################################################
                'Mensagem na barra de status
                '############################################################
                frm_Principal.st_Status.Text = "Pronto."

            Catch ex As Exception

                '############################################################
                'Tratamento de erro
                '############################################################
                Call Procedures.Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Total is cheque value plus juros plus multa, each parsed with a zero fallback and then
    ''' formatted with "Standard". For example, 1000 + 25.5 + 10 = 1035.5, shown as 1,035.50 in an
    ''' en-US style culture. txtValorMulta is summed even when pnlValorMulta is hidden, so a stored
    ''' multa still counts.
    ''' </summary>
    Private Sub AtualizarValorSaldoTotal()

        ed_valorSaldoTotal.Text = Format(Funcoes.ToDecimal(ed_valorCheque.Text, Decimal.Zero) + Funcoes.ToDecimal(txtValorJuros.Text, Decimal.Zero) + Funcoes.ToDecimal(txtValorMulta.Text, Decimal.Zero), "Standard")

    End Sub

    ''' <summary>
    ''' Undoes edits by re-reading the database row rather than restoring values kept in memory.
    ''' </summary>
    Private Sub Cancelar()

        '############################################################
        'Carrega Dados de Registro Inicial
        '############################################################
        Call Me.Localizar()

    End Sub


    ''' <summary>
    ''' Order matters. The cheque id must be copied from Variaveis.Codigo_Pesquisado before
    ''' Localizar builds its query, and pnlValorMulta is shown according to the configuration row
    ''' for the filial typed in frmAcertoFinanceiro.txtFilial and the current empresa, with False as
    ''' the fallback. Localizar must run before Alterar, because Alterar needs btn_Editar enabled,
    ''' which Localizar provides when it finds the row. Any exception is passed to
    ''' Procedures.Trata_Erros and leaves the form open with whatever was already loaded.
    ''' </summary>
    Private Sub CarregarFormulario()

        ' The manager is bound to this form; SetTabOrder applies the scheme value cast from 1.
        Dim handler As New TabOrderManager(Me)
        Try

            '################################################################
            'Define o TabOrder do formulário
            '################################################################
            handler.SetTabOrder(CType(1, TabOrderManager.TabScheme))

            '################################################################
            'Inicializações e Carga de objetos do formulário
            '################################################################
            Call Procedures.Dicas_BarraMenu(Me, bar_Menu)
            Call Procedures.Carrega_Configuracoes_Formulario(Me)

            ' Icons come from frm_Principal.img_Menus, so that form must already hold its image
            ' list when this one loads.
            Call Me.CarregarIconeBotoes()

            '########################################################################
            'Pega o código pesquisado
            '########################################################################
            _codigoChequeReceber = Variaveis.Codigo_Pesquisado

            '#################################
            'Exibe controle de multa
            '#################################
            pnlValorMulta.Visible = Funcoes.retornarValorConsulta(Of Boolean)($"SELECT X_CONTABLIZA_MULTA_SEPARADO_BAIXA FROM TBL_FINANCEIRO_CONFIGURACOES WHERE CD_FILIAL = {CLng(Val(frmAcertoFinanceiro.txtFilial.Text))} AND CD_EMPRESA = {Variaveis.Codigo_Empresa}", False, False)

            '########################################################################
            'Carrega o registro
            '########################################################################
            Call Me.Localizar()

            '########################################################################
            'Abre o formulário no modo de alteração
            '########################################################################
            Call Me.Alterar()

        Catch ex As Exception

            '############################################################
            'Tratamento de erro
            '############################################################
            Call Procedures.Trata_Erros(String.Format("{0}{1}Natureza Do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)

        End Try

    End Sub


    ''' <summary>
    ''' Each index is a position in frm_Principal's shared img_Menus list, so reordering that list
    ''' changes the icons shown here.
    ''' </summary>
    Private Sub CarregarIconeBotoes()

        '############################################################
        'Carrega barra de ferramentas de menu
        '############################################################
        Me.bar_Menu.ImageList = frm_Principal.img_Menus

        '############################################################
        'Carrega ícones dos botões para Windows XP
        '############################################################
        Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
        Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
        Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
        Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
        Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
        Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
        Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)

    End Sub


    ''' <summary>
    ''' Comando 3 enables the fields plus Cancelar, Excluir and Salvar, and disables Editar. Comando
    ''' 4 does the reverse and also clears frm_Principal.ErrorProvider. Any other value changes only
    ''' the status text. Alterar and ValidarFecharFormulario both test btn_Editar.Enabled, so the
    ''' state set here decides whether editing can start and whether closing prompts.
    ''' </summary>
    Private Sub ControlarBotoes(ByVal Comando As Byte)

        Try
            '##########################################################
            'Mensagem na barra de status
            '##########################################################
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status text repaint before the field toggling runs on the UI
            ' thread.
            Application.DoEvents()

            '###############################################
            'Verifica o estado da transação
            '###############################################
            If Not frmAcertoFinanceiro.txtLote.Enabled Then Comando = LOCALIZAR_REGISTRO

            ' A disabled txtLote on frmAcertoFinanceiro forces the locate state whatever was
            ' requested. For example, Alterar passes 3, it becomes 4, and btn_Editar stays
            ' enabled, so this screen cannot enter edit mode while that is the case.
            Select Case Comando

                Case ALTERAR_REGISTRO
                    '############################
                    'Habilita os campos
                    '############################
                    Call Procedures.Habilita_Campo(1, Me)

                    '############################
                    'Desabilita os botões
                    '############################
                    Me.btn_Cancelar.Enabled = True
                    Me.btn_Editar.Enabled = False
                    Me.btn_Excluir.Enabled = True
                    Me.btn_Salvar.Enabled = True

                Case LOCALIZAR_REGISTRO
                    '############################
                    'Desabilita os campos
                    '############################
                    Call Procedures.Habilita_Campo(2, Me)

                    '############################
                    'Ativa os botões
                    '############################
                    Me.btn_Cancelar.Enabled = False
                    Me.btn_Editar.Enabled = True
                    Me.btn_Excluir.Enabled = False
                    Me.btn_Salvar.Enabled = False

                    ' Returning to read-only removes any error marker, including the one Gravar
                    ' puts on txtOperacao when the code is missing.
                    frm_Principal.ErrorProvider.Clear()

            End Select

            '##########################################################
            'Mensagem na barra de status
            '##########################################################
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            '############################################################
            'Tratamento de erro
            '############################################################
            Call Procedures.Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)

        End Try

    End Sub


    ''' <summary>
    ''' After a Yes, this deletes the row keyed by _codigoChequeReceber and closes the form.
    ''' </summary>
    Private Sub Excluir()

        '##################################
        'Exclui o cheque a receber
        '##################################
        If Me.btn_Excluir.Enabled Then

            '#######################################################################
            'Mensagem na barra de status
            '#######################################################################
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            '#######################################################################
            'Confirma exclusão de cheque a receber
            '#######################################################################
            Dim resposta = MsgBox("Confirma Exclusão do Cheque a Receber?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title)
            ' No is the default button, so pressing Enter on the confirmation declines the
            ' deletion.
            If resposta = MsgBoxResult.Yes Then

                '#################################################################################
                'Carrega dados de cheque a receber para efetuar exclusão
                '#################################################################################
                Call Me.Localizar()

                ' The Localizar call just above reloads the row and, when it finds it, sets the
                ' locate state. btn_Editar is then enabled by the time Me.Close() reaches
                ' ValidarFecharFormulario, so no save prompt appears after deleting.
                Call Procedures.Loading_Inicia(False)

                '#####################################################################################
                'Define a operação de Exclusão de Registros e Exclusão Física dos Dados
                '#####################################################################################
                Try

                    '###################################################################
                    'Exclui o cheque a receber
                    '###################################################################
                    Call Procedures.Deleta_Dados("TBL_FINANCEIRO_ACERTO_FINANCEIRO_CHEQUES", $"CD_ID = {_codigoChequeReceber}")

                    '###############################
                    'Oculta LoadIng
                    '###############################
                    Call Procedures.Loading_Fim(False)

                    '##############################################################
                    'Fecha o formulário
                    '##############################################################
                    Me.Close()

                Catch ex As Exception

                    '############################################################
                    'Tratamento de erro
                    '############################################################
                    Call Procedures.Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)

                End Try

            End If

        End If

    End Sub


    ''' <summary>
    ''' Shortcuts act only when Shift is not held. Each Case compares KeyCode with a code held in
    ''' Variaveis, and if two codes share a value the first matching Case wins. Alterar, Excluir and
    ''' Gravar check their own button's Enabled state, so those shortcuts follow the toolbar state;
    ''' Cancelar, Informacao and closing run in any state.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As Keys, ByVal Shift As Boolean)

        '#########################################################################
        'Teclas de Atalho
        '#########################################################################
        If Not Shift Then
            Select Case KeyCode

                ' Cancelar has no button-state check, so this key reloads the row even while
                ' read-only.
                Case Variaveis.Cd_Cancelar
                    '################################################
                    'Cancela edição de cheque a receber
                    '################################################
                    Call Me.Cancelar()

                Case Variaveis.Cd_Editar
                    '################################################
                    'Edita cheque a receber
                    '################################################
                    Call Me.Alterar()

                Case Variaveis.Cd_Excluir
                    '################################################
                    'Exclui cheque a receber
                    '################################################
                    Call Me.Excluir()

                Case Variaveis.Cd_InfoTab
                    '################################################
                    'Informativo de estrutura da tabela
                    '################################################
                    Call Me.Informacao()

                ' Escape closes the form as well as the configured exit key; both go through
                ' FormClosing, so an unsaved edit still prompts.
                Case Variaveis.Cd_Sair, Keys.Escape
                    '################################################
                    'Fecha formulário
                    '################################################
                    Call Me.Close()

                Case Variaveis.Cd_Salvar
                    '############################################################
                    'Gravar um registro
                    '############################################################
                    Call Me.Gravar()

            End Select

        End If

    End Sub


    ''' <summary>
    ''' Normalizes the four amount fields to "Standard" format after Localizar has put raw database
    ''' values into them. Empty or unparsable text shows as zero with two decimals.
    ''' </summary>
    Private Sub FormatarCampos()

        '####################################
        'Formata campos decimal de moeda
        '####################################
        ed_valorCheque.Text = Format(Funcoes.ToDecimal(ed_valorCheque.Text, Decimal.Zero), "Standard")
        ed_valorSaldoTotal.Text = Format(Funcoes.ToDecimal(ed_valorSaldoTotal.Text, Decimal.Zero), "Standard")
        txtValorJuros.Text = Format(Funcoes.ToDecimal(txtValorJuros.Text, Decimal.Zero), "Standard")
        txtValorMulta.Text = Format(Funcoes.ToDecimal(txtValorMulta.Text, Decimal.Zero), "Standard")

    End Sub


    ''' <summary>
    ''' Writes juros, multa, saldo total and operation code, plus the updating user and time, into
    ''' the row identified by _codigoChequeReceber, then reloads it. It requires the edit state
    ''' (btn_Salvar enabled) and a numeric operation code. If no row matches the id, assigning to
    ''' Fields fails for lack of a current record and the Catch reports the error.
    ''' </summary>
    Private Sub Gravar()

        '###################################################################################
        'Salva um registro na base
        '###################################################################################
        If Me.btn_Salvar.Enabled Then

            ' An empty or non-numeric code stops the save before any database work and marks
            ' txtOperacao on the shared ErrorProvider. ValidarFecharFormulario checks that
            ' provider later, and its result becomes e.Cancel.
            If Not IsNumeric(txtOperacao.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtOperacao, "Campo Obrigatório", ErrorIconAlignment.MiddleLeft)

                ' btn_Editar stays disabled, so the form remains in edit mode with the user's
                ' input kept.
                Exit Sub
            End If

            '######################################
            'Atualizo o valor do saldo total
            '######################################
            Me.AtualizarValorSaldoTotal()

            '#################################################################################
            'Mensagem na barra de status
            '#################################################################################
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            '##########################################
            'Mostra LoadIng
            '##########################################
            Call Procedures.Loading_Inicia(False)

            ' _codigoChequeReceber is a Long, so the interpolated value is a plain integer.
            Dim vSql As String = $"SELECT * FROM dbo.TBL_FINANCEIRO_ACERTO_FINANCEIRO_CHEQUES WHERE CD_ID = {_codigoChequeReceber}"

            Dim rs = New ADODB.Recordset
            With rs
                Try

                    '###########################################
                    'Carrega dados de cheque a receber
                    '###########################################
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Opened on the shared ConexaoBd.CnBanco connection, so the field assignments
                    ' below act on the first row whose CD_ID matches.
                    .Open(vSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                    '###########################################
                    'Campos de atualização de registro
                    '###########################################
                    .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                    ' Audit stamp: the current user comes from Variaveis and the time from
                    ' Funcoes.Busca_DataHora_Servidor.
                    .Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)
                    '###########################################
                    'Grava dados analíticos de clientes a receber
                    '###########################################
                    .Fields("VL_JUROS_MENSAL").Value = Funcoes.ToDecimal(txtValorJuros.Text, Decimal.Zero)
                    ' Both amounts use the same zero-fallback parsing as AtualizarValorSaldoTotal,
                    ' so the saved total equals the cheque value plus these two stored values.
                    .Fields("VL_MULTA_MENSAL").Value = Funcoes.ToDecimal(txtValorMulta.Text, Decimal.Zero)
                    ' Saved from the displayed text, which AtualizarValorSaldoTotal refreshed above.
                    .Fields("VL_SALDO_TOTAL").Value = Funcoes.ToDecimal(ed_valorSaldoTotal.Text, Decimal.Zero)

                    '###########################################
                    'Grava operação
                    '###########################################
                    .Fields("CD_OPERACAO").Value = txtOperacao.Text

                    '###########################################
                    'Confirma a gravação de dados analíticos
                    '###########################################
                    .Update()

                    '#########################################################################################
                    'Mensagem na barra de status
                    '#########################################################################################
                    frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

                    '################################################
                    'Carrega o registro atualizado
                    '################################################
                    Call Me.Localizar()

                Catch ex As Exception

                    '############################################################
                    'Tratamento Erro
                    '############################################################
                    Call Procedures.Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)

                    '#############################################################################################
                    'Mensagem na barra de status
                    '#############################################################################################
                    frm_Principal.st_Status.Text = "Pronto."

                Finally

                    ' State 1 is ADO's adStateOpen. The check skips closing a recordset whose Open
                    ' failed before the Catch ran.
                    If .State = 1 Then

                        '#########################################
                        'Finaliza objeto
                        '#########################################
                        .Close()

                    End If
                    ' Drops the reference whether the save succeeded or failed.
                    rs = Nothing

                End Try
            End With

        End If

    End Sub


    ''' <summary>
    ''' Passes the table name and an empty second argument to Procedures.Informacao_Tabelas.
    ''' </summary>
    Private Sub Informacao()

        '############################################################
        'Mostra dados de cadastro e última atualização do registro
        '############################################################
        Call Procedures.Informacao_Tabelas(Me, "TBL_FINANCEIRO_ACERTO_FINANCEIRO_CHEQUES", "")

    End Sub


    ''' <summary>
    ''' Loads the row by _codigoChequeReceber. It joins the cheque view for number, client, bank
    ''' code and value, the users table twice for the creating and last-updating users, and the
    ''' operation table for its description. It then fills the fields, switches to the locate state
    ''' and formats the amounts. When no row matches, nothing on screen changes and the state is
    ''' left as it was. It is called at load, by Cancelar, before deleting and after saving.
    ''' </summary>
    Private Sub Localizar()

        Try

            '####################################
            'Configura Type Cast dos Objetos
            '####################################
            Call Procedures.Type_Cast(Me)

            '#################################################################################
            'Mensagem na barra de status
            '#################################################################################
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            '##########################################
            'Mostra LoadIng
            '##########################################
            Call Procedures.Loading_Inicia(False)

            Dim vSql As New StringBuilder
            Dim rsCFC As New ADODB.Recordset

            vSql.Append("SELECT ACERTO_FINANCEIRO_CHEQUES.CD_ID, ACERTO_FINANCEIRO_CHEQUES.DT_ATUALIZACAO, ")
            vSql.Append("       ACERTO_FINANCEIRO_CHEQUES.DT_CADASTRO, ACERTO_FINANCEIRO_CHEQUES.VL_JUROS_MENSAL, ")
            vSql.Append("       ACERTO_FINANCEIRO_CHEQUES.VL_MULTA_MENSAL, ACERTO_FINANCEIRO_CHEQUES.VL_SALDO_TOTAL,")
            vSql.Append("       CHEQUES.CD_BACEN, CHEQUES.CD_CLIENTE, CHEQUES.CD_LANCAMENTO, ")
            vSql.Append("       CHEQUES.DS_BACEN, CHEQUES.DS_CLIENTE, CHEQUES.VL_CHEQUE, ")
            vSql.Append("       USUARIO_CADASTRO.DS_LOGIN, USUARIO_ATUALIZACAO.DS_USUARIO AS DS_LOGINAT,ACERTO_FINANCEIRO_CHEQUES.CD_OPERACAO, ")
            vSql.Append("       TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.DS_DESCRICAO as DS_OPERACAO ,NR_DOCUMENTO ")
            vSql.Append("FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_CHEQUES ACERTO_FINANCEIRO_CHEQUES ")
            ' These are inner joins. If the row's CD_LANCAMENTO has no match in the cheque view,
            ' or CD_USUARIO or CD_USUARIOAT matches no user, the row is not returned and the form
            ' shows nothing.
            vSql.Append("JOIN SEL_FINANCEIRO_CHEQUES_RECEBIDOS_ACERTO_FINANCEIRO CHEQUES ON ACERTO_FINANCEIRO_CHEQUES.CD_LANCAMENTO = CHEQUES.CD_LANCAMENTO ")
            vSql.Append("JOIN TBL_USUARIOS USUARIO_ATUALIZACAO ON ACERTO_FINANCEIRO_CHEQUES.CD_USUARIOAT = USUARIO_ATUALIZACAO.CD_CODUSUARIO ")
            vSql.Append("JOIN TBL_USUARIOS USUARIO_CADASTRO ON ACERTO_FINANCEIRO_CHEQUES.CD_USUARIO = USUARIO_CADASTRO.CD_CODUSUARIO ")
            ' The LEFT JOIN keeps the row when CD_OPERACAO is null or unknown; DS_OPERACAO is then
            ' null.
            vSql.Append("LEFT JOIN TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO ON TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO.CD_OPERACAO = ACERTO_FINANCEIRO_CHEQUES.CD_OPERACAO ")
            ' The Long id is interpolated directly, so the filter matches a single CD_ID value.
            vSql.Append($"WHERE ACERTO_FINANCEIRO_CHEQUES.CD_ID = {_codigoChequeReceber} ")

            With rsCFC
                Try

                    '################################
                    'Carrega objeto ado
                    '################################
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' With a client-side cursor ADO holds the whole result, so RecordCount below
                    ' is a real count; a server-side cursor can report -1.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    .Open(vSql.ToString, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                    If .RecordCount > 0 Then

                        '#######################################
                        'Carrega campos de dados analíticos
                        '#######################################
                        ed_bacen.Text = .Fields("CD_BACEN").Value
                        ed_cliente.Text = .Fields("CD_CLIENTE").Value
                        ed_codigo.Text = .Fields("CD_LANCAMENTO").Value
                        ed_valorCheque.Text = .Fields("VL_CHEQUE").Value
                        ed_valorSaldoTotal.Text = .Fields("VL_SALDO_TOTAL").Value
                        txtValorJuros.Text = .Fields("VL_JUROS_MENSAL").Value
                        txtValorMulta.Text = .Fields("VL_MULTA_MENSAL").Value
                        ' A null CD_OPERACAO becomes an empty string, and the IsNumeric test on
                        ' the next line then leaves lblOperacao empty instead of reading
                        ' DS_OPERACAO.
                        txtOperacao.Text = If(IsDBNull(.Fields("CD_OPERACAO").Value), "", .Fields("CD_OPERACAO").Value)
                        lblOperacao.Text = If(IsNumeric(txtOperacao.Text), .Fields("DS_OPERACAO").Value, "")
                        ed_numeroCheque.Text = .Fields("NR_DOCUMENTO").Value

                        '###############################
                        'Carrega data de cadastro
                        '###############################
                        If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                            ' When the value is null or not a date, the label keeps the text it
                            ' already had.
                            Me.lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                        End If
                        If IsDate(.Fields("DT_CADASTRO").Value) Then
                            ' Same IsDate check for the creation date.
                            Me.lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                        End If

                        '###################################################
                        'Mensagem na barra de status
                        '###################################################
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                        Application.DoEvents()

                        '###############################
                        'Carrega relacionamentos
                        '###############################
                        lblBacen.Text = .Fields("DS_BACEN").Value
                        ' These descriptions come from the joined view and user tables, so they
                        ' match the codes shown in the fields above.
                        lblCliente.Text = .Fields("DS_CLIENTE").Value
                        lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                        lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                        '############################
                        'Desabilita os campos
                        '############################
                        Call Me.ControlarBotoes(LOCALIZAR_REGISTRO)

                        '###########################################################
                        'Formata campos de moeda com separação de milhares e 2 casas
                        '###########################################################
                        Call Me.FormatarCampos()

                    End If

                    '###############################
                    'Oculta LoadIng
                    '###############################
                    Call Procedures.Loading_Fim(False)

                Catch ex As Exception

                    '############################################################
                    'Tratamento de erro
                    '############################################################
                    Call Procedures.Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)

                    '#################################################################################
                    'Mensagem na barra de status
                    '#################################################################################
                    frm_Principal.st_Status.Text = "Pronto."

                Finally

                    ' Same adStateOpen check as in Gravar, covering a failed Open.
                    If .State = 1 Then

                        '#############################################
                        'Finaliza objeto
                        '#############################################
                        .Close()

                    End If
                    ' Released in Finally so every exit path drops the recordset.
                    rsCFC = Nothing

                End Try

            End With

            '#################################################################################
            'Mensagem na barra de status
            '#################################################################################
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            '############################################################
            'Tratamento de erro
            '############################################################
            Call Procedures.Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)

        End Try

    End Sub


    ''' <summary>
    ''' Returns True to cancel closing. It prompts only while btn_Editar is disabled, which
    ''' ControlarBotoes sets only in the edit state.
    ''' </summary>
    Private Function ValidarFecharFormulario() As Boolean

        '############################################################
        'Valida mudança em tela
        '############################################################
        If Not Me.btn_Editar.Enabled Then

            ' AbortRetryIgnore (2) plus OkCancel (1) adds up to 3, the YesNoCancel style, so the
            ' box shows Yes, No and Cancel, and DefaultButton3 makes Cancel the default. No
            ' matches neither Case and reaches Return False, so the form closes without saving.
            Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)

                Case MsgBoxResult.Cancel
                    '########################################################
                    'Cancela fechamento
                    '########################################################
                    Return True

                ' Gravar may stop early, for example on a missing operation code. The
                ' ErrorProvider check that follows returns a result that becomes e.Cancel.
                Case MsgBoxResult.Yes
                    '############################################################
                    'Grava as informações na tabela
                    '############################################################
                    Call Gravar()

                    '########################################################
                    'Verifica se há campo não validado
                    '########################################################
                    Return Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End Select

        End If

        ' Reached when no edit is pending or the user answered No.
        Return False

    End Function
    ''' <summary>
    ''' The search form reports back through Variaveis.SelecionouRegistroPesquisa and
    ''' Variaveis.Codigo_Pesquisado. That is the same shared variable CarregarFormulario read the
    ''' cheque id from, but the id was already copied into _codigoChequeReceber, so choosing an
    ''' operation here does not change which row Gravar and Excluir touch.
    ''' </summary>
    Private Sub btnOperacao_Click(sender As Object, e As EventArgs) Handles btnOperacao.Click

        '###################################
        'Abre o formulário de pesquisa
        '###################################
        frmAcertoFinanceiroOperacoes.ChamarFormularioPesquisa(True, TipoMovimentacao.ResgateCheques, "")

        '####################################################
        'Carrega o registro encontrado na pesquisa
        '####################################################
        If Variaveis.SelecionouRegistroPesquisa Then

            ' The chosen code is written into the field and then checked with the same call
            ' txtOperacao_Validating uses.
            txtOperacao.Text = Variaveis.Codigo_Pesquisado
            Call AcertoFinanceiro.Biblioteca.VerificarOperacaoInformada(txtOperacao, lblOperacao, TipoMovimentacao.ResgateCheques, True)

        End If

        ' A Tab keystroke is sent whether or not a record was chosen, moving focus on from the
        ' active control.
        SendKeys.Send("{TAB}")

    End Sub

#End Region

End Class
