' Loads one record of TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS, lets the user adjust its interest,
' fine, discount, other additions and other deductions, and writes those values back. When the
' form is shown, CarregarFormulario reads the user's discount permission and the record id from
' Variaveis. Localizar then fills the fields from a joined query, and Alterar switches the form
' into edit mode. While editing, each field's Validating handler reformats its text and recomputes
' the total balance. The discount percentage and discount value are kept in step through
' _porcentagemDesconto and _valorDesconto. Gravar validates the input, updates the row through an
' ADODB recordset and reloads it with Localizar, which returns the form to lookup mode.
Imports System.ComponentModel

Public Class frmAcertoFinanceiroTitulos

#Region "Atributos."

    ''' <summary>
    ''' Id of the row being edited, copied from Variaveis.Codigo_Pesquisado; RetornarSqlPesquisa,
    ''' Gravar and Excluir all filter on it as CD_ID.
    ''' </summary>
    Private _codigoTituloReceber As Long
    ''' <summary>
    ''' Read once per load from TBL_USUARIOS; ControlarDescontoHabilitado uses it to enable or grey
    ''' out both discount inputs.
    ''' </summary>
    Private _autorizarDescontoFinanceiro As Boolean
    ''' <summary>
    ''' Starts at -1, and Localizar or CalcularValorDesconto overwrite it with the discount actually
    ''' loaded or typed.
    ''' </summary>
    Private _valorDesconto As Double = -1
    ''' <summary>
    ''' Starts at -1, so the first comparison in CalcularPercentualDesconto sees "-1,00" against a
    ''' non-negative entry and recomputes the discount value.
    ''' </summary>
    Private _porcentagemDesconto As Double = -1

    ''' <summary>
    ''' Command codes for ControlarBotoes: 3 enters edit mode, 4 enters read-only lookup mode.
    ''' </summary>
    Private Const ALTERAR_REGISTRO As Byte = 3
    Private Const LOCALIZAR_REGISTRO As Byte = 4

#End Region

#Region "Eventos."

    Private Sub frmAcertoFinanceiroTitulosReceber_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed

        Procedures.Libera_Form(Me)

    End Sub

    ''' <summary>
    ''' Setting e.Cancel to True keeps the form open; ValidarFecharFormulario decides this only
    ''' while the form is in edit mode.
    ''' </summary>
    Private Sub frmAcertoFinanceiroTitulosReceber_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        e.Cancel = ValidarFecharFormulario()

    End Sub

    ''' <summary>
    ''' Every key goes through ExecutarAcaoTeclaAtalho so the shortcut keys work from any focused
    ''' control.
    ''' </summary>
    Private Sub frmAcertoFinanceiroTitulosReceber_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown

        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)

    End Sub

    Private Sub frmAcertoFinanceiroTitulosReceber_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress

        Procedures.Enter_Tab(Me, e)

    End Sub

    ''' <summary>
    ''' Loading runs on Shown rather than Load, so the form is already visible while the queries
    ''' run.
    ''' </summary>
    Private Sub frmAcertoFinanceiroTitulosReceber_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown

        CarregarFormulario()

    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Cancelar.Click

        Cancelar()

    End Sub

    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Editar.Click

        Alterar()

    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Excluir.Click

        Excluir()

    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Informacao.Click

        Informacao()

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Sair.Click

        Close()

    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Salvar.Click

        Gravar()

    End Sub

    Private Sub txtPercentualDesconto_GotFocus(sender As Object, e As EventArgs) Handles txtPercentualDesconto.GotFocus

        Procedures.ComFocus(Me, txtPercentualDesconto, "Percentual de Desconto.", 0)

    End Sub

    ''' <summary>
    ''' Shared by all six numeric inputs: each typed character is replaced by what Funcoes.NumerosD
    ''' returns for that key code and the field's current text.
    ''' </summary>
    Private Sub txtPercentualDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValorOutrosAcrescimos.KeyPress, txtValorOutrasDeducoes.KeyPress, txtValorMulta.KeyPress, txtValorJuros.KeyPress, txtValorDesconto.KeyPress, txtPercentualDesconto.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), sender.Text))

    End Sub

    Private Sub txtPercentualDesconto_LostFocus(sender As Object, e As EventArgs) Handles txtValorOutrosAcrescimos.LostFocus, txtValorOutrasDeducoes.LostFocus, txtValorMulta.LostFocus, txtValorJuros.LostFocus, txtValorDesconto.LostFocus, txtPercentualDesconto.LostFocus

        Procedures.SemFocus(Me, sender, 1)

    End Sub

    ''' <summary>
    ''' Editing the percentage recomputes the discount value from it; txtValorDesconto_Validating
    ''' does the opposite direction.
    ''' </summary>
    Private Sub txtPercentualDesconto_Validating(sender As Object, e As CancelEventArgs) Handles txtPercentualDesconto.Validating

        CalcularPercentualDesconto()

    End Sub

    Private Sub txtValorDesconto_GotFocus(sender As Object, e As EventArgs) Handles txtValorDesconto.GotFocus

        Procedures.ComFocus(Me, txtValorDesconto, "Valor do Desconto.", 0)

    End Sub

    Private Sub txtValorDesconto_Validating(sender As Object, e As CancelEventArgs) Handles txtValorDesconto.Validating

        CalcularValorDesconto()

    End Sub

    Private Sub txtValorJuros_GotFocus(sender As Object, e As EventArgs) Handles txtValorJuros.GotFocus

        Procedures.ComFocus(Me, txtValorJuros, "Valor do Juro.", 0)

    End Sub

    Private Sub txtValorJuros_Validating(sender As Object, e As CancelEventArgs) Handles txtValorJuros.Validating

        ' Each adjustment field is normalised to two decimals before the total is recomputed, so
        ' AtualizarValorSaldoTotal always reads formatted numbers.
        txtValorJuros.Text = Format(Funcoes.ToDecimal(txtValorJuros.Text, 0D), "Standard")

        AtualizarValorSaldoTotal()

    End Sub

    Private Sub txtValorMulta_GotFocus(sender As Object, e As EventArgs) Handles txtValorMulta.GotFocus

        Procedures.ComFocus(Me, txtValorMulta, "Valor da Multa.", 0)

    End Sub

    Private Sub txtValorMulta_Validating(sender As Object, e As CancelEventArgs) Handles txtValorMulta.Validating

        txtValorMulta.Text = Format(Funcoes.ToDecimal(txtValorMulta.Text, 0D), "Standard")

        AtualizarValorSaldoTotal()

    End Sub

    Private Sub txtValorOutrasDeducoes_GotFocus(sender As Object, e As EventArgs) Handles txtValorOutrasDeducoes.GotFocus

        Procedures.ComFocus(Me, txtValorOutrasDeducoes, "Valor de Outras Deduções.", 0)

    End Sub

    Private Sub txtValorOutrasDeducoes_KeyDown(sender As Object, e As KeyEventArgs) Handles txtValorOutrasDeducoes.KeyDown

        ' Enter on the last input field also normalises it and recomputes the total, then offers
        ' to save immediately. The default button is No.
        If e.KeyCode = Keys.Enter Then

            txtValorOutrasDeducoes.Text = Format(Funcoes.ToDecimal(txtValorOutrasDeducoes.Text, 0D), "Standard")

            AtualizarValorSaldoTotal()

            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then

                Gravar()

            End If

        End If

    End Sub

    Private Sub txtValorOutrasDeducoes_Validating(sender As Object, e As CancelEventArgs) Handles txtValorOutrasDeducoes.Validating

        txtValorOutrasDeducoes.Text = Format(Funcoes.ToDecimal(txtValorOutrasDeducoes.Text, 0D), "Standard")

        AtualizarValorSaldoTotal()

    End Sub

    Private Sub txtValorOutrosAcrescimos_GotFocus(sender As Object, e As EventArgs) Handles txtValorOutrosAcrescimos.GotFocus

        Procedures.ComFocus(Me, txtValorOutrosAcrescimos, "Valor de Outros Acréscimos.", 0)

    End Sub

    Private Sub txtValorOutrosAcrescimos_Validating(sender As Object, e As CancelEventArgs) Handles txtValorOutrosAcrescimos.Validating

        txtValorOutrosAcrescimos.Text = Format(Funcoes.ToDecimal(txtValorOutrosAcrescimos.Text, 0D), "Standard")

        AtualizarValorSaldoTotal()

    End Sub

#End Region

#Region "Métodos."

    ''' <summary>
    ''' Enters edit mode and puts focus on the first adjustment field. The btn_Editar.Enabled guard
    ''' makes the shortcut key do nothing when the form is already editing.
    ''' </summary>
    Private Sub Alterar()

        If btn_Editar.Enabled Then

            Try

                ControlarBotoes(ALTERAR_REGISTRO)

                If txtValorJuros.Enabled Then

                    txtValorJuros.Focus()

                End If

                ' ControlarBotoes sets the same status on success; repeating it here also covers
                ' the path where it was forced into lookup mode.
                frm_Principal.st_Status.Text = "Pronto."

            Catch ex As Exception

                Procedures.Trata_Erros( _
                    String.Format( _
                        "{0}{1}Natureza do Evento: {2}", _
                        ex.Message, _
                        vbCrLf, _
                        System.Reflection.MethodBase.GetCurrentMethod.Name), _
                    Me.Name, _
                    Nothing)

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Total balance = saldo + juros + multa + other additions - discount - other deductions.
    ''' Example: 100,00 + 5,00 + 2,00 + 1,00 - 10,00 - 3,00 gives 95,00. Empty or unparsable fields
    ''' count as zero.
    ''' </summary>
    Private Sub AtualizarValorSaldoTotal()

        ed_valorSaldoTotal.Text =
            Format(Funcoes.ToDecimal(ed_valorSaldo.Text, 0D) +
                Funcoes.ToDecimal(txtValorJuros.Text, 0D) +
                Funcoes.ToDecimal(txtValorMulta.Text, 0D) +
                Funcoes.ToDecimal(txtValorOutrosAcrescimos.Text, 0D) -
                Funcoes.ToDecimal(txtValorDesconto.Text, 0D) -
                Funcoes.ToDecimal(txtValorOutrasDeducoes.Text, 0D), "Standard")

    End Sub

    ''' <summary>
    ''' Derives the discount value from the percentage typed. Over 100 resets both discount fields
    ''' to zero and reselects the percentage so it can be typed again.
    ''' </summary>
    Private Function CalcularPercentualDesconto()

        txtPercentualDesconto.Text = Format(Funcoes.ToDecimal(txtPercentualDesconto.Text, 0D), "Standard")

        If Funcoes.ToDecimal(txtPercentualDesconto.Text, 0D) > 100 Then

            MsgBox("Percentual do Desconto não pode ser Maior que o Valor Total", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            txtPercentualDesconto.Text = "0,00"
            txtValorDesconto.Text = "0,00"
            txtPercentualDesconto.SelectAll()

        ElseIf Format(_porcentagemDesconto, "Standard") <> txtPercentualDesconto.Text Then

            ' Runs only when the percentage really changed. Example: 10,00% on a saldo of 250,00
            ' gives a discount of 25,00.
            _porcentagemDesconto = Funcoes.ToDouble(txtPercentualDesconto.Text, 0)
            _valorDesconto = CDbl(Funcoes.ToDecimal(ed_valorSaldo.Text, 0D)) * (_porcentagemDesconto / 100)
            txtValorDesconto.Text = Format(_valorDesconto, "Standard")

        End If

        AtualizarValorSaldoTotal()

    End Function

    ''' <summary>
    ''' Checks the typed discount value against the saldo, then derives the matching percentage. A
    ''' value above the saldo resets both discount fields to zero.
    ''' </summary>
    Private Sub CalcularValorDesconto()

        txtValorDesconto.Text = Format(Funcoes.ToDecimal(txtValorDesconto.Text, 0D), "Standard")

        If Funcoes.ToDecimal(txtValorDesconto.Text, 0D) > Funcoes.ToDecimal(ed_valorSaldo.Text, 0D) Then

            MsgBox("Valor do Desconto não pode ser Maior que o Valor de Saldo", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            txtPercentualDesconto.Text = "0,00"
            txtValorDesconto.Text = "0,00"
            txtValorDesconto.SelectAll()

        Else

            _valorDesconto = Funcoes.ToDouble(txtValorDesconto.Text, 0)
            ' The percentage is always derived from the value, because only VL_DESCONTO is stored.
            ' Example: 25,00 on a saldo of 250,00 gives 10,00%. With a zero saldo the percentage
            ' is zero.
            Dim valorSaldo As Double = Funcoes.ToDouble(ed_valorSaldo.Text, 0)
            _porcentagemDesconto = If(valorSaldo = 0, 0, _valorDesconto * 100 / valorSaldo)
            txtPercentualDesconto.Text = Format(_porcentagemDesconto, "Standard")

        End If

        AtualizarValorSaldoTotal()

    End Sub

    ''' <summary>
    ''' Cancelling discards unsaved edits by reloading the row from the database, which also returns
    ''' the form to lookup mode.
    ''' </summary>
    Private Sub Cancelar()

        Localizar()

    End Sub

    ''' <summary>
    ''' The order of steps matters. The discount permission must be read before Alterar enables the
    ''' discount fields. _codigoTituloReceber must be set before Localizar builds its query.
    ''' </summary>
    Private Sub CarregarFormulario()

        Dim Ordem As New nMivorio.TabOrder.TabOrderManager(Me)

        Try
            Ordem.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            Procedures.Dicas_BarraMenu(Me, bar_Menu)
            Procedures.Carrega_Configuracoes_Formulario(Me)

            CarregarIconeBotoes()

            _autorizarDescontoFinanceiro = Funcoes.retornarValorConsulta(Of Boolean)(
                String.Format("SELECT X_AUTORIZA_DESCONTO_FINANCEIRO FROM TBL_USUARIOS WHERE CD_CODUSUARIO = {0}", Variaveis.Codigo_Usuario),
                False,
                False)

            _codigoTituloReceber = Variaveis.Codigo_Pesquisado

            ' The fine panel is shown only when the financial settings for the branch typed on
            ' frmAcertoFinanceiro and the current company say so. A missing setting yields False.
            pnlValorMulta.Visible = Funcoes.retornarValorConsulta(Of Boolean)(
                String.Format("SELECT X_CONTABLIZA_MULTA_SEPARADO_BAIXA FROM TBL_FINANCEIRO_CONFIGURACOES WHERE CD_FILIAL = {0} AND CD_EMPRESA = {1}", CLng(Val(frmAcertoFinanceiro.txtFilial.Text)), Variaveis.Codigo_Empresa),
                False,
                False)

            ' Alterar runs right after loading, so the form opens already in edit mode unless
            ' ControlarBotoes forces lookup mode.
            Localizar()

            Alterar()

        Catch ex As Exception

            Procedures.Trata_Erros( _
                String.Format( _
                    "{0}{1}Natureza Do Evento: {2}", _
                    ex.Message, _
                    vbCrLf, _
                    System.Reflection.MethodBase.GetCurrentMethod.Name), _
                Me.Name, _
                Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Indexes 1, 2, 5, 6, 7, 8 and 9 of the main form's shared image list give the toolbar icons.
    ''' </summary>
    Private Sub CarregarIconeBotoes()

        bar_Menu.ImageList = frm_Principal.img_Menus

        btn_Editar.Image = frm_Principal.img_Menus.Images(1)
        btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
        btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
        btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
        btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
        btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
        btn_Sair.Image = frm_Principal.img_Menus.Images(9)

    End Sub

    ''' <summary>
    ''' Switches between edit mode and lookup mode. ValidarFecharFormulario reads btn_Editar.Enabled
    ''' as the edit-mode flag: False means editing.
    ''' </summary>
    Private Sub ControlarBotoes(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' When the parent form's txtLote is disabled, any command becomes LOCALIZAR_REGISTRO,
            ' so the record can only be viewed.
            If Not frmAcertoFinanceiro.txtLote.Enabled Then

                Comando = LOCALIZAR_REGISTRO

            End If

            Select Case Comando

                Case ALTERAR_REGISTRO

                    ' Habilita_Campo is called with 1 in edit mode and with 2 in lookup mode.
                    Habilita_Campo(1, Me)

                    btn_Cancelar.Enabled = True

                    btn_Editar.Enabled = False
                    btn_Excluir.Enabled = True
                    btn_Salvar.Enabled = True

                    ' Runs after Habilita_Campo so the discount fields end up enabled only when
                    ' the user's permission allows it.
                    ControlarDescontoHabilitado()

                Case LOCALIZAR_REGISTRO

                    Habilita_Campo(2, Me)

                    btn_Cancelar.Enabled = False

                    btn_Editar.Enabled = True
                    btn_Excluir.Enabled = False
                    btn_Salvar.Enabled = False

                    ' Leaving edit mode clears the shared error provider, so old markers do not
                    ' block a later save or close.
                    frm_Principal.ErrorProvider.Clear()

            End Select

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Procedures.Trata_Erros( _
                String.Format( _
                    "{0}{1}Natureza do Evento: {2}", _
                    ex.Message, _
                    vbCrLf, _
                    System.Reflection.MethodBase.GetCurrentMethod.Name), _
                Me.Name, _
                Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Enables or disables the discount labels and inputs together. It also sets their back colour,
    ''' so disabled inputs look read-only.
    ''' </summary>
    Private Sub ControlarDescontoHabilitado()

        Me.labelPercentualDesconto.Enabled = _autorizarDescontoFinanceiro
        Me.labelValorDesconto.Enabled = _autorizarDescontoFinanceiro
        Me.txtPercentualDesconto.Enabled = _autorizarDescontoFinanceiro
        Me.txtValorDesconto.Enabled = _autorizarDescontoFinanceiro

        If _autorizarDescontoFinanceiro Then

            txtPercentualDesconto.BackColor = SystemColors.Window
            txtValorDesconto.BackColor = SystemColors.Window

        Else

            txtPercentualDesconto.BackColor = SystemColors.ButtonFace
            txtValorDesconto.BackColor = SystemColors.ButtonFace

        End If

    End Sub

    ''' <summary>
    ''' Deletes the row after confirmation, then closes the form.
    ''' </summary>
    Private Sub Excluir()

        If btn_Excluir.Enabled Then

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."

            Application.DoEvents()

            If MsgBox("Confirma Exclusão do Título?", MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                ' Reloading first puts the form back in lookup mode, so the Close call below does
                ' not trigger the unsaved-changes prompt in ValidarFecharFormulario.
                Localizar()
                Loading_Inicia(False)

                Try

                    Procedures.Deleta_Dados("TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS", String.Format("CD_ID = {0}", _codigoTituloReceber))
                    Me.Close()

                Catch ex As Exception
                    Procedures.Trata_Erros(
                        String.Format(
                            "{0}{1}Natureza do Evento: {2}",
                            ex.Message,
                            vbCrLf,
                            System.Reflection.MethodBase.GetCurrentMethod.Name),
                        Me.Name,
                        Nothing)
                End Try

            End If

        End If

    End Sub

    ''' <summary>
    ''' Any key pressed with Shift is ignored. Escape closes the form just like the configured exit
    ''' key.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As Keys, ByVal Shift As Boolean)

        If Shift Then Exit Sub

        Select Case KeyCode
            'Cancelar.
            Case Variaveis.Cd_Cancelar
                Cancelar()
                'Editar.
            Case Variaveis.Cd_Editar
                Alterar()
                'Excluir.
            Case Variaveis.Cd_Excluir
                Excluir()
                'Informacao.
            Case Variaveis.Cd_InfoTab
                Informacao()
                'Sair.
            Case Variaveis.Cd_Sair, Keys.Escape
                Me.Close()
                'Salvar.
            Case Variaveis.Cd_Salvar
                Gravar()
        End Select

    End Sub

    ''' <summary>
    ''' Rewrites every value field to two decimals after loading, because Localizar copies the raw
    ''' field values as text.
    ''' </summary>
    Private Sub FormatarCampos()

        ed_valorParcela.Text = Format(Funcoes.ToDecimal(ed_valorParcela.Text, 0D), "Standard")
        ed_valorSaldo.Text = Format(Funcoes.ToDecimal(ed_valorSaldo.Text, 0D), "Standard")
        ed_valorSaldoTotal.Text = Format(Funcoes.ToDecimal(ed_valorSaldoTotal.Text, 0D), "Standard")
        txtPercentualDesconto.Text = Format(Funcoes.ToDecimal(txtPercentualDesconto.Text, 0D), "Standard")
        txtValorDesconto.Text = Format(Funcoes.ToDecimal(txtValorDesconto.Text, 0D), "Standard")
        txtValorJuros.Text = Format(Funcoes.ToDecimal(txtValorJuros.Text, 0D), "Standard")
        txtValorMulta.Text = Format(Funcoes.ToDecimal(txtValorMulta.Text, 0D), "Standard")
        txtValorOutrasDeducoes.Text = Format(Funcoes.ToDecimal(txtValorOutrasDeducoes.Text, 0D), "Standard")
        txtValorOutrosAcrescimos.Text = Format(Funcoes.ToDecimal(txtValorOutrosAcrescimos.Text, 0D), "Standard")

    End Sub

    ''' <summary>
    ''' Saves the edited values to the record, but only when the form is in edit mode and validation
    ''' passes.
    ''' </summary>
    Private Sub Gravar()

        ' Me.Validate() runs the focused field's pending Validating handler, so its recalculation
        ' of the total happens before ValidarDadosInformados and the field writes read the texts.
        If btn_Salvar.Enabled AndAlso Me.Validate() AndAlso ValidarDadosInformados() Then

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim Comando As String = String.Format("SELECT * FROM dbo.TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS WHERE CD_ID = {0}", _codigoTituloReceber)
            Dim Rst As New ADODB.Recordset

            Try

                With Rst

                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor with pessimistic locking opens the single row selected
                    ' by CD_ID for in-place update.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    .Open(Comando, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic, -1)

                    .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                    ' The update time comes from Funcoes.Busca_DataHora_Servidor rather than the
                    ' local clock.
                    .Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)
                    .Fields("VL_DESCONTO").Value = Funcoes.ToDecimal(txtValorDesconto.Text, 0D)
                    .Fields("VL_JUROS_MENSAL").Value = Funcoes.ToDecimal(txtValorJuros.Text, 0D)
                    .Fields("VL_MULTA_MENSAL").Value = Funcoes.ToDecimal(txtValorMulta.Text, 0D)
                    .Fields("VL_OUTRAS_DEDUCOES").Value = Funcoes.ToDecimal(txtValorOutrasDeducoes.Text, 0D)
                    .Fields("VL_OUTROS_ACRESCIMOS").Value = Funcoes.ToDecimal(txtValorOutrosAcrescimos.Text, 0D)
                    ' The stored total is the one on screen, so it has already been recomputed by
                    ' the Validating handlers and Me.Validate().
                    .Fields("VL_SALDO_TOTAL").Value = Funcoes.ToDecimal(ed_valorSaldoTotal.Text, 0D)

                    .Update()

                End With

                frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

                ' Reloading after a successful save re-reads the stored values and returns to
                ' lookup mode. On failure, the form stays in edit mode.
                Localizar()

            Catch ex As Exception

                Procedures.Trata_Erros( _
                    String.Format( _
                        "{0}{1}Natureza do Evento: {2}", _
                        ex.Message, _
                        vbCrLf, _
                        System.Reflection.MethodBase.GetCurrentMethod.Name), _
                    Me.Name, _
                    Nothing)

                frm_Principal.st_Status.Text = "Pronto."

            Finally

                ' A State of 1 is ADO's open state; the recordset is closed only when Open
                ' succeeded.
                If Rst.State = 1 Then

                    Rst.Close()

                End If

                Rst = Nothing

            End Try

        End If

    End Sub

    Private Sub Informacao()
        Procedures.Informacao_Tabelas(Me, "TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS", "")
    End Sub

    ''' <summary>
    ''' Reads the row with its parent settlement, client, users and parcel, and copies it into the
    ''' form.
    ''' </summary>
    Private Sub Localizar()

        Try

            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim Rst As New ADODB.Recordset()

            Try

                Rst.Open(RetornarSqlPesquisa(),
                         ConexaoBd.CnBanco,
                         ADODB.CursorTypeEnum.adOpenDynamic,
                         ADODB.LockTypeEnum.adLockPessimistic,
                         -1)

                ' The query uses inner joins, so a missing related row returns no record; then the
                ' fields keep their previous contents.
                If Rst.RecordCount > 0 Then
                    ed_cliente.Text = Rst.Fields("CD_CLIENTE").Value
                    ed_codigo.Text = Rst.Fields("CD_LANCAMENTO").Value
                    ed_numeroParcela.Text = Rst.Fields("NR_PARCELA").Value
                    ed_valorParcela.Text = Rst.Fields("VL_PARCELA").Value
                    ed_valorSaldo.Text = Rst.Fields("VL_SALDO").Value
                    ed_valorSaldoTotal.Text = Rst.Fields("VL_SALDO_TOTAL").Value
                    txtValorDesconto.Text = Rst.Fields("VL_DESCONTO").Value
                    ' Seeds the discount value from the database before CalcularValorDesconto
                    ' derives the percentage from it.
                    _valorDesconto = Funcoes.ToDouble(txtValorDesconto.Text, 0)
                    txtValorJuros.Text = Rst.Fields("VL_JUROS_MENSAL").Value
                    txtValorMulta.Text = Rst.Fields("VL_MULTA_MENSAL").Value
                    txtValorOutrasDeducoes.Text = Rst.Fields("VL_OUTRAS_DEDUCOES").Value
                    txtValorOutrosAcrescimos.Text = Rst.Fields("VL_OUTROS_ACRESCIMOS").Value

                    ' The dates are shown only when they are valid dates, so a null leaves the
                    ' label unchanged.
                    If IsDate(Rst.Fields("DT_ATUALIZACAO").Value) Then

                        Me.lbl_DtAtualizacao.Text = Rst.Fields("DT_ATUALIZACAO").Value

                    End If

                    If IsDate(Rst.Fields("DT_CADASTRO").Value) Then

                        Me.lbl_DtCadastro.Text = Rst.Fields("DT_CADASTRO").Value

                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()

                    lblCliente.Text = Rst.Fields("DS_CLIENTE").Value
                    Me.lbl_Usuario.Text = Rst.Fields("DS_LOGIN").Value
                    Me.lbl_UsuarioAt.Text = Rst.Fields("DS_LOGINAT").Value

                    ' Lookup mode is set before the discount is recalculated, so the form is
                    ' read-only while the derived fields are filled.
                    ControlarBotoes(LOCALIZAR_REGISTRO)

                    ' Rebuilds the percentage and the total balance from the loaded amounts. A
                    ' stored discount larger than the saldo triggers the same warning and reset as
                    ' a typed one.
                    CalcularValorDesconto()

                    ' Formatting last normalises every field, including the ones
                    ' CalcularValorDesconto did not touch.
                    FormatarCampos()

                End If

                ' Loading_Fim is reached only on the success path of the inner Try.
                Procedures.Loading_Fim(False)

            Catch ex As Exception

                Procedures.Trata_Erros( _
                    String.Format(
                        "{0}{1}Natureza do Evento: {2}", _
                        ex.Message, _
                        vbCrLf, _
                        System.Reflection.MethodBase.GetCurrentMethod.Name), _
                    Me.Name, _
                    Nothing)

                frm_Principal.st_Status.Text = "Pronto."

            Finally

                If Rst.State = 1 Then

                    Rst.Close()

                End If

                Rst = Nothing

            End Try

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Procedures.Trata_Erros( _
                String.Format( _
                    "{0}{1}Natureza do Evento: {2}", _
                    ex.Message, _
                    vbCrLf, _
                    System.Reflection.MethodBase.GetCurrentMethod.Name), _
                Me.Name, _
                Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The creator and last-updater logins come from the parent TBL_FINANCEIRO_ACERTO_FINANCEIRO
    ''' row, not from the title row.
    ''' </summary>
    Private Function RetornarSqlPesquisa() As String

        'Declaração de variável
        Dim SqlPesquisa As New System.Text.StringBuilder()

        SqlPesquisa.Append("SELECT TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS.CD_ID, TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS.DT_ATUALIZACAO, ")
        SqlPesquisa.Append("       TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS.DT_CADASTRO, TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS.VL_DESCONTO, ")
        SqlPesquisa.Append("       TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS.VL_JUROS_MENSAL, TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS.VL_MULTA_MENSAL, ")
        SqlPesquisa.Append("       TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS.VL_OUTRAS_DEDUCOES, TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS.VL_OUTROS_ACRESCIMOS, ")
        SqlPesquisa.Append("       TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS.VL_SALDO_TOTAL, TBL_FINANCEIRO_ACERTO_FINANCEIRO.CD_CLIENTE, ")
        SqlPesquisa.Append("       TBL_ENTIDADES.DS_ENTIDADE as DS_CLIENTE, TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS.VL_SALDO, ")
        SqlPesquisa.Append("       USUARIO_CAD.DS_LOGIN, USUARIO_ATU.DS_LOGIN as DS_LOGINAT,TBL_PARCELAS.CD_LANCAMENTO, ")
        SqlPesquisa.Append("       TBL_PARCELAS.NR_PARCELA, TBL_PARCELAS.VL_PARCELA ")
        SqlPesquisa.Append("FROM TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS ")
        SqlPesquisa.Append("JOIN TBL_FINANCEIRO_ACERTO_FINANCEIRO ON TBL_FINANCEIRO_ACERTO_FINANCEIRO.CD_ACERTO_FINANCEIRO = TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS.CD_ACERTO_FINANCEIRO ")
        SqlPesquisa.Append("JOIN TBL_ENTIDADES on TBL_ENTIDADES.CD_ENTIDADE = TBL_FINANCEIRO_ACERTO_FINANCEIRO.CD_CLIENTE ")
        SqlPesquisa.Append("JOIN TBL_USUARIOS USUARIO_CAD on USUARIO_CAD.CD_CODUSUARIO = TBL_FINANCEIRO_ACERTO_FINANCEIRO.CD_USUARIO ")
        SqlPesquisa.Append("JOIN TBL_USUARIOS USUARIO_ATU on USUARIO_ATU.CD_CODUSUARIO = TBL_FINANCEIRO_ACERTO_FINANCEIRO.CD_USUARIOAT ")
        SqlPesquisa.Append("JOIN TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS TBL_PARCELAS on TBL_PARCELAS.CD_ID = TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS.CD_ID_PARCELA ")
        SqlPesquisa.Append(String.Format("WHERE TBL_FINANCEIRO_ACERTO_FINANCEIRO_TITULOS.CD_ID = {0} ", _codigoTituloReceber))

        'Retorna valor da função
        Return SqlPesquisa.ToString()

    End Function

    ''' <summary>
    ''' Returns True only when there are no error-provider markers, the total balance is above zero,
    ''' and any discount is within the user's limit or approved through frm_Autoriza_Credito.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean

        'Declaração de variáveis
        Dim PercentualMaximoDesconto As Decimal
        Dim PercentualMaximoLimiteDesconto As Decimal
        Dim ValorMaximoBaixaAutomatica As Double
        Dim ValorMaximoLimiteDesconto As Decimal

        ' A percentage above 100 is marked on the error provider, which the next check then
        ' reports.
        If Funcoes.ToDecimal(txtPercentualDesconto.Text, 0D) > 100 Then

            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtPercentualDesconto, "Percentual de Desconto não pode ser Maior que 100%.", ErrorIconAlignment.MiddleLeft)

        End If

        ' Any field still marked by the error provider stops the save and moves focus to the first
        ' marked field.
        If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then

            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

            Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

            ValidarDadosInformados = False

            Exit Function

        ElseIf Funcoes.ToDecimal(Me.ed_valorSaldoTotal.Text, 0D) <= 0 Then

            ' A total balance of zero or less is rejected, for example saldo 50,00 with a discount
            ' of 50,00.
            MsgBox("O Valor de Saldo Total deve ser Maior que Zero.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

            ValidarDadosInformados = False

            Exit Function

        Else

            ' This limit is read here but not used by the checks that follow.
            ValorMaximoBaixaAutomatica = Funcoes.retornarValorConsulta(Of Double)(
                String.Format("SELECT VL_MAXIMO_BAIXA_TITULOS_CR FROM TBL_USUARIOS WHERE CD_CODUSUARIO = {0}", Variaveis.Codigo_Usuario),
                0,
                False)

            If Funcoes.ToDecimal(txtValorDesconto.Text, 0D) > 0 Then

                ' Example: a discount of 30,00 on a saldo of 200,00 gives 15%.
                PercentualMaximoLimiteDesconto = Funcoes.ToDecimal(txtValorDesconto.Text, 0D) * 100 / Funcoes.ToDecimal(ed_valorSaldo.Text, 0D)

                PercentualMaximoDesconto = Funcoes.retornarValorConsulta(Of Decimal)(
                    String.Format("SELECT PR_MAXIMO_DESCONTO_FINANCEIRO FROM TBL_USUARIOS WHERE CD_CODUSUARIO = {0}", Variaveis.Codigo_Usuario),
                    0D,
                    False)

                ' The percentage limit takes precedence. A zero percentage limit falls back to the
                ' value limit, and when both are zero any discount is accepted.
                If PercentualMaximoDesconto > 0 Then

                    If PercentualMaximoLimiteDesconto > PercentualMaximoDesconto Then

                        MsgBox("Valor do Desconto Superior ao Limite Configurado para o Usuário!", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, My.Application.Info.Title)

                        ' frm_Chamou tells frm_Autoriza_Credito which caller opened it. The
                        ' outcome is read back from Variaveis.X_Autorizou_Credito.
                        Variaveis.frm_Chamou = String.Format("{0}Desconto", Me.Name)

                        Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                        If Not Variaveis.X_Autorizou_Credito Then

                            Return False

                        End If

                    End If

                Else

                    ValorMaximoLimiteDesconto = Funcoes.retornarValorConsulta(Of Decimal)(
                        String.Format("SELECT VL_MAXIMO_DESCONTO_FINANCEIRO FROM TBL_USUARIOS WHERE CD_CODUSUARIO = {0}", Variaveis.Codigo_Usuario),
                        0D,
                        False)

                    ' Example: a value limit of 20,00 rejects a discount of 25,00 unless it is
                    ' authorised.
                    If ValorMaximoLimiteDesconto > 0 AndAlso Funcoes.ToDecimal(txtValorDesconto.Text, 0D) > ValorMaximoLimiteDesconto Then

                        MsgBox("Valor do Desconto Superior ao Limite Configurado para o Usuário!", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, My.Application.Info.Title)

                        Variaveis.frm_Chamou = String.Format("{0}Desconto", Me.Name)

                        Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                        If Not Variaveis.X_Autorizou_Credito Then

                            Return False

                        End If

                    End If

                End If

            End If

            ' Reached also when the discount is zero, because the limit checks apply only to a
            ' positive discount.
            ValidarDadosInformados = True

        End If

    End Function

    ''' <summary>
    ''' Returns True to keep the form open. In lookup mode (btn_Editar enabled) it never blocks
    ''' closing.
    ''' </summary>
    Private Function ValidarFecharFormulario() As Boolean

        If Not btn_Editar.Enabled Then

            Select Case MsgBox(String.Format("{0} não salvo.{1}Salvar Registro?", Me.Text, Chr(13)), MsgBoxStyle.Question Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton3, My.Application.Info.Title)

                ' Cancel keeps the form open. Any result not matched here leaves the function's
                ' default False, and the form closes without saving.
                Case MsgBoxResult.Cancel

                    Return True

                Case MsgBoxResult.Yes

                    Gravar()

                    ' After Yes, the form stays open while it is still in edit mode, because the
                    ' save did not complete, or while the error provider still marks a field.
                    Return Not btn_Editar.Enabled OrElse Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End Select

        Else

            ValidarFecharFormulario = False

        End If

    End Function

#End Region

End Class
