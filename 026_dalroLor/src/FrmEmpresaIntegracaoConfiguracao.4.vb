' Backs a maximized MDI child form that edits a company and branch's integration settings: default
' payment forms and portfolios for payroll, payables and receivables, plus a start date, cycle
' period and daily hour for automated integration. On load it applies permissions and
' configuration, then calls Localizar to read the record; if none is found it falls back to Novo
' and prefills company and branch from Variaveis. Field Validating handlers, the combo handlers
' and ValidarDadosInformados all flag required fields through the shared
' frm_Principal.ErrorProvider. Gravar saves only when those flags pass, and ControlarBotoes
' switches the button state between editing and viewing. Closing asks to save unsaved edits and
' releases the permissions recordset.
Partial Public Class FrmEmpresaIntegracaoConfiguracao
    Inherits System.Windows.Forms.Form

#Region "Métodos Privados"

#Region "Folha de  Pagamento"

    ''' <summary>
    ''' Looks up the typed payment form code to fill its label, then reruns the payroll group's
    ''' all-or-nothing check, so filling this field can flag its still-empty siblings.
    ''' </summary>
    Private Sub txtFolhaPagamentoFormaPagamentoPadrao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtFolhaPagamentoFormaPagamentoPadrao.Validating
        BuscaNomePesquisaSecundaria(txtFolhaPagamentoFormaPagamentoPadrao.Text, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", lblFolhaPagamentoFormaPagamentoPadrao, txtFolhaPagamentoFormaPagamentoPadrao, "DS_FORMA_PAGAMENTO", "CD_FORMA_PAGAMENTO")
        ValidarCampos(gbxFolhaPagamento.Controls)
    End Sub

    Private Sub txtFolhaPagamentoCarteiraPadrao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtFolhaPagamentoCarteiraPadrao.Validating
        BuscaNomePesquisaSecundaria(txtFolhaPagamentoCarteiraPadrao.Text, "TBL_FINANCEIRO_CARTEIRA", lblFolhaPagamentoCarteiraPadrao, txtFolhaPagamentoCarteiraPadrao, "DS_CARTEIRA", "CD_CARTEIRA")
        ValidarCampos(gbxFolhaPagamento.Controls)
    End Sub

#End Region

#Region "Contas a Pagar"

    ''' <summary>
    ''' Unlike the payroll handlers, which check the group as a whole, this one flags only this box,
    ''' and flags it whenever it is empty. CheckProviders applies the stricter rule that depends on
    ''' the combos.
    ''' </summary>
    Private Sub txtContaPagarFormaPagamentoPadrao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtContaPagarFormaPagamentoPadrao.Validating
        BuscaNomePesquisaSecundaria(txtContaPagarFormaPagamentoPadrao.Text, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", lblContaPagarFormaPagamentoPadrao, txtContaPagarFormaPagamentoPadrao, "DS_FORMA_PAGAMENTO", "CD_FORMA_PAGAMENTO")

        If txtContaPagarFormaPagamentoPadrao.Text = String.Empty Then
            Provider_Erro(frm_Principal.ErrorProvider, txtContaPagarFormaPagamentoPadrao, "Campo obrigatório", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txtContaPagarFormaPagamentoPadrao)
        End If
    End Sub

    Private Sub txtContaPagarCarteiraPadrao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtContaPagarCarteiraPadrao.Validating
        BuscaNomePesquisaSecundaria(txtContaPagarCarteiraPadrao.Text, "TBL_FINANCEIRO_CARTEIRA", lblContaPagarCarteiraPadrao, txtContaPagarCarteiraPadrao, "DS_CARTEIRA", "CD_CARTEIRA")

        If txtContaPagarCarteiraPadrao.Text = String.Empty Then
            Provider_Erro(frm_Principal.ErrorProvider, txtContaPagarCarteiraPadrao, "Campo obrigatório", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txtContaPagarCarteiraPadrao)
        End If
    End Sub

#End Region

#Region "Contas  a Receber"

    Private Sub txtContaReceberFormaPagamentoPadrao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtContaReceberFormaPagamentoPadrao.Validating
        BuscaNomePesquisaSecundaria(txtContaReceberFormaPagamentoPadrao.Text, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", lblContaReceberFormaPagamentoPadrao, txtContaReceberFormaPagamentoPadrao, "DS_FORMA_PAGAMENTO", "CD_FORMA_PAGAMENTO")

        If txtContaReceberFormaPagamentoPadrao.Text = String.Empty Then
            Provider_Erro(frm_Principal.ErrorProvider, txtContaReceberFormaPagamentoPadrao, "Campo obrigatório", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txtContaReceberFormaPagamentoPadrao)
        End If
    End Sub

    Private Sub txtContaReceberCarteiraPadrao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtContaReceberCarteiraPadrao.Validating
        BuscaNomePesquisaSecundaria(txtContaReceberCarteiraPadrao.Text, "TBL_FINANCEIRO_CARTEIRA", lblContaReceberCarteiraPadrao, txtContaReceberCarteiraPadrao, "DS_CARTEIRA", "CD_CARTEIRA")

        If txtContaReceberCarteiraPadrao.Text = String.Empty Then
            Provider_Erro(frm_Principal.ErrorProvider, txtContaReceberCarteiraPadrao, "Campo obrigatório", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txtContaReceberCarteiraPadrao)
        End If
    End Sub

#End Region

#Region "Validação de campos"

    ''' <summary>
    ''' A non-empty date that ValidarDataTextBox rejects sets e.Cancel, which keeps focus in the
    ''' box. An empty box is flagged but not cancelled, so the user can still leave it.
    ''' </summary>
    Private Sub txtDataInicialIntegracao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDataInicialIntegracao.Validating
        If Not String.IsNullOrEmpty(txtDataInicialIntegracao.Text.Trim()) Then
            e.Cancel = Not ValidarDataTextBox(sender, False)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txtDataInicialIntegracao, "Campo obrigatório", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub CamposNumerico_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtFederaisCarteiraPadrao.KeyPress, txtFederaisFormaPagamentoPadrao.KeyPress, txtFederaisEntidadePadrao.KeyPress,
        txtContaReceberCarteiraPadrao.KeyPress, txtContaReceberFormaPagamentoPadrao.KeyPress, txtContaPagarCarteiraPadrao.KeyPress, txtContaPagarFormaPagamentoPadrao.KeyPress,
        txtFolhaPagamentoCarteiraPadrao.KeyPress, txtFolhaPagamentoFormaPagamentoPadrao.KeyPress, txtFolhaPagamentoEntidadePadrao.KeyPress,
        txtFgtsCarteiraPadrao.KeyPress, txtFgtsFormaPagamentoPadrao.KeyPress, txtFgtsEntidadePadrao.KeyPress,
        txtGpsCarteiraPadrao.KeyPress, txtGpsFormaPagamentoPadrao.KeyPress, txtGpsEntidadePadrao.KeyPress,
        txtSindicaisCarteiraPadrao.KeyPress, txtSindicaisFormaPagamentoPadrao.KeyPress, txtSinciaisEntidadePadrao.KeyPress,
        txtMunicipaisCarteiraPadrao.KeyPress, txtMunicipaisFormaPagamentoPadrao.KeyPress, txtMunicipaisEntidadePadrao.KeyPress,
        txtEstaduaisCarteiraPadrao.KeyPress, txtEstaduaisFormaPagamentoPadrao.KeyPress, txtEstaduaisEntidadePadrao.KeyPress,
        txtGeraisConexaoIntegracao.KeyPress, txtGeraisHoraIntegracaoDiaria.KeyPress, txtDataInicialIntegracao.KeyPress
        ' Every key typed into these code, hour and date boxes is replaced by whatever Numeros
        ' returns for its character code, so the filtering rule lives in Numeros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtGeraisPeriodoCicloIntegracao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtGeraisPeriodoCicloIntegracao.KeyPress
        ' Accepts digits, backspace (code 8) and comma (code 44); all other keys are swallowed, so
        ' the period can take a decimal comma.
        If Not IsNumeric(e.KeyChar) And e.KeyChar <> Char.ConvertFromUtf32(8) And e.KeyChar <> Char.ConvertFromUtf32(44) Then
            e.Handled = True
        End If
    End Sub

#End Region

    Private Sub cmbGeraisIntegracaoAutomatizada_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbGeraisIntegracaoAutomatizada.SelectedIndexChanged
        ' Any selection past index 0 turns on the duplicate import options. The dependent checks
        ' are then run again so that required-field flags follow the new mode.
        cmbImportarDuplicatasFiscais.Enabled = cmbGeraisIntegracaoAutomatizada.SelectedIndex > 0
        lbTipoMovimentacao.Enabled = cmbGeraisIntegracaoAutomatizada.SelectedIndex > 0

        Call cmbImportarDuplicatasFiscais_SelectedIndexChanged(cmbImportarDuplicatasFiscais, Nothing)

        CheckProviders()
        ' Header date and cycle fields are enabled only when the index is exactly 1, while the
        ' required-field checks in CheckProviders use any index above 0.
        Call HabilitarDesabilitarCamposCabecalho()
    End Sub

    Private Sub cmbImportarDuplicatasFiscais_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbImportarDuplicatasFiscais.SelectedIndexChanged
        CheckProviders()
    End Sub

#End Region

#Region "métodos de evento formulário"

    Private Sub FrmEmpresaIntegracaoConfiguracao_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' The tab order manager is created outside the Try, so an error in its constructor is not
        ' passed to Trata_Erros.
        Dim oTabOrder As New nMivorio.TabOrder.TabOrderManager(Me)

        Try
            ' Características Form MDI
            Me.ShowInTaskbar = False
            Me.MinimizeBox = False
            Me.WindowState = FormWindowState.Maximized
            Me.AutoScroll = True
            Me.KeyPreview = True

            ' Ordem da Navegação segundo Tags - Ascendente
            oTabOrder.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            ' Permissions are loaded first because the FormClosing handler later reads X_Alterar
            ' from _tbPermissoes.
            Call Get_Permissao_Usuario(_tbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Configuracoes_Formulario(Me)
            CarregarIconeBotoes()
            ' Localizar builds its query from ObterSqlPesquisa rather than from the argument, so 0
            ' here is only a placeholder.
            Call Localizar(0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza Do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub FrmEmpresaIntegracaoConfiguracao_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Key handling works at form level because KeyPreview is set on load.
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)

    End Sub

    Private Sub FrmEmpresaIntegracaoConfiguracao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Enter_Tab receives every key press on the form, which lets Enter move between fields.
        Enter_Tab(Me, e)
    End Sub

    Private Sub FrmEmpresaIntegracaoConfiguracao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        LiberarRecursos()
    End Sub

    Private Sub Evento_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try
            ' The prompt appears only for users with edit permission while an edit is open,
            ' detected by btnEditar being disabled. Otherwise the form closes without asking.
            If _tbPermissoes.Fields.Item("X_Alterar").Value = True Then
                If btnEditar.Enabled = False Then
                    Select Case MsgBox(Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            ' Cancel keeps the form open with its unsaved values.
                            e.Cancel = True

                        Case MsgBoxResult.Yes
                            ' A failed save, whether from validation or from
                            ' GravarDadosPorTagFiltro, cancels the close so the user can correct
                            ' the data.
                            If Gravar() Then
                                ' When the MDI parent itself is closing, the child disposes itself
                                ' explicitly.
                                If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                            Else
                                e.Cancel = True
                            End If

                        Case MsgBoxResult.No
                            ' Discarding the edit clears every error icon on the shared provider,
                            ' so none carry over to other forms.
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()

                    End Select
                Else
                    If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                End If
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As Keys, Shift As Boolean)
        ' No shortcut runs while Shift is held.
        If Shift Then Exit Sub

        Select Case KeyCode
            Case Cd_Cancelar
                Cancelar()
            Case Cd_Editar
                Alterar()
            Case Cd_InfoTab
                Informacao_Tabelas(Me, "TBL_FINANCEIRO_ACERTO_FINANCEIRO_OPERACAO")
            Case Cd_Sair
                Me.Close()
            Case Cd_Salvar
                ' The result is ignored here; Gravar itself refuses to run unless btnSalvar is
                ' enabled.
                Gravar()
            Case Keys.F5
                ' F5 opens the secondary lookups for the field being typed in.
                ChamarPesquisasSecundariosDigitacao()
        End Select

    End Sub

#End Region

#Region "métodos de controle"

    Private Sub LiberarRecursos()
        ' Closes the permissions recordset only when its State is 1, then drops the reference
        ' before Libera_Form runs.
        If _tbPermissoes.State = 1 Then _tbPermissoes.Close()
        _tbPermissoes = Nothing

        Call Libera_Form(Me)
    End Sub

    Private Function Gravar() As Boolean
        ' Save is a no-op outside edit mode, which covers the shortcut path as well.
        If Not btnSalvar.Enabled Then Return False
        If Not ValidarDadosInformados() Then Return False

        ' The row is matched by company and branch, with their text placed straight into the
        ' filter. For company 1 and branch 2 the filter is "CD_EMPRESA = 1 AND CD_FILIAL = 2", and
        ' CD_CODIGO is named as the key column.
        If GravarDadosPorTagFiltro(Me.Controls, "TBL_EMPRESAS_CONFIGURACOES_INTEGRACAO", $"CD_EMPRESA = {txtGeraisEmpresa.Text} AND CD_FILIAL = {txtGeraisFilial.Text}", "CD_CODIGO") Then
            ' Remembering the saved code lets Localizar and Cancelar return to this record later.
            codigoAtual = lblCodigo.Text
            ControlarBotoes(3)

            Return True
        End If
        Return False

    End Function

    Private Sub Alterar()
        If btnEditar.Enabled Then
            ControlarBotoes(2)
            ' Focus moves to the first general field so typing can start right away.
            txtGeraisConexaoIntegracao.Focus()
        End If
    End Sub

    Private Function Novo(validarRegistro As Boolean) As Boolean

        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        ' DoEvents repaints the status bar before the longer work that follows.
        Application.DoEvents()

        If validarRegistro Then
            ' The save prompt appears only for an existing record that is being edited with Save
            ' enabled. If the user accepts and validation fails, Novo returns False and the form
            ' keeps the current values.
            If lblCodigo.Text <> String.Empty Then
                If Not btnEditar.Enabled Then
                    If btnSalvar.Enabled Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            If ValidarDadosInformados() Then
                                Gravar()
                            Else
                                Return False
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ControlarBotoes(1)

        ' Resetting codigoAtual to 0 marks that no stored record is loaded. Company and branch are
        ' prefilled because the save filter needs them.
        codigoAtual = 0
        txtGeraisEmpresa.Text = Variaveis.Codigo_Empresa
        txtGeraisFilial.Text = Variaveis.Codigo_Filial

        frm_Principal.st_Status.Text = "Pronto."
        Return True
    End Function

    Private Sub Cancelar()
        ' With a numeric code the stored record is reloaded, which throws away unsaved edits.
        ' Without one, the form goes back to the blank new state.
        If IsNumeric(lblCodigo.Text) Then
            Localizar(lblCodigo.Text)
            Exit Sub
        End If

        ControlarBotoes(1)
    End Sub

    Private Sub Localizar(codigoOperacao As String)

        If LocalizarDadosPorTag(Me.Controls, "TBL_EMPRESAS_CONFIGURACOES_INTEGRACAO", ObterSqlPesquisa()) Then
            ' Loads the audit data for the record by its code into stb_Usuarios.
            LocalizarDadosSobreCadastro("TBL_EMPRESAS_CONFIGURACOES_INTEGRACAO", stb_Usuarios, $" CD_CODIGO = {lblCodigo.Text}")

            ControlarBotoes(3)
            codigoAtual = lblCodigo.Text
        Else
            If lblCodigo.Enabled Then lblCodigo.Focus()
            ' The code is cleared before Novo(True), so Novo's save prompt, which requires a
            ' non-empty code, is skipped here.
            lblCodigo.Text = ""
            If Novo(True) Then
                ' If a code appeared during Novo and differs from the remembered one, the
                ' remembered record is loaded again and reopened for editing.
                If lblCodigo.Text <> "" AndAlso Not codigoAtual = lblCodigo.Text Then
                    Call Localizar(codigoAtual)
                    ControlarBotoes(2)
                End If
            End If
        End If

    End Sub

#End Region

#Region "Validação de Campo"

    Private Sub CheckProviders()

        ' Tax fields are always checked, but card fields only when the card grouping combo is at
        ' index 1.
        ValidarCampos(gbxTributos.Controls)

        If cmbAgruparDuplicatasCartao.SelectedIndex = 1 Then
            ValidarCampos(gbxCartao.Controls)
        End If

        ' Each Provider_Erro call here receives either the error text or an empty message, so one
        ' line handles both flagging and clearing.
        Provider_Erro(frm_Principal.ErrorProvider, txtFormaPagamentoLancamentos, If(cmbImportarLancamentos.SelectedIndex = 1 AndAlso txtFormaPagamentoLancamentos.Text = "", "Campo Obrigatorio", ""), ErrorIconAlignment.MiddleLeft)

        Provider_Erro(frm_Principal.ErrorProvider, txtGeraisPeriodoCicloIntegracao, If(cmbGeraisIntegracaoAutomatizada.SelectedIndex > 0 AndAlso txtGeraisPeriodoCicloIntegracao.Text = String.Empty, "Campo obrigatório", ""), ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, txtDataInicialIntegracao, If(txtDataInicialIntegracao.Text = String.Empty AndAlso cmbGeraisIntegracaoAutomatizada.SelectedIndex > 0, "Campo obrigatório", ""), ErrorIconAlignment.MiddleLeft)

        ' Payable defaults are required when duplicate import is at index 1 or 3, and receivable
        ' defaults when it is at index 2 or 3. For example, with automation on and index 3, all
        ' four boxes must be filled, while with index 2 only the two receivable boxes are checked.
        Provider_Erro(frm_Principal.ErrorProvider, txtContaPagarFormaPagamentoPadrao, If(cmbGeraisIntegracaoAutomatizada.SelectedIndex > 0 AndAlso (cmbImportarDuplicatasFiscais.SelectedIndex = 1 OrElse cmbImportarDuplicatasFiscais.SelectedIndex = 3) AndAlso txtContaPagarFormaPagamentoPadrao.Text = String.Empty, "Campo obrigatório", ""), ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, txtContaPagarCarteiraPadrao, If(cmbGeraisIntegracaoAutomatizada.SelectedIndex > 0 AndAlso (cmbImportarDuplicatasFiscais.SelectedIndex = 1 OrElse cmbImportarDuplicatasFiscais.SelectedIndex = 3) AndAlso txtContaPagarCarteiraPadrao.Text = String.Empty, "Campo obrigatório", ""), ErrorIconAlignment.MiddleLeft)

        Provider_Erro(frm_Principal.ErrorProvider, txtContaReceberFormaPagamentoPadrao, If(cmbGeraisIntegracaoAutomatizada.SelectedIndex > 0 AndAlso (cmbImportarDuplicatasFiscais.SelectedIndex = 2 OrElse cmbImportarDuplicatasFiscais.SelectedIndex = 3) AndAlso txtContaReceberFormaPagamentoPadrao.Text = String.Empty, "Campo obrigatório", ""), ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, txtContaReceberCarteiraPadrao, If(cmbGeraisIntegracaoAutomatizada.SelectedIndex > 0 AndAlso (cmbImportarDuplicatasFiscais.SelectedIndex = 2 OrElse cmbImportarDuplicatasFiscais.SelectedIndex = 3) AndAlso txtContaReceberCarteiraPadrao.Text = String.Empty, "Campo obrigatório", ""), ErrorIconAlignment.MiddleLeft)

    End Sub

    ''' <summary>
    ''' Applies an all-or-nothing rule per container. Called without the flag, it recurses into each
    ''' GroupBox. If any TextBox directly inside has text, it calls itself with True and every empty
    ''' box is flagged. If all are empty and at least one box exists, it calls itself with False and
    ''' the empty boxes have their flags cleared. For example, with three boxes and one filled, the
    ''' other two get "Campo Obrigatório".
    ''' </summary>
    Private Sub ValidarCampos(ByRef controles As Control.ControlCollection, Optional validarCamposTexto As Boolean? = Nothing)
        ' Passing the flag explicitly marks the check as already decided, which stops the third
        ' branch and the final fallback from recursing again.
        Dim providerApresentado = False Or validarCamposTexto.HasValue

        'Valida os GroupBox
        For Each controleGroupBox In controles.OfType(Of GroupBox)
            ValidarCampos(controleGroupBox.Controls)
        Next

        ' Valida os TextBox
        For Each controletexto As TextBox In controles.OfType(Of TextBox)
            ' With the flag unset, the nullable comparison is not True, so neither of the first
            ' two branches runs. Only a filled box can trigger the recursive pass.
            If validarCamposTexto AndAlso controletexto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, controletexto, "Campo Obrigatório", ErrorIconAlignment.MiddleLeft)
                providerApresentado = True
            ElseIf Not validarCamposTexto AndAlso controletexto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, controletexto)
                providerApresentado = True
            ElseIf controletexto.Text <> "" AndAlso Not providerApresentado Then
                ValidarCampos(controles, True)
                providerApresentado = True
            End If
        Next

        If Not providerApresentado Then
            If controles.OfType(Of TextBox).Count > 0 Then
                ValidarCampos(controles, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the error flag from every TextBox in the collection and in nested GroupBoxes, going
    ''' to any depth.
    ''' </summary>
    Private Sub LimparProviders(ByRef controles As Control.ControlCollection)
        For Each controleGroupBox In controles.OfType(Of GroupBox)
            LimparProviders(controleGroupBox.Controls)
        Next

        For Each controlTextBox As TextBox In controles.OfType(Of TextBox)
            Provider_Erro(frm_Principal.ErrorProvider, controlTextBox)
        Next
    End Sub

    Private Function ValidarDadosInformados() As Boolean

        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        Application.DoEvents()

        ' Refreshes every conditional flag before checking, so that stale or missing icons do not
        ' decide the result.
        CheckProviders()

        frm_Principal.st_Status.Text = "Pronto."
        ' When any error icon remains on the form, the user is warned and focus moves to a flagged
        ' field.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then

            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        End If

        Return True

    End Function

#End Region

#Region "Métodos Privados"

    ''' <summary>
    ''' Only direct children are affected, and the type must match exactly, so controls inside
    ''' nested containers and controls of derived types are left alone.
    ''' </summary>
    Private Sub DesabilitarCampos(componente As Control, Optional desabilitarCampo As Boolean = True)

        For Each ctr As Control In componente.Controls

            If ctr.[GetType]() = GetType(TextBox) Then
                CType(ctr, TextBox).Enabled = Not desabilitarCampo
            End If

            If ctr.[GetType]() = GetType(ComboBox) Then
                CType(ctr, ComboBox).Enabled = Not desabilitarCampo
            End If

            If ctr.[GetType]() = GetType(Label) Then
                CType(ctr, Label).Enabled = Not desabilitarCampo
            End If

            If ctr.[GetType]() = GetType(Button) Then
                CType(ctr, Button).Enabled = Not desabilitarCampo
            End If

        Next
    End Sub

    Private Sub HabilitarDesabilitarCamposCabecalho()
        ' Only index 1 enables the scheduling fields, and any other selection disables them.
        Dim habilitar As Boolean = cmbGeraisIntegracaoAutomatizada.SelectedIndex = 1

        txtGeraisPeriodoCicloIntegracao.Enabled = habilitar
        txtDataInicialIntegracao.Enabled = habilitar
        txtGeraisHoraIntegracaoDiaria.Enabled = habilitar
    End Sub

#End Region

End Class
