' Edits the practitioners linked to one maneuver item of a service order: it shows the item's
' header, a grid of the practitioners already linked and a small panel for adding or changing one
' entry. The constructor fills the header from the order and item codes, loads the grid and opens
' a blank entry, or shows item 1 read-only when the order is invoiced. Toolbar buttons, shortcut
' keys and the close prompt route into Novo, Alterar, Gravar, Excluir and Cancelar. These hand a
' mode to ControlarBotoes, which enables buttons and fields and keeps the before/after screen
' snapshots that feed the change log. Later queries and writes take the order and item keys from
' txtLancamento and txtItemOrdem, not from the constructor arguments.
Imports ADODB

Public Class frmOrdemServicoPraticagemManobrasPraticante
    ''' <summary>
    ''' codigoOrdem and codigoItem go unquoted into the header query, so they must be plain numeric
    ''' text. When no header row is found, the user is warned and the form closes from inside the
    ''' constructor.
    ''' </summary>
    Public Sub New(codigoOrdem As String, codigoItem As String, ordemFaturada As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim taborder As nMivorio.TabOrder.TabOrderManager
        taborder = New nMivorio.TabOrder.TabOrderManager(Me)

        Try

            ' Tab order runs across each row of controls before moving down.
            taborder.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)
            ' Fills _tbPermissoes with the user's permissions for this form; LiberarRecursos
            ' closes it when the form closes.
            Procedures.Get_Permissao_Usuario(_tbPermissoes, Me)
            Procedures.Dicas_BarraMenu(Me, bar_Menu)
            Procedures.Carrega_Configuracoes_Formulario(Me)
            CarregarIconeBotoes()

            Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
            Me.ShowInTaskbar = False

            ' Must be set before Novo and Localizar run below, because both check it.
            Me.ordemFaturada = ordemFaturada

            Dim consulta As String = String.Format("select CD_ORDEM, TBL_PRATICAGEM_NAVIO.CD_PRATICAGEM_NAVIO, CD_ITEM as CD_ITEM_ORDEM, TBL_MATERIAIS.CD_MATERIAL, TBL_MATERIAIS.DS_MATERIAL
                            from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS
                            Join TBL_PRATICAGEM_NAVIO on TBL_PRATICAGEM_NAVIO.CD_PRATICAGEM_NAVIO = TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS.CD_PRATICAGEM_NAVIO
                            Join TBL_MATERIAIS on TBL_MATERIAIS.CD_MATERIAL = TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS.CD_MATERIAL
                            Where CD_ORDEM = {0} and CD_ITEM = {1}", codigoOrdem, codigoItem)

            ' Fills only the header group's controls; False means the order item has no maneuver
            ' row to attach practitioners to.
            If FuncoesPraticagem.LocalizarDadosPorTag(Me.gpxCabecalho.Controls, "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS", consulta) = False Then
                MsgBox("Não existem praticantes informados", MsgBoxStyle.Exclamation, "Atenção")
                Me.Close()
                Exit Sub
            End If

            ' Runs after the header is filled, because the grid query reads the order and item
            ' keys from the header text boxes.
            PesquisarDadosGrid()

            ' False skips the save prompt, since nothing has been typed yet; for an invoiced order
            ' Novo returns at once.
            Novo(False)

            If ordemFaturada Then
                ' Shows practitioner item 1 read-only; if it does not exist, Localizar falls back
                ' to Novo, which again does nothing on an invoiced order.
                Localizar(1)
            End If


        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza Do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                   Me.Name, Nothing)
        End Try

    End Sub
#Region "Variaveis Globais"

    ''' <summary>
    ''' Open ADODB recordset of user permissions, kept for the form's lifetime.
    ''' </summary>
    Private _tbPermissoes As Recordset 'Recordset default

    ''' <summary>
    ''' Set to "NOVO", "EDITANDO", "EXCLUINDO" or "NORMAL" by the action routines.
    ''' </summary>
    Dim estado As String

    ''' <summary>
    ''' When True, Novo, Alterar and Gravar all refuse to run, so the form stays read-only.
    ''' </summary>
    Dim ordemFaturada As Boolean

