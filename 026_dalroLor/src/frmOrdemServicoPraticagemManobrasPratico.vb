' Maintains the list of pilots, each with a participation percentage, attached to one maneuver
' item of a service order. The constructor loads the item header by order and item code, fills the
' grid through PesquisarDadosGrid, and calls Novo to start in add mode. Menu buttons and shortcut
' keys route to Novo, Gravar, Alterar, Excluir and Cancelar, and each of these ends in
' ControlarBotoes, which sets which buttons and fields are enabled. Every row query filters on
' txtLancamento and txtItemOrdem, so the header load must succeed before any other call.
' codigoIdAtual and the two snapshot arrays carry state between view mode and the change log.
Imports nMivorio.Funcoes

Public Class frmOrdemServicoPraticagemManobrasPratico

    ''' <summary>
    ''' Filled by Get_Permissao_Usuario in the constructor; LiberarRecursos closes it and drops the
    ''' reference after the form closes.
    ''' </summary>
    Dim _tbPermissoes As ADODB.Recordset

    ''' <summary>
    ''' Mode text set to "NOVO", "EDITANDO", "EXCLUINDO" or "NORMAL"; the shown code writes it but
    ''' decides on button enables instead.
    ''' </summary>
    Dim estado As String
    ''' <summary>
    ''' When True, Novo and Alterar do nothing, Gravar returns False, and the constructor opens item
    ''' 1 in view mode instead of add mode.
    ''' </summary>
    Dim ordemFaturada As Boolean

    ''' <summary>
    ''' Screen values captured each time a row enters view mode, then compared with
    ''' Vetor_Dados_Anterior to write the change log.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' A length of 1 (its declared size or the ReDim in Gravar) means there is no baseline yet, so
    ''' the next view-mode pass stores one without logging.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' CD_ID of the row on screen; 0 means unsaved, which disables the history button and makes
    ''' Gravar fetch the id after inserting.
    ''' </summary>
    Dim codigoIdAtual As Integer = 0

#Region "CONSTANTES"

    ' Controle dos Botões da Barra de Menu
    Private Const ADICIONAR_REGISTRO As Byte = 1
    Private Const ALTERAR_REGISTRO As Byte = 2
    Private Const LOCALIZAR_REGISTRO As Byte = 3

#End Region