#Region "Log / Histórico de Alterações"

    ''' <summary>
    ''' Screen snapshot taken each time ControlarBotoes enters the located (read-only) mode.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Baseline snapshot to compare against; a length-1 array means there is no baseline, so no
    ''' change is logged.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' CD_ID of the row on screen, or 0 when none; the history button does nothing while it is 0.
    ''' </summary>
    Dim codigoIdAtual As Integer = 0

#End Region

#End Region

#Region "Constantes Locais"

    ''' <summary>
    ''' Mode codes for ControlarBotoes; its first case matches the literal 1, which equals
    ''' ADICIONAR_REGISTRO.
    ''' </summary>
    Private Const ADICIONAR_REGISTRO As Byte = 1        'Constante para ativar as Rotinas de Adicionar
    Private Const ALTERAR_REGISTRO As Byte = 2     'Constante para ativar as Rotinas de Editar
    Private Const LOCALIZAR_REGISTRO As Byte = 3    'Constante para ativar as Rotinas de Localização

#End Region

#Region "Eventos do Formulário"

    ''' <summary>
    ''' Sends the key and Shift state to the shortcut dispatcher.
    ''' </summary>
    Private Sub frmOrdemServicoPraticagemManobrasPraticante_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Call ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)

    End Sub

    Private Sub frmOrdemServicoPraticagemManobrasPraticante_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        ' Lets Enter move between fields as Tab does.
        Call Procedures.Enter_Tab(Me, e)

    End Sub

    Private Sub frmOrdemServicoPraticagemManobrasPraticante_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Releases the permissions recordset and form resources once the form is gone.
        LiberarRecursos()
    End Sub

    ''' <summary>
    ''' Prompts only while Salvar is enabled and Editar is disabled, which ControlarBotoes sets in
    ''' add and edit mode. OkCancel (1) Or AbortRetryIgnore (2) gives 3, the YesNoCancel button set,
    ''' and DefaultButton3 makes Cancel the default.
    ''' </summary>
    Private Sub Evento_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            If btnSalvar.Enabled Then

                If btnEditar.Enabled = False Then

                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.DefaultButton3 Or
                                    MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question,
                                    My.Application.Info.Title)

                        Case MsgBoxResult.Cancel

                            ' Keeps the form open with the unsaved entry intact.
                            e.Cancel = True

                        Case MsgBoxResult.Yes

                            ' A failed save, for example a validation error, cancels the close so
                            ' the user can correct it.
                            Dim retorno As Boolean = Gravar()

                            ' Closing from the MDI parent, or the Escape key's synthetic event,
                            ' also disposes the form here.
                            If retorno AndAlso e.CloseReason = CloseReason.MdiFormClosing Then

                                Me.Dispose()

                            End If

                            If Not retorno Then e.Cancel = True

                        Case MsgBoxResult.No

                            ' Discarding the entry also clears its error icons on the shared
                            ' provider, so they do not linger.
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then

                                Me.Dispose()

                            End If

                    End Select

                Else

                    ' Salvar and Editar both enabled: close without a prompt.
                    If e.CloseReason = CloseReason.MdiFormClosing Then
                        Me.Dispose()
                    End If

                End If

            End If

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                   Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        Novo()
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
        ' Shows table information for the practitioner link table.
        Informacao_Tabelas(Me, "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICANTE", "")
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    Private Sub btnPraticante_Click(sender As Object, e As EventArgs) Handles btnPraticante.Click

        ' Opens the practitioner search; a selection sets the global flag and code read below.
        frmPraticagemPraticante.ChamarFormularioPesquisa()

        If Variaveis.SelecionouRegistroPesquisa Then

            ' Reset so that a later search that is cancelled is not taken as a selection.
            Variaveis.SelecionouRegistroPesquisa = False

            ' Puts the chosen code and its name into txtPraticante and lblPraticante; only a True
            ' result clears the field's error icon.
            If (FuncoesPraticagem.BuscaNomePesquisaSecundaria(Variaveis.Codigo_Pesquisado, "TBL_PRATICAGEM_PRATICANTE", Me.lblPraticante, Me.txtPraticante,
                                                           "DS_PRATICAGEM_PRATICANTE", "CD_PRATICAGEM_PRATICANTE") = True) Then

                Provider_Erro(frm_Principal.ErrorProvider, Me.txtPraticante, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            End If

        End If

    End Sub


    Private Sub dgvDetalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgvDetalhamento.DoubleClick

        ' Guard keeps CurrentRow from being read on an empty grid.
        If dgvDetalhamento.RowCount > 0 Then
            ' Loads the clicked row's practitioner item, using the order keys from the header.
            Localizar(dgvDetalhamento.CurrentRow.Cells("CD_ITEM").Value)
        End If

    End Sub

    ''' <summary>
    ''' Runs on btnPraticante's MouseClick and sends a Tab key, so focus moves on to the next
    ''' control in tab order.
    ''' </summary>
    Private Sub TirarFocoBotaoPesquisa_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles btnPraticante.MouseClick

        System.Windows.Forms.SendKeys.Send("{TAB}")

    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As System.Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click

        ' No saved record is on screen, so there is no history to show.
        If Me.codigoIdAtual = 0 Then
            Exit Sub
        End If

        ' Passes the table name and record id through globals to the log search form.
        Variaveis.frm_Nome = "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICANTE"
        Variaveis.Codigo_Pesquisado = Me.codigoIdAtual
        Centra_Pesquisa(frm_PesqLog_Alteracoes, "")

    End Sub

    Private Sub lbkDescricaoPraticante_Click(sender As System.Object, e As System.EventArgs) Handles lbkDescricaoPraticante.Click

        ' Opens the practitioner registration form modally.
        Procedures.CentraMDIFilho_Modal(frmPraticagemPraticante)

    End Sub


    Private Sub txtPraticante_Validating(sender As Object, e As System.EventArgs) Handles txtPraticante.Validating

        ' Duplicate check, applied only to a new entry (txtItem empty): it looks for any grid cell
        ' in column CD_PRATICAGEM_PRATICANTE whose shown value equals the typed code. Example:
        ' practitioner 12 is already in the grid, and typing 12 in a new entry sets the error and
        ' skips the name lookup. An existing entry may keep its own code.
        If (((From row As DataGridViewRow In dgvDetalhamento.Rows.Cast(Of DataGridViewRow)()
              From cell As DataGridViewCell In row.Cells.Cast(Of DataGridViewCell)()
              Where (cell.OwningColumn.Name = "CD_PRATICAGEM_PRATICANTE" AndAlso CStr(cell.FormattedValue) = Me.txtPraticante.Text) Select cell).ToArray.Length > 0) And (Me.txtItem.Text = "")) Then

            ' The error icon left here is later found by Verifica_ErrorProvider, so Gravar refuses
            ' to save.
            Provider_Erro(frm_Principal.ErrorProvider, Me.txtPraticante, String.Format("O práticante de código {0} já esta cadastrado para este serviço ou não existe", Me.txtPraticante.Text), System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            Exit Sub

        End If

        ' Looks the code up and shows the practitioner's name; only a True result clears the error
        ' icon.
        If (FuncoesPraticagem.BuscaNomePesquisaSecundaria(Me.txtPraticante.Text, "TBL_PRATICAGEM_PRATICANTE", Me.lblPraticante, Me.txtPraticante,
                                                           "DS_PRATICAGEM_PRATICANTE", "CD_PRATICAGEM_PRATICANTE") = True) Then

            Provider_Erro(frm_Principal.ErrorProvider, Me.txtPraticante, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

        End If

    End Sub

    Private Sub txtPraticante_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPraticante.KeyDown

        If e.KeyCode = Keys.Enter Then

            ' Enter in the practitioner field saves at once; Gravar still runs every guard and
            ' validation first.
            Call Gravar()

        End If

    End Sub

    Private Sub CamposNumerico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPraticante.KeyPress

        ' Each typed character is replaced by the character whose code Funcoes.Numeros returns for
        ' it.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub bar_Menu_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown

        ' Escape on the menu bar reuses the closing prompt with a synthetic MdiFormClosing event.
        ' Yes or No therefore dispose the form, and Cancel only sets a flag on this throwaway
        ' event. With nothing unsaved, nothing happens.
        If e.KeyCode = Keys.Escape Then

            Dim evt As FormClosingEventArgs = New FormClosingEventArgs(CloseReason.MdiFormClosing, True)
            Evento_FormClosing(Me, evt)

        End If

    End Sub

#End Region

#Region "Rotinas do Formulário(Procedimentos"

    ''' <summary>
    ''' Icons are picked by position from the main form's shared image list, which must hold at
    ''' least 97 images for Item(96).
    ''' </summary>
    Private Sub CarregarIconeBotoes()

        btnAjuda.Image = Global.dalroLor.frm_Principal.img_Menus.Images.Item(7)

        btnCancelar.Image = Global.dalroLor.frm_Principal.img_Menus.Images.Item(6)

        btnEditar.Image = Global.dalroLor.frm_Principal.img_Menus.Images.Item(1)

        btnExcluir.Image = Global.dalroLor.frm_Principal.img_Menus.Images.Item(2)

        btnInformacao.Image = Global.dalroLor.frm_Principal.img_Menus.Images.Item(8)

        bar_Menu.ImageList = Global.dalroLor.frm_Principal.img_Menus

        btnNovo.Image = Global.dalroLor.frm_Principal.img_Menus.Images.Item(0)

        btn_Sair.Image = Global.dalroLor.frm_Principal.img_Menus.Images.Item(9)

        btnSalvar.Image = Global.dalroLor.frm_Principal.img_Menus.Images.Item(5)

        btn_Historico_Alteracoes.Image = Global.dalroLor.frm_Principal.img_Menus.Images.Item(96)

    End Sub

    ''' <summary>
    ''' Loads one practitioner item by order, order item and codigoItem into the tagged controls. If
    ''' found, it records the row's CD_ID and switches to read-only mode. If not found, it clears
    ''' the practitioner field and opens a new entry, with the save prompt.
    ''' </summary>
    Private Sub Localizar(codigoItem As String)

        Dim consulta As String = String.Format("select TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICANTE.*, DS_PRATICAGEM_PRATICANTE
                        from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICANTE
                        join TBL_PRATICAGEM_PRATICANTE on TBL_PRATICAGEM_PRATICANTE.CD_PRATICAGEM_PRATICANTE = TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICANTE.CD_PRATICAGEM_PRATICANTE
                        where CD_ORDEM = {0} and CD_ITEM_ORDEM = {1} and CD_ITEM = {2}", Me.txtLancamento.Text, Me.txtItemOrdem.Text, codigoItem)

        If (FuncoesPraticagem.LocalizarDadosPorTag(Me.Controls, "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICANTE", consulta) = True) Then

            ' rotina que atribui código interno ao formulário para usar no log
            Me.codigoIdAtual = retornarValorConsulta(Of Integer)(String.Format("Select CD_ID from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICANTE where CD_ORDEM = {0} and CD_ITEM_ORDEM = {1} and CD_ITEM = {2}", Me.txtLancamento.Text, Me.txtItemOrdem.Text, codigoItem))

            ' Drops the previous record's snapshot, so entering located mode takes a fresh
            ' baseline instead of logging a diff between two different records.
            ReDim Vetor_Dados_Anterior(0)

            ControlarBotoes(LOCALIZAR_REGISTRO)

        Else

            ' Focus is set before Novo, which also focuses the field once it is enabled.
            If (txtPraticante.Enabled) Then
                txtPraticante.Focus()
            End If

            Me.txtPraticante.Text = ""

            Novo()

            Exit Sub

        End If

        ' Moves focus to the menu bar only when this form is the active MDI child, so focus is not
        ' taken from another window.
        If frm_Principal.ActiveMdiChild Is Me Then bar_Menu.Focus()

    End Sub

    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As System.Windows.Forms.Keys, Shift As Boolean)

        ' Shift combinations are ignored entirely.
        If (Shift) Then Exit Sub

        Select Case KeyCode

            Case Variaveis.Cd_Cancelar

                Call Cancelar()

            Case Variaveis.Cd_Editar

                Call Alterar()

            Case Variaveis.Cd_Excluir

                Call Excluir()

            Case Variaveis.Cd_InfoTab

                Call Informacao_Tabelas(Me, "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICANTE", "")

            Case Variaveis.Cd_Novo

                Call Novo()

            Case Variaveis.Cd_Sair

                Me.Close()

            Case Variaveis.Cd_Salvar

                Call Gravar()

            ' F5 opens the search for whichever lookup field has focus.
            Case Keys.F5

                ChamarPesquisasSecundariosDigitacao()

        End Select

    End Sub

    Private Function Gravar() As Boolean

        ' Refuses to save when Salvar is disabled (read-only mode), when validation fails, or when
        ' the order is invoiced.
        If Me.btnSalvar.Enabled = False OrElse ValidarDadosInformados() = False OrElse ordemFaturada = True Then
            Return False
        End If

        ' A new entry gets the next item number within its order item: existing items 1, 2 and 5
        ' give 6.
        If Me.txtItem.Text = "" Then
            Me.txtItem.Text = Funcoes.ToInteger(retornarValorConsulta(Of String)(String.Format("select max(cd_item) from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICANTE where CD_ORDEM = {0} and CD_ITEM_ORDEM = {1}", Me.txtLancamento.Text, Me.txtItemOrdem.Text), "0"), 0) + 1
        End If

        ' The three-part key selects the row that GravarDadosPorTagFiltro writes from the tagged
        ' controls.
        Dim filtro As String = String.Format("CD_ITEM_ORDEM = {0} and CD_ORDEM = {1} and CD_ITEM = {2}", Me.txtItemOrdem.Text, Me.txtLancamento.Text, Me.txtItem.Text)

        If (FuncoesPraticagem.GravarDadosPorTagFiltro(Me.Controls, "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICANTE", filtro) = True) Then

            Me.estado = "NORMAL"

            ' After the first save of a new entry, fetch its generated CD_ID and clear the
            ' baseline, so the switch below takes a first snapshot without logging a diff.
            If Me.codigoIdAtual = 0 Then
                ReDim Vetor_Dados_Anterior(0)
                Me.codigoIdAtual = retornarValorConsulta(Of Integer)(String.Format("Select CD_ID from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICANTE where CD_ORDEM = {0} and CD_ITEM_ORDEM = {1} and CD_ITEM = {2}", Me.txtLancamento.Text, Me.txtItemOrdem.Text, Me.txtItem.Text))
            End If

            ' For an edit, the baseline still holds the loaded values, so this switch logs the
            ' changes.
            ControlarBotoes(LOCALIZAR_REGISTRO)

            ' Refreshes the grid so the saved row appears and later duplicate checks see it.
            PesquisarDadosGrid()

            Return True

        End If

        Return False

    End Function

    Private Sub Alterar()

        ' Editing is blocked on invoiced orders even when the button is enabled.
        If btnEditar.Enabled = True And ordemFaturada = False Then

            estado = "EDITANDO"

            ControlarBotoes(ALTERAR_REGISTRO)

            txtPraticante.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Deletes the item on screen after confirmation. When Excluir is disabled or the entry has no
    ''' item number yet, it instead offers to abandon the entry and open a blank one.
    ''' </summary>
    Private Sub Excluir()


        If btnExcluir.Enabled = True And txtItem.Text <> "" Then

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."

            Me.estado = "EXCLUINDO"

            ' Lets the status bar repaint before the modal prompt.
            Call Application.DoEvents()

            If MsgBox(String.Format("Confirma Exclusão do item {0}?", txtItem.Text), MsgBoxStyle.Question + _
                      MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                Loading_Inicia(False)

                Try

                    ' A failed delete is reported, but the grid refresh and the new blank entry
                    ' below still run.
                    Call Deleta_Dados("TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICANTE", String.Format("CD_ORDEM = {0} and CD_ITEM_ORDEM = {1} and CD_ITEM = {2}", Me.txtLancamento.Text, Me.txtItemOrdem.Text, Me.txtItem.Text))

                Catch ex As Exception
                    Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
                End Try

                PesquisarDadosGrid()

                Novo(False)

            End If

        ElseIf (MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + _
                       MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes) Then

            Novo(False)

        End If

    End Sub

    ''' <summary>
    ''' Checks that a practitioner code is numeric, then fails if any control on the form still has
    ''' an error icon. That includes icons left by txtPraticante_Validating, such as the
    ''' duplicate-practitioner error.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean

        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."

        Call Application.DoEvents()

        '*************** VALIDAR DADOS INFORMADOS *******************

        If (IsNumeric(txtPraticante.Text) = False) Then
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtPraticante, "É necessário informar um práticante", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If


        '************************************************************
        frm_Principal.st_Status.Text = "Pronto."


        If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then

            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

            Return False

        Else

            Return True

        End If

    End Function

    Private Sub Novo(Optional validarRegistro As Boolean = True)

        ' Invoiced orders never leave read-only mode.
        If ordemFaturada Then Exit Sub

        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."

        Me.estado = "NOVO"

        Call Application.DoEvents()

        ' False skips the enabled check and the save prompt; the constructor and Excluir use this
        ' path.
        If validarRegistro Then

            If btnNovo.Enabled = False Then

                GoTo Final

            End If

            ' In add or edit mode with a practitioner typed, the user is offered a save first; a
            ' failed save aborts without clearing the fields.
            If btnEditar.Enabled = False Then

                If btnSalvar.Enabled AndAlso txtPraticante.Text <> "" Then

                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
                              My.Application.Info.Title) = MsgBoxResult.Yes Then

                        If Not Gravar() Then

                            GoTo Final

                        End If

                    End If

                End If

            End If

        End If

        ' Clears the panel and enables it for input; codigoIdAtual is zeroed afterwards, so the
        ' history button stays inert until a save.
        ControlarBotoes(ADICIONAR_REGISTRO)

        txtPraticante.Focus()

        Me.codigoIdAtual = 0

        frm_Principal.st_Status.Text = "Pronto."

' Target for the early exits: the panel and mode stay as they were.
Final:

    End Sub

    Private Sub Cancelar()


        ' A numeric item number means the record exists, so its saved values are reloaded;
        ' otherwise the entry is reset to blank.
        If (IsNumeric(Me.txtItem.Text)) Then
            Localizar(Me.txtItem.Text)
        Else
            Me.estado = "NOVO"
            ControlarBotoes(ADICIONAR_REGISTRO)
        End If

    End Sub

    ''' <summary>
    ''' Sets buttons and fields for one of three modes. Add clears and enables the panel, edit
    ''' enables it but keeps its values, and located mode disables it and handles change logging.
    ''' Any other Comando value only updates the status text.
    ''' </summary>
    Private Sub ControlarBotoes(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."

            Call Application.DoEvents()

            Select Case Comando

                ' Add mode: Excluir stays enabled so it can act as "cancel entry", and txtItem is
                ' emptied so Gravar generates a new number.
                Case 1

                    btnCancelar.Enabled = True
                    btnEditar.Enabled = False
                    btnExcluir.Enabled = True
                    btnNovo.Enabled = False
                    btnSalvar.Enabled = True

                    FuncoesPraticagem.InicializaCamposPorTag(Me.pnlPraticante.Controls)

                    AtivaCamposEdicao()

                    txtItem.Text = ""
                    frm_Principal.ErrorProvider.Clear()
                    Me.lblPraticante.Text = ""

                    Loading_Fim(False)

                ' Edit mode keeps the loaded values, including txtItem, so Gravar updates the same
                ' row.
                Case ALTERAR_REGISTRO

                    btnCancelar.Enabled = True
                    btnEditar.Enabled = False
                    btnExcluir.Enabled = True
                    btnSalvar.Enabled = True

                    FuncoesPraticagem.SetarFocoBarMenu(Me, Me.bar_Menu)

                    AtivaCamposEdicao()

                Case LOCALIZAR_REGISTRO

                    ' Located mode makes the panel read-only, and only Editar and Novo remain
                    ' enabled.
                    FuncoesPraticagem.DesabilitarControles(Me.pnlPraticante.Controls)

                    btnCancelar.Enabled = False
                    btnEditar.Enabled = True
                    btnExcluir.Enabled = False
                    btnNovo.Enabled = True
                    btnSalvar.Enabled = False

                    FuncoesPraticagem.SetarFocoBarMenu(Me, Me.bar_Menu)

                    frm_Principal.ErrorProvider.Clear()

                    ' ############ INÍCIO LOG / HISTÓRICO DE ALTERAÇÕES #################

                    Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)

                    ' A baseline of more than one element exists only after an earlier
                    ' located-mode snapshot of this same record, so only a real edit-and-save
                    ' writes a log entry.
                    If Vetor_Dados_Anterior.Length > 1 Then

                        Call Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICANTE", Me.codigoIdAtual, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                    End If

                    ' The current snapshot becomes the baseline for the next save of this record.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual

                    ' ############ FIM LOG / HISTÓRICO DE ALTERAÇÕES #################

            End Select

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Procedures.Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}",
                                                   ex.Message, vbCrLf, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)

        End Try

    End Sub

    Private Sub AtivaCamposEdicao()

        ' Enables every text box in the practitioner panel, then locks txtItem again, because
        ' Gravar generates its value.
        For Each item As TextBox In Me.pnlPraticante.Controls.OfType(Of TextBox)()

            item.Enabled = True

        Next

        txtItem.Enabled = False

        Me.btnPraticante.Enabled = True

    End Sub

    Private Sub LiberarRecursos()

        ' State 1 is the open state in ADODB, and Close is called only then.
        If Me._tbPermissoes.State = 1 Then

            Me._tbPermissoes.Close()

        End If

        Me._tbPermissoes = Nothing

        Procedures.Libera_Form(Me)

    End Sub

    ''' <summary>
    ''' Reloads the grid with all practitioners of the current order item and shows their count. It
    ''' returns True when there is at least one row, and False when there are none or when an error
    ''' is reported.
    ''' </summary>
    Private Function PesquisarDadosGrid() As Boolean
        Try

            Dim consulta As String = String.Format("select CD_ITEM,TBL_PRATICAGEM_PRATICANTE.CD_PRATICAGEM_PRATICANTE, DS_PRATICAGEM_PRATICANTE
                                          from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICANTE
                                          join TBL_PRATICAGEM_PRATICANTE on TBL_PRATICAGEM_PRATICANTE.CD_PRATICAGEM_PRATICANTE = TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICANTE.CD_PRATICAGEM_PRATICANTE
                                          WHERE CD_ORDEM = {0} and CD_ITEM_ORDEM = {1}", Me.txtLancamento.Text, Me.txtItemOrdem.Text)

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

            Call Application.DoEvents()

            Dim dtsPesquisa As DataSet = New DataSet

            Dim bdsPesquisa As BindingSource = New BindingSource()

            ' Fills a table in the dataset that is named as the BindingSource's DataMember on the
            ' next line.
            Set_Data_Pesquisa(consulta, dtsPesquisa, "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICANTE", 0)

            bdsPesquisa = New BindingSource() With {.DataSource = (dtsPesquisa), .DataMember = "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_PRATICANTE"}

            ' Applies the user's saved sort settings before the grid is bound.
            Ordenar_Dados_Configuracao_Usuario(bdsPesquisa)

            dgvDetalhamento.DataSource = bdsPesquisa

            frm_Principal.st_Status.Text = "Pronto."

            If bdsPesquisa.Count = 0 Then

                txtTotalQuantidade.Text = bdsPesquisa.Count

                Return False

            Else

                txtTotalQuantidade.Text = bdsPesquisa.Count

                Return True

            End If

        Catch ex As Exception
            Procedures.Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}",
                                                   ex.Message, vbCrLf, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try


    End Function

    ''' <summary>
    ''' Public entry point for F5: it opens the practitioner search only while txtPraticante has
    ''' focus.
    ''' </summary>
    Public Sub ChamarPesquisasSecundariosDigitacao()

        If Me.txtPraticante.Focused = True Then
            Me.btnPraticante.PerformClick()
        End If

    End Sub

#End Region

End Class