#Region "EVENTOS DO FORMULÁRIO"

    ''' <summary>
    ''' Both codes go into the header query as plain text, so they must be numeric strings. The
    ''' setup calls run before the data load so permissions, hints and icons are in place first.
    ''' </summary>
    Public Sub New(ByVal codigoOrdem As String, ByVal codigoItem As String)

        InitializeComponent()

        Dim Gerenciador As New nMivorio.TabOrder.TabOrderManager(Me)
        Dim comando As String

        Try
            Gerenciador.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            Procedures.Get_Permissao_Usuario(Me._tbPermissoes, Me)
            Procedures.Dicas_BarraMenu(Me, Me.bar_Menu)
            Procedures.Carrega_Configuracoes_Formulario(Me)
            Me.CarregarIconeBotoes()

            Me.WindowState = FormWindowState.Maximized
            Me.ShowInTaskbar = False

            ' CD_ITEM is aliased as CD_ITEM_ORDEM so the header column carries the same name that
            ' the pilot-row queries filter on.
            comando = String.Format("select CD_ORDEM, TBL_PRATICAGEM_NAVIO.CD_PRATICAGEM_NAVIO, CD_ITEM as CD_ITEM_ORDEM, TBL_MATERIAIS.CD_MATERIAL, TBL_MATERIAIS.DS_MATERIAL
                            from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS
                            Join TBL_PRATICAGEM_NAVIO on TBL_PRATICAGEM_NAVIO.CD_PRATICAGEM_NAVIO = TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS.CD_PRATICAGEM_NAVIO
                            Join TBL_MATERIAIS on TBL_MATERIAIS.CD_MATERIAL = TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS.CD_MATERIAL
                            Where CD_ORDEM = {0} and CD_ITEM = {1}", codigoOrdem, codigoItem)

            ' No header row means there is nothing to attach pilots to; Exit Sub keeps the grid
            ' load from running on a closing form.
            If Not LocalizarDadosPorTag(Me.gpxCabecalho.Controls, "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS", comando) Then
                MsgBox("Não existem Práticos informadas", MsgBoxStyle.Exclamation, "Atenção")
                Me.Close()
                Exit Sub
            End If

            Me.PesquisarDadosGrid()

            ' False skips the save prompt, because nothing has been typed yet.
            Me.Novo(False)

            If ordemFaturada Then
                Me.Localizar(1)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try

    End Sub

    Private Sub frmOrdemServicoPraticagemManobrasPratico_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Me.ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmOrdemServicoPraticagemManobrasPratico_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Enter_Tab(Me, e)
    End Sub

    Private Sub frmOrdemServicoPraticagemManobrasPratico_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Me.LiberarRecursos()
    End Sub

    ''' <summary>
    ''' The prompt appears only when Save is enabled and Edit is disabled, which is add or edit
    ''' mode. Cancel keeps the form open, Yes keeps it open if saving fails, and No discards the
    ''' pending errors. Dispose is called here only when the reason is MdiFormClosing.
    ''' </summary>
    Private Sub Evento_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Resultado As Integer

        Try
            If btnSalvar.Enabled Then
                If Not btnEditar.Enabled Then
                    Resultado = MsgBox(Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)

                    Select Case Resultado
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub

                        Case MsgBoxResult.Yes
                            If Me.Gravar() Then
                                If e.CloseReason = CloseReason.MdiFormClosing Then
                                    Me.Dispose()
                                End If
                            Else
                                e.Cancel = True
                            End If

                        Case MsgBoxResult.No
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
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "EVENTOS BARRA DE MENU"

    Private Sub btnNovo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNovo.Click
        Me.Novo(True)
    End Sub

    Private Sub btnSalvar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSalvar.Click
        Me.Gravar()
    End Sub

    Private Sub btnEditar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEditar.Click
        Me.Alterar()
    End Sub

    Private Sub btnExcluir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExcluir.Click
        Me.Excluir()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancelar.Click
        Me.Cancelar()
    End Sub

    Private Sub btnInformacao_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnInformacao.Click
        Call Informacao_Tabelas(Me, "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO")
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' After the pilot search closes, the global selection flag says whether a row was picked. It
    ''' is reset so that a later search is not misread, and the picked code is resolved into
    ''' txtPratico and lblPratico.
    ''' </summary>
    Private Sub btnPratico_Click(sender As Object, e As EventArgs) Handles btnPratico.Click

        frmPraticagemPratico.ChamarFormularioPesquisa()

        If Variaveis.SelecionouRegistroPesquisa Then
            Variaveis.SelecionouRegistroPesquisa = False

            If FuncoesPraticagem.BuscaNomePesquisaSecundaria(Variaveis.Codigo_Pesquisado, "TBL_PRATICAGEM_PRATICO", lblPratico, txtPratico, "DS_PRATICAGEM_PRATICO", "CD_PRATICAGEM_PRATICO", , True) Then
                Provider_Erro(frm_Principal.ErrorProvider, txtPratico, "", ErrorIconAlignment.MiddleLeft)
            End If

        End If
    End Sub

#End Region

#Region "EVENTOS DO FORM"

    ''' <summary>
    ''' Loads the clicked row by its CD_ITEM; the RowCount check avoids reading CurrentRow on an
    ''' empty grid.
    ''' </summary>
    Private Sub dgvDetalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgvDetalhamento.DoubleClick
        If dgvDetalhamento.RowCount > 0 Then
            Me.Localizar(dgvDetalhamento.CurrentRow.Cells("CD_ITEM").Value)
        End If
    End Sub

    ''' <summary>
    ''' Despite its name, this runs on a mouse click and sends Tab so focus moves on from the search
    ''' button.
    ''' </summary>
    Private Sub TirarFocoBotaoPesquisa_GotFocus(sender As Object, e As EventArgs) Handles btnPratico.MouseClick
        SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' History exists only for a saved row. The globals frm_Nome and Codigo_Pesquisado must be set
    ''' before the log search form opens, because that form reads them.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If codigoIdAtual = 0 Then Exit Sub

        frm_Nome = "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO"
        Codigo_Pesquisado = codigoIdAtual
        Centra_Pesquisa(frm_PesqLog_Alteracoes, , False)
    End Sub

    Private Sub lbkDescricaoPratico_Click(sender As Object, e As EventArgs) Handles lbkDescricaoPratico.Click
        Call CentraMDIFilho_Modal(frmPraticagemPratico)
    End Sub

    Private Sub txtPratico_Validating(sender As Object, e As EventArgs) Handles txtPratico.Validating
        ' Looks for the typed code in the pilot code column of every grid row. It runs only for a
        ' new row, so an edited row is not flagged against its own code.
        If (From row As DataGridViewRow In dgvDetalhamento.Rows Select row.Cells("CD_PRATICAGEM_PRATICO")).Where(Function(cell) CStr(cell.FormattedValue) = txtPratico.Text).ToArray.Length > 0 And txtItem.Text = "" Then
            Provider_Erro(frm_Principal.ErrorProvider, txtPratico, String.Format("O prático de código {0} já esta cadastrado para este serviço ou não existe", txtPratico.Text), ErrorIconAlignment.MiddleLeft)
        Else
            If FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtPratico.Text, "TBL_PRATICAGEM_PRATICO", lblPratico, txtPratico, "DS_PRATICAGEM_PRATICO", "CD_PRATICAGEM_PRATICO", , True) Then
                Provider_Erro(frm_Principal.ErrorProvider, txtPratico, "", ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs after the numeric check. It sums the participation of the other pilots on the same
    ''' order item, leaving out the current row by CD_ITEM, and adds the typed value. For example,
    ''' others totalling 60 with 45 typed gives 105 and flags an error, while 40 typed gives exactly
    ''' 100 and passes.
    ''' </summary>
    Private Sub txtParticipacao_Validating(sender As Object, e As EventArgs) Handles txtParticipacao.Validating
        If ValidarCampoNumericoFlutuante(CType(sender, TextBox)) Then
            ' For a new row the exclusion uses CD_ITEM 0, which matches no row because Gravar
            ' numbers items from 1. With no rows the result defaults to "0,00", and a dot is
            ' replaced by a comma so it matches the comma decimal of the typed field.
            Dim valorConsulta As String = retornarValorConsulta(String.Format("select SUM(PR_PARTICIPACAO) from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO where CD_ORDEM = {0} and CD_ITEM_ORDEM = {1} and CD_ITEM not in ({2})", txtLancamento.Text, txtItemOrdem.Text, If(txtItem.Text = "", 0, txtItem.Text)), "0,00").Replace(".", ",")

            If ToDouble(txtParticipacao.Text) + ToDouble(valorConsulta) > 100 Then
                Provider_Erro(frm_Principal.ErrorProvider, txtParticipacao, "Total da paticipação não pode ser mais que 100%", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txtParticipacao, "", ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub

    Private Sub txtParticipacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txtParticipacao.KeyDown
        ' Enter in the percentage field saves at once, because it is the last field typed.
        If e.KeyCode = Keys.Enter Then
            Call Gravar()
        End If
    End Sub

    Private Sub CamposNumerico_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPratico.KeyPress
        ' Each typed character is replaced by what Numeros returns for its code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub CamposNumericoFlutuantes_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtParticipacao.KeyPress
        ' NumerosD also receives the active control's current text along with the key code.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub bar_Menu_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown
        ' Escape on the menu bar runs the closing prompt with MdiFormClosing as the reason, so a
        ' No, a successful Yes, or a form not in add or edit mode leads to Dispose.
        If e.KeyCode = Keys.Escape Then
            Evento_FormClosing(Me, New System.Windows.Forms.FormClosingEventArgs(CloseReason.MdiFormClosing, True))
        End If
    End Sub

#End Region

#Region "MÉTODOS"

    ''' <summary>
    ''' Icons come from the main form's image list by fixed positions, and the menu bar shares the
    ''' same list.
    ''' </summary>
    Private Sub CarregarIconeBotoes()
        btnAjuda.Image = frm_Principal.img_Menus.Images.Item(7)
        btnCancelar.Image = frm_Principal.img_Menus.Images.Item(6)
        btnEditar.Image = frm_Principal.img_Menus.Images.Item(1)
        btnExcluir.Image = frm_Principal.img_Menus.Images.Item(2)
        btnInformacao.Image = frm_Principal.img_Menus.Images.Item(8)
        bar_Menu.ImageList = frm_Principal.img_Menus
        btnNovo.Image = frm_Principal.img_Menus.Images.Item(0)
        btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
        btnSalvar.Image = frm_Principal.img_Menus.Images.Item(5)
        btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
    End Sub

    ''' <summary>
    ''' Loads one pilot row, joined with the pilot name, into the tag-bound controls of the whole
    ''' form. On success the row enters view mode and its CD_ID is read for the history button. If
    ''' the row is missing, the pilot field is cleared and Novo(True) switches to add mode with the
    ''' usual save prompt.
    ''' </summary>
    Private Sub Localizar(ByVal codigoItem As String)
        Dim comando As String

        comando = String.Format("select TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO.*, DS_PRATICAGEM_PRATICO
                        from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO
                        join TBL_PRATICAGEM_PRATICO on TBL_PRATICAGEM_PRATICO.CD_PRATICAGEM_PRATICO = TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO.CD_PRATICAGEM_PRATICO
                        where CD_ORDEM = {0} and CD_ITEM_ORDEM = {1} and CD_ITEM = {2}", txtLancamento.Text, txtItemOrdem.Text, codigoItem)
        If LocalizarDadosPorTag(Me.Controls, "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO", comando) Then
            Me.ControlarBotoes(LOCALIZAR_REGISTRO)
            codigoIdAtual = retornarValorConsulta(String.Format("Select CD_ID from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO where CD_ORDEM = {0} and CD_ITEM_ORDEM = {1} and CD_ITEM = {2}", txtLancamento.Text, txtItemOrdem.Text, codigoItem), 0)
        Else
            If txtPratico.Enabled Then txtPratico.Focus()
            txtPratico.Text = ""
            Me.Novo(True)
            Exit Sub

        End If

        ' Focus moves to the menu bar only when this form is the active MDI child, so a background
        ' form does not take focus.
        If frm_Principal.ActiveMdiChild Is Me Then bar_Menu.Focus()
    End Sub

    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As Keys, ByVal Shift As Boolean)
        ' Shortcuts act only without Shift; Cd_* are key codes defined elsewhere, and F5 opens the
        ' search for the focused field.
        If Shift = False Then
            Select Case KeyCode
                Case Cd_Cancelar
                    Me.Cancelar()
                Case Cd_Editar
                    Me.Alterar()
                Case Cd_Excluir
                    Me.Excluir()
                Case Cd_InfoTab
                    Informacao_Tabelas(Me, "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO")
                Case Cd_Novo
                    Me.Novo(True)
                Case Cd_Sair
                    Me.Close()
                Case Cd_Salvar
                    Me.Gravar()
                Case Keys.F5
                    Me.ChamarPesquisasSecundariosDigitacao()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Returns False without writing when Save is disabled, validation fails, or the order is
    ''' invoiced. After a successful write it switches to view mode, which snapshots the screen, and
    ''' reloads the grid.
    ''' </summary>
    Private Function Gravar() As Boolean

        If Not btnSalvar.Enabled Then Return False

        ' Exit Function leaves the default result, False.
        If Not ValidarDadosInformados() Then Exit Function

        If ordemFaturada Then
            Return False
        End If

        ' A new row gets the highest CD_ITEM for this order item plus one. For example, a maximum
        ' of 3 gives 4, and no rows gives "0", so 1.
        If txtItem.Text = "" Then txtItem.Text = ToInteger(retornarValorConsulta(String.Format("select max(cd_item) from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO where CD_ORDEM = {0} and CD_ITEM_ORDEM = {1}", txtLancamento.Text, txtItemOrdem.Text), "0")) + 1

        If FuncoesPraticagem.GravarDadosPorTagFiltro(Me.Controls, "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO", $"CD_ITEM_ORDEM = {txtItemOrdem.Text} and CD_ORDEM = {txtLancamento.Text} and CD_ITEM = {txtItem.Text}", "") Then
            Me.estado = "NORMAL"
            If codigoIdAtual = 0 Then
                ' Clearing the old snapshot keeps a new row from being logged as a change to the
                ' previously shown row; ControlarBotoes then only stores its baseline.
                ReDim Vetor_Dados_Anterior(0)
                codigoIdAtual = retornarValorConsulta(String.Format("Select CD_ID from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO where CD_ORDEM = {0} and CD_ITEM_ORDEM = {1} and CD_ITEM = {2}", txtLancamento.Text, txtItemOrdem.Text, txtItem.Text), 0)
            End If
            Me.ControlarBotoes(LOCALIZAR_REGISTRO)
            ' Reloaded so the grid, total percentage and count include the saved row.
            Call PesquisarDadosGrid()
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub Alterar()

        ' Edit mode leaves btnNovo as it was and enables the pilot fields for changes.
        If btnEditar.Enabled And Not ordemFaturada Then
            estado = "EDITANDO"

            Me.ControlarBotoes(ALTERAR_REGISTRO)

            txtPratico.Focus()
        End If
    End Sub

    ''' <summary>
    ''' With Delete enabled and a saved item, it confirms and deletes the row by its three keys,
    ''' then resets and reloads. Otherwise the same command works as cancelling an unsaved entry.
    ''' </summary>
    Private Sub Excluir()
        Dim Resultado As Integer

        If btnExcluir.Enabled And txtItem.Text <> "" Then
            ' The status text is set before DoEvents so it is painted before the modal prompt.
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."

            estado = "EXCLUINDO"

            Application.DoEvents()

            Resultado = MsgBox(String.Format("Confirma Exclusão do item {0}?", txtItem.Text), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title)

            If Resultado = MsgBoxResult.No Then
                Exit Sub
            End If

            ' The loading indicator started here is ended by Loading_Fim, reached through Novo and
            ' ControlarBotoes(ADICIONAR_REGISTRO).
            Call Loading_Inicia()

            Try
                Call Deleta_Dados("TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO", String.Format("CD_ORDEM = {0} and CD_ITEM_ORDEM = {1} and CD_ITEM = {2}", txtLancamento.Text, txtItemOrdem.Text, txtItem.Text))
            Catch exc As Exception
                ' A failed delete is reported, but the form still resets and reloads the grid
                ' below.
                Call Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
            End Try

            Call Novo(False)
            Call PesquisarDadosGrid()
        Else
            Resultado = MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title)

            If Resultado = MsgBoxResult.No Then
                Exit Sub
            End If

            Call Novo(False)
        End If

    End Sub

    ''' <summary>
    ''' Required fields get error marks here. Verify_ErrorProvider then checks the whole form, so
    ''' marks left by the Validating handlers (duplicate pilot, total above 100%) also block saving
    ''' until they are cleared.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean

        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        Application.DoEvents()

        ' IsNumeric also rejects an empty field.
        If Not IsNumeric(txtPratico.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txtPratico, "É necessário informar um prático", ErrorIconAlignment.MiddleLeft)
        If txtParticipacao.Text = "" Then Provider_Erro(frm_Principal.ErrorProvider, txtParticipacao, "É necessário informar a quantidade do produto.", ErrorIconAlignment.MiddleLeft)

        frm_Principal.st_Status.Text = "Pronto."

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' With validarRegistro, nothing happens unless New is enabled, and a save is offered only in
    ''' add or edit mode with a pilot typed. Whatever Gravar returns, the form then clears to add
    ''' mode and codigoIdAtual becomes 0.
    ''' </summary>
    Private Sub Novo(ByVal validarRegistro As Boolean)
        Dim Resultado As Integer

        If ordemFaturada Then
            Exit Sub
        End If

        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."

        estado = "NOVO"

        Application.DoEvents()

        If validarRegistro Then
            If Not btnNovo.Enabled Then Exit Sub

            If Not btnEditar.Enabled Then
                If btnSalvar.Enabled Then
                    If txtPratico.Text <> "" Then

                        Resultado = MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title)

                        If Resultado = MsgBoxResult.Yes Then
                            Call Gravar()
                        End If

                    End If
                End If
            End If
        End If

        Call ControlarBotoes(ADICIONAR_REGISTRO)

        txtPratico.Focus()

        codigoIdAtual = 0

        frm_Principal.st_Status.Text = "Pronto."

    End Sub

    Private Sub Cancelar()
        ' A numeric item means the row is saved, so it is reloaded from the database and the edits
        ' are dropped. Otherwise the fields are cleared without the save prompt that Novo would
        ' show.
        If IsNumeric(txtItem.Text) Then
            Localizar(txtItem.Text)
        Else
            estado = "NOVO"
            ControlarBotoes(ADICIONAR_REGISTRO)
        End If
    End Sub

    ''' <summary>
    ''' ADICIONAR_REGISTRO clears and enables the pilot fields, ALTERAR_REGISTRO enables them
    ''' keeping their values, and LOCALIZAR_REGISTRO disables them and logs changes.
    ''' </summary>
    Private Sub ControlarBotoes(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            Select Case Comando
                Case ADICIONAR_REGISTRO
                    btnCancelar.Enabled = True
                    btnEditar.Enabled = False
                    btnExcluir.Enabled = True
                    btnNovo.Enabled = False
                    btnSalvar.Enabled = True
                    ' Clears the tag-bound fields of the pilot panel only, so the header values
                    ' used by every query stay in place.
                    InicializaCamposPorTag(Me.pnlPratico.Controls)
                    AtivaCamposEdicao()
                    txtItem.Text = ""
                    frm_Principal.ErrorProvider.Clear()
                    lblPratico.Text = ""
                    Call Loading_Fim()
                    Exit Select
                Case ALTERAR_REGISTRO
                    btnCancelar.Enabled = True
                    btnEditar.Enabled = False
                    btnExcluir.Enabled = True
                    btnSalvar.Enabled = True
                    SetarFocoBarMenu(Me, bar_Menu)
                    AtivaCamposEdicao()
                    Exit Select
                Case LOCALIZAR_REGISTRO
                    DesabilitarControles(Me.pnlPratico.Controls, False)
                    btnCancelar.Enabled = False
                    btnEditar.Enabled = True
                    btnExcluir.Enabled = False
                    btnNovo.Enabled = True
                    btnSalvar.Enabled = False
                    SetarFocoBarMenu(Me, bar_Menu)
                    frm_Principal.ErrorProvider.Clear()
                    ' The current screen is compared with the snapshot from the previous view-mode
                    ' pass under codigoIdAtual, and then becomes the baseline for the next edit.
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                    If Vetor_Dados_Anterior.Length > 1 Then
                        Grava_Vetor_Dados_Tela(Me, "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO", codigoIdAtual, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If
                    Vetor_Dados_Anterior = Vetor_Dados_Atual
            End Select

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try


    End Sub

    Private Sub AtivaCamposEdicao()

        ' Every TextBox in the pilot panel is enabled, and then txtItem is disabled again because
        ' Gravar assigns the item number.
        For Each texbox As TextBox In Me.pnlPratico.Controls.OfType(Of TextBox)
            texbox.Enabled = True
        Next

        txtItem.Enabled = False

        btnPratico.Enabled = True

    End Sub

    Private Sub LiberarRecursos()
        ' Runs from FormClosed, after the closing prompt has already been handled.
        If _tbPermissoes.State = 1 Then _tbPermissoes.Close()

        _tbPermissoes = Nothing

        Libera_Form(Me)
    End Sub

    ''' <summary>
    ''' Loads every pilot row of the current order item into a DataSet and binds the grid through a
    ''' BindingSource sorted by the user's saved settings. The total percentage comes from a
    ''' separate SUM query (default "0,00"), and the row count comes from the binding. It returns
    ''' False on no rows or after a reported error; the callers in this form ignore the result.
    ''' </summary>
    Private Function PesquisarDadosGrid() As Boolean

        Dim comando As String

        Try

            comando = String.Format("select CD_ITEM,TBL_PRATICAGEM_PRATICO.CD_PRATICAGEM_PRATICO, DS_PRATICAGEM_PRATICO, PR_PARTICIPACAO
                                          from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO
                                          join TBL_PRATICAGEM_PRATICO on TBL_PRATICAGEM_PRATICO.CD_PRATICAGEM_PRATICO = TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO.CD_PRATICAGEM_PRATICO
                                          WHERE CD_ORDEM = {0} and CD_ITEM_ORDEM = {1}", txtLancamento.Text, txtItemOrdem.Text)

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

            Application.DoEvents()

            Dim table As DataSet = New DataSet
            Dim bind As BindingSource = New BindingSource()

            Call Set_Data_Pesquisa(comando, table, "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO")

            bind = New BindingSource() With {
                .DataSource = table,
                .DataMember = "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO"
            }

            Ordenar_Dados_Configuracao_Usuario(bind)
            dgvDetalhamento.DataSource = bind

            frm_Principal.st_Status.Text = "Pronto."

            txtTotalParticipacao.Text = retornarValorConsulta(String.Format("select SUM(PR_PARTICIPACAO) from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICO where CD_ORDEM = {0} and CD_ITEM_ORDEM = {1}", txtLancamento.Text, txtItemOrdem.Text), "0,00").Replace(".", ",")

            ' Row count after binding, which is the number of pilots listed for this order item.
            txtTotalQuantidade.Text = bind.Count

            If bind.Count = 0 Then Return False

            Return True

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Function

    ''' <summary>
    ''' F5 in the pilot field acts like clicking its search button.
    ''' </summary>
    Sub ChamarPesquisasSecundariosDigitacao()
        If txtPratico.Focused Then btnPratico.PerformClick()
    End Sub

#End Region

End Class
