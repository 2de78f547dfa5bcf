' Runs a maintenance-plan screen where the services of one plan are listed in a grid and one
' service at a time is added, edited or deleted. The constructor loads the plan header and its
' boat, fills the grid, then opens a blank entry. Toolbar buttons, shortcut keys and grid
' double-clicks all go through Novo, Localizar, Alterar, Gravar, Excluir and Cancelar.
' ControlarBotoes sets the enabled state of buttons and fields for each mode. The enabled state of
' btnSalvar and btnEditar is the shared state that the other methods read to decide whether an
' entry is being edited. The permission recordset loaded at construction gates every mode change.
Imports CrystalDecisions.Shared
Imports System.ComponentModel
Imports System.Reflection

Public Class frmPraticagemPlanoManutencaoServicos

#Region "Variaveis"
    ''' <summary>
    ''' Permission row for the current user; its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields decide
    ''' which modes ControlarBotoes allows and whether closing asks to save. LiberarRecursos closes
    ''' it.
    ''' </summary>
    Dim _tbPermissoes As ADODB.Recordset
    Dim estado As String
    ''' <summary>
    ''' Snapshot of the screen values taken each time the form enters located mode; together with
    ''' Vetor_Dados_Anterior it feeds the change-history write in ControlarBotoes.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Snapshot from the previous located state. Localizar resets it to one element, so the first
    ''' snapshot after a load is stored without writing history, and only a later save logs
    ''' differences.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' CD_ID of the loaded service row, used as the key for change history; zero means no saved row
    ''' is loaded, so the history button does nothing.
    ''' </summary>
    Dim codigoIdAtual As Integer = 0

    ''' <summary>
    ''' Mode codes for ControlarBotoes; Novo and Cancelar pass the literal 1 and Localizar passes 3,
    ''' which match these values.
    ''' </summary>
    Private Const ADICIONAR_REGISTRO As Byte = 1
    Private Const ALTERAR_REGISTRO As Byte = &H2
    Private Const LOCALIZAR_REGISTRO As Byte = &H3
#End Region

#Region "Construtor"
    Public Sub New(ByVal codigoPlano As String)

        ' This call is required by the Windows  Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.ShowInTaskbar = False
        Me.MinimizeBox = False
        Me.WindowState = FormWindowState.Maximized
        Me.AutoScroll = True
        ' KeyPreview lets the form's KeyDown handler see shortcut keys before the focused control
        ' does.
        Me.KeyPreview = True

        Dim _TabOrder As nMivorio.TabOrder.TabOrderManager
        _TabOrder = New nMivorio.TabOrder.TabOrderManager(Me)

        Try
            _TabOrder.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            ' Loads the user's permissions into _tbPermissoes; ControlarBotoes and the closing
            ' prompt read it later, so this must run before any mode change.
            Get_Permissao_Usuario(_tbPermissoes, Me)

            Dicas_BarraMenu(Me, Me.bar_Menu)

            Carrega_Configuracoes_Formulario(Me)

            CarregarIconeBotoes()

            lblServico.Text = ""
            lblUM.Text = ""

            ' Loads the plan header by its key; if the plan is not found, the constructor stops
            ' here, so the grid stays empty and no blank entry is prepared.
            If Not LocalizarDadosPorTag(Me.gpxCabecalho.Controls, "TBL_PRATICAGEM_PLANO_MANUTENCAO", "CD_PRATICAGEM_PLANO_MANUTENCAO", codigoPlano) Then
                Exit Sub
            End If

            ' Shows the boat description in lblLancha, using the boat code that the header load
            ' just placed in txtLancha.
            BuscaNomePesquisaSecundaria(Me.txtLancha.Text,
                                      "TBL_PRATICAGEM_LANCHA",
                                      Me.lblLancha,
                                      Me.txtLancha,
                                      "DS_PRATICAGEM_LANCHA",
                                      "CD_PRATICAGEM_LANCHA",
                                      "",
                                      True,
                                      False)

            ' The grid query reads txtPlano.Text, so it runs only after the header has been
            ' loaded.
            PesquisarDadosGrid()

            ' Passing False skips the "save first?" prompt, because nothing has been typed yet.
            Me.Novo(False)

        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza Do Evento: {2}", _
                                      ex.Message, vbCrLf, MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Eventos"
    Private Sub frmPraticagemPlanoManutencaoServicos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmPraticagemPlanoManutencaoServicos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Enter_Tab(Me, e)
    End Sub

    Private Sub frmPraticagemPlanoManutencaoServicos_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        LiberarRecursos()
    End Sub

    Private Sub Evento_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            ' The save prompt only appears for users allowed to alter records. For other users
            ' closing goes ahead untouched.
            If _tbPermissoes.Fields("X_Alterar").Value = True Then
                ' btnEditar is disabled in add and edit modes and enabled only in located mode, so
                ' a disabled button means an entry may hold unsaved changes.
                If btnEditar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?",
                                       MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton3,
                                       My.Application.Info.Title)
                        ' Cancel keeps the form open. Yes keeps it open only if the save fails. No
                        ' drops the pending error markers and lets the close continue.
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            If Gravar() Then
                                ' When the close comes from the MDI parent or from the Escape path
                                ' below, the form disposes itself after saving.
                                If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                            Else
                                e.Cancel = True
                                Exit Sub
                            End If
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                Else
                    If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & _
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        Me.Novo(True)
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Me.Gravar()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        Me.Alterar()
    End Sub

    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        Me.Excluir()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Cancelar()
    End Sub

    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        Informacao_Tabelas(Me, "TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS", "")
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    Private Sub btnServico_Click(sender As Object, e As EventArgs) Handles btnServico.Click
        ' Tells the search form which screen opened it.
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqServicos, "frm_Servicos", False, False)

        ' The search form reports a pick through this shared flag and Codigo_Pesquisado. The flag
        ' is reset at once so a later search does not see a stale selection.
        If SelecionouRegistroPesquisa Then
            SelecionouRegistroPesquisa = False
            PesquisaServicoUnidade(Codigo_Pesquisado)
        End If
    End Sub

    Private Sub dgvDetalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgvDetalhamento.DoubleClick
        ' Uses the row's item number to reload that service into the edit fields.
        If dgvDetalhamento.RowCount > 0 Then Localizar(dgvDetalhamento.CurrentRow.Cells("CD_ITEM_SERVICO").Value)
    End Sub

    Private Sub btnDetalhamentoProdutosUtilizados_Click(sender As Object, e As EventArgs) Handles btnDetalhamentoProdutosUtilizados.Click
        ' An enabled Save button means unsaved changes are pending, and a non-numeric item means
        ' the service was never saved. In either case the products screen has no stored item to
        ' attach to.
        If btnSalvar.Enabled OrElse Not IsNumeric(txtItem.Text) Then
            MsgBox("Salve ou selecione o serviço para acessar o detalhamento", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Exit Sub
        End If

        Centra_Detalhamento(New frmPraticagemPlanoManutencaoProdutos(txtPlano.Text, txtItem.Text), 0)
    End Sub

    Private Sub cmbAtivo_KeyDown(sender As Object, e As KeyEventArgs) Handles cmbAtivo.KeyDown
        ' Enter on the last field saves. Gravar itself returns at once unless Save is enabled.
        If e.KeyCode = Keys.Enter Then Me.Gravar()
    End Sub

    ''' <summary>
    ''' On a mouse click the search button passes focus to the next control by simulating Tab.
    ''' </summary>
    Private Sub TirarFocoBotaoPesquisa_GotFocus(sender As Object, e As EventArgs) Handles btnServico.MouseClick
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Only a loaded row has a CD_ID, so the history viewer opens only after Localizar has set
        ' codigoIdAtual.
        If Me.codigoIdAtual <> 0 Then
            frm_Nome = "TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS"
            Codigo_Pesquisado = Me.codigoIdAtual
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
#End Region

#Region "Eventos GotFocus"

    Private Sub txtServico_Validating(sender As Object, e As EventArgs) Handles txtServico.Validating
        ' Leaving the service code field looks the code up again, which refreshes its description
        ' and unit of measure.
        PesquisaServicoUnidade(txtServico.Text)
    End Sub
#End Region

#Region "Eventos KeyPress"
    Private Sub CamposNumerico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAntecipacaoDias.KeyPress, txtItem.KeyPress
        ' Integer-only fields: each key is passed through Numeros, and the returned character code
        ' replaces the one typed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub CamposNumericoFlutuantes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFrequenciaUtilizacao.KeyPress, txtAntecipacaoUtilizacao.KeyPress, txtFrequenciaDias.KeyPress, txtUltimoHorimetro.KeyPress
        ' Decimal fields: NumerosD also receives the active control's current text along with the
        ' key pressed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub CamposNumericosFlutuantes_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtAntecipacaoUtilizacao.Validating, txtFrequenciaDias.Validating, txtFrequenciaUtilizacao.Validating, txtUltimoHorimetro.Validating
        ValidarCampoNumericoFlutuante(CType(sender, TextBox))
    End Sub

    Private Sub txtData_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataUltimaExecucao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
#End Region

#Region "Eventos Validating"
    Private Sub txtDataRegistroMarinha_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDataUltimaExecucao.Validating
        ' An empty date is accepted and its error marker cleared. A non-empty one must pass
        ' ValidarDataTextBox, or e.Cancel keeps focus in the field.
        If Not String.IsNullOrEmpty(txtDataUltimaExecucao.Text.Trim) Then
            e.Cancel = Not ValidarDataTextBox(sender, False)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txtDataUltimaExecucao, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

#End Region

#Region "Eventos PreviewKeyDown"
    Private Sub bar_Menu_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape on the menu bar goes through the same closing logic as a real close. The
            ' MdiFormClosing reason makes the handler dispose the form itself after the user
            ' answers.
            Dim evento As FormClosingEventArgs = New FormClosingEventArgs(CloseReason.MdiFormClosing, True)
            Evento_FormClosing(Me, evento)
            Exit Sub
        End If
    End Sub
#End Region

#Region "Metodos Privados"

    Private Sub CarregarIconeBotoes()
        ' Icons come by position from the main form's shared image list, so reordering that list
        ' changes the icons here.
        Me.btnAjuda.Image = frm_Principal.img_Menus.Images(7)
        Me.btnCancelar.Image = frm_Principal.img_Menus.Images(6)
        Me.btnEditar.Image = frm_Principal.img_Menus.Images(1)
        Me.btnExcluir.Image = frm_Principal.img_Menus.Images(2)
        Me.btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        Me.bar_Menu.ImageList = frm_Principal.img_Menus
        Me.btnNovo.Image = frm_Principal.img_Menus.Images(0)
        Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        Me.btnSalvar.Image = frm_Principal.img_Menus.Images(5)
        Me.btnDetalhamento.Image = frm_Principal.img_Menus.Images(10)
        btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
    End Sub

    ''' <summary>
    ''' Loads one service of the current plan by its item number and switches to located mode. If
    ''' the row is not found, it falls back to a blank new entry.
    ''' </summary>
    Private Sub Localizar(ByVal codigoItem As String)
        Const NOME_TABELA As String = "TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS"

        Dim strSQL As String

        ' The join brings in TBL_MATERIAIS.CD_UNIDADE, so the unit code shown comes from the
        ' material record rather than from the service row.
        strSQL = String.Format(" Select TBL_MATERIAIS.CD_UNIDADE, {0}.*
                         from {0}
                         JOIN TBL_MATERIAIS on {0}.CD_MATERIAL = TBL_MATERIAIS.CD_MATERIAL
                         where CD_PRATICAGEM_PLANO_MANUTENCAO = {1} and CD_ITEM_SERVICO = {2}",
                             NOME_TABELA,
                             Me.txtPlano.Text,
                             codigoItem)

        If LocalizarDadosPorTag(Me.Controls, NOME_TABELA, strSQL) Then
            ' Shrinking the previous snapshot to one element stops ControlarBotoes from logging
            ' history on this load. Only later saves compare old and new values.
            ReDim Vetor_Dados_Anterior(0)
            Me.ControlarBotoes(3)

            ' Fills the service and unit description labels from the codes the load placed in
            ' txtServico and txtUM.
            BuscaNomePesquisaSecundaria(Me.txtServico.Text,
                                     "TBL_MATERIAIS",
                                     Me.lblServico,
                                     Me.txtServico,
                                     "DS_MATERIAL",
                                     "CD_MATERIAL",
                                     "",
                                     True,
                                     False)

            BuscaNomePesquisaSecundaria(Me.txtUM.Text,
                                    "TBL_MATERIAIS_UNIDADE",
                                    Me.lblUM,
                                    Me.txtUM,
                                    "DS_UNIDADE",
                                    "CD_UNIDADE",
                                    "",
                                    True,
                                    False)


            ' Fetches the row's CD_ID separately for the history log and the history button. The 0
            ' passed in is the fallback value.
            codigoIdAtual = retornarValorConsulta(Of Integer)(String.Format("Select CD_ID from TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS where CD_PRATICAGEM_PLANO_MANUTENCAO = {0} and CD_ITEM_SERVICO = {1}", Me.txtPlano.Text, codigoItem), 0, False)

            Exit Sub
        End If


        If txtServico.Enabled Then txtServico.Focus()
        ' Clearing the service code before Novo(True) means Novo's "Salvar Registro?" prompt is
        ' skipped, because that prompt only appears when txtServico has text.
        txtServico.Text = ""

        Novo(True)
    End Sub

    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As Keys, ByVal Shift As Boolean)
        ' Shortcuts only fire without Shift. The Cd_ constants hold the configured key for each
        ' action.
        If Shift = False Then
            Select Case KeyCode
                Case Cd_Cancelar
                    Cancelar()
                    Exit Sub
                Case Cd_Editar
                    Alterar()
                    Exit Sub
                Case Cd_Excluir
                    Excluir()
                    Exit Sub
                Case Cd_InfoTab
                    Informacao_Tabelas(Me, "TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS", "")
                    Exit Sub
                Case Cd_Novo
                    Novo(True)
                    Exit Sub
                Case Cd_Sair
                    Me.Close()
                    Exit Sub
                Case Cd_Salvar
                    Gravar()
                    Exit Sub
                Case Keys.F5 'pesquisa dos combos, por digitação
                    ' F5 opens the search that belongs to the focused field, which today is only
                    ' the service field.
                    ChamarPesquisasSecundariosDigitacao()

            End Select
        End If
    End Sub

    Private Function Gravar() As Boolean

        ' Save is possible only in add or edit mode, so Enter on cmbAtivo or the save shortcut
        ' does nothing in located mode.
        If Me.btnSalvar.Enabled = False Then Return False

        If Not ValidarDadosInformados() Then Return False

        ' A new service takes the next item number inside its plan: if the highest item is 4, this
        ' one becomes 5. The "0" and 0 arguments are the fallbacks the helpers receive for an
        ' empty plan.
        If txtItem.Text = "" Then
            txtItem.Text = ToInteger(retornarValorConsulta(Of String)(String.Format("select max(cd_item_servico) from TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS where CD_PRATICAGEM_PLANO_MANUTENCAO = {0}", txtPlano.Text), "0", False), 0) + 1
        End If

        ' Both keys are needed to address the row, because item numbers restart in each plan.
        Dim filtro = String.Format("CD_ITEM_SERVICO = {0} and CD_PRATICAGEM_PLANO_MANUTENCAO= {1}", txtItem.Text, txtPlano.Text)

        If GravarDadosPorTagFiltro(Me.Controls, "TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS", filtro, "") Then

            estado = "NORMAL"
            ' Located mode also compares the screen with the snapshot taken at load time and
            ' writes the change history, then the grid is refreshed to show the saved values.
            Me.ControlarBotoes(LOCALIZAR_REGISTRO)

            PesquisarDadosGrid()

            Return True
        End If

        Return False
    End Function

    Private Sub Alterar()
        ' Editing needs a located record, which is the only state where btnEditar is enabled.
        If Me.btnEditar.Enabled = True Then
            estado = "EDITANDO"

            Me.ControlarBotoes(ALTERAR_REGISTRO)
            txtServico.Focus()
        End If
    End Sub

    Private Sub Excluir()
        ' A disabled, numeric item field means a saved record is loaded. Otherwise the button is
        ' treated as abandoning the entry being typed.
        If Me.btnExcluir.Enabled = True And txtItem.Enabled = False And IsNumeric(txtItem.Text) Then

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."

            estado = "EXCLUINDO"
            Application.DoEvents()

            If MsgBox(String.Format("Confirma Exclusão do item {0}?", txtItem.Text), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                ' Declining skips the delete and Novo, leaving the record on screen.
                GoTo Termina
            End If

            ' The loading indicator started here is ended by the Loading_Fim call in
            ' ControlarBotoes' add mode, which is reached through Novo(False) below.
            Loading_Inicia(False)

            Try

                ' Products tied to the item are deleted before the item itself, so none remain
                ' pointing at a removed service.
                Deleta_Dados("TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS", String.Format("CD_PRATICAGEM_PLANO_MANUTENCAO = {0} and CD_ITEM_SERVICO = {1}", Me.txtPlano.Text, txtItem.Text))
                Deleta_Dados("TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS", String.Format("CD_PRATICAGEM_PLANO_MANUTENCAO = {0} and CD_ITEM_SERVICO = {1}", Me.txtPlano.Text, txtItem.Text))

            Catch Err As Exception

                Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", _
                                          Err.Message, vbCrLf, MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)

            End Try

            ' The grid is refreshed even when a delete fails, so it shows what is actually stored.
            PesquisarDadosGrid()

        Else
            If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                GoTo Termina
            End If
        End If

        Novo(False)

Termina:

    End Sub

    ''' <summary>
    ''' Checks the five required fields, setting or clearing each error marker. Every field is
    ''' checked before the result is decided, so all missing values are marked in one pass.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        Application.DoEvents()

        If Not IsNumeric(txtServico.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, Me.txtServico, "É necessário informar o serviço.", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, Me.txtServico, "", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txtFrequenciaUtilizacao.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, Me.txtFrequenciaUtilizacao, "É necessário informar a frequência de utilização.", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, Me.txtFrequenciaUtilizacao, "", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txtAntecipacaoUtilizacao.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, Me.txtAntecipacaoUtilizacao, "É necessário informar a antecipação de utilização.", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, Me.txtAntecipacaoUtilizacao, "", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txtFrequenciaDias.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, Me.txtFrequenciaDias, "É necessário informar a frequência por dias.", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, Me.txtFrequenciaDias, "", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(txtAntecipacaoDias.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, Me.txtAntecipacaoDias, "É necessário informar a antecipação por dias.", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, Me.txtAntecipacaoDias, "", ErrorIconAlignment.MiddleLeft)
        End If

        frm_Principal.st_Status.Text = "Pronto."

        ' Any marker still set blocks the save, and focus moves to the first field in error.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Starts a blank entry. With validarRegistro True it respects the New button and first offers
    ''' to save an entry being added or edited, provided a service code was typed. If that save
    ''' fails, the form stays as it is.
    ''' </summary>
    Private Sub Novo(ByVal validarRegistro As Boolean)
        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        estado = "NOVO"

        Application.DoEvents()

        If validarRegistro Then
            If Me.btnNovo.Enabled = False Then Exit Sub

            If Me.btnEditar.Enabled = False Then
                If btnSalvar.Enabled Then
                    If txtServico.Text <> "" Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            ' A failed save leaves the current entry untouched instead of wiping
                            ' it.
                            If Not Me.Gravar() Then Exit Sub
                        End If
                    End If
                End If
            End If
        End If

        Me.ControlarBotoes(1)
        ' A new entry has no CD_ID yet, so history stays unavailable until it is saved and
        ' reloaded.
        Me.codigoIdAtual = 0

        frm_Principal.st_Status.Text = "Pronto."
    End Sub

    Private Sub Cancelar()

        ' A numeric item means the entry exists in the database, so cancelling reloads it and
        ' drops the edits. Otherwise the screen goes back to a blank entry.
        If IsNumeric(txtItem.Text) Then
            Localizar(txtItem.Text)
        Else
            estado = "NOVO"
            Me.ControlarBotoes(1)
        End If

    End Sub

    ''' <summary>
    ''' Sets buttons and fields for mode 1 (add), 2 (alter) or 3 (located). In located mode it also
    ''' writes the change history between the previous and current snapshots.
    ''' </summary>
    Private Sub ControlarBotoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user with none of the three permissions gets everything disabled in any mode but
            ' alter. For alter, the X_ALTERAR check below simply does nothing.
            If Comando <> ALTERAR_REGISTRO AndAlso Not _tbPermissoes.Fields("X_INCLUIR").Value AndAlso Not _tbPermissoes.Fields("X_EXCLUIR").Value AndAlso Not _tbPermissoes.Fields("X_ALTERAR").Value Then
                'Desabilitando todos os controles
                Me.btnNovo.Enabled = False
                Me.btnSalvar.Enabled = False
                Me.btnEditar.Enabled = False
                Me.btnExcluir.Enabled = False
                Me.btnCancelar.Enabled = False

                DesabilitarControles(pnlServicos.Controls, False)
            Else
                Select Case Comando
                    Case ADICIONAR_REGISTRO
                        If _tbPermissoes.Fields("X_INCLUIR").Value Then
                            Me.btnCancelar.Enabled = True
                            Me.btnEditar.Enabled = False
                            Me.btnExcluir.Enabled = True
                            Me.btnNovo.Enabled = False
                            Me.btnSalvar.Enabled = True

                            ' Resets the panel fields for a new entry. The date is then cleared
                            ' explicitly.
                            InicializaCamposPorTag(Me.pnlServicos.Controls)
                            txtDataUltimaExecucao.Text = ""

                            Me.AtivaCamposEdicao()

                            ' These two fields are re-enabled after AtivaCamposEdicao turned them
                            ' off, so they can only be typed when adding, never when altering.
                            txtUltimoHorimetro.Enabled = True
                            txtDataUltimaExecucao.Enabled = True

                            frm_Principal.ErrorProvider.Clear()
                        End If

                        ' Runs even without include permission, closing the loading indicator
                        ' opened by Excluir.
                        Loading_Fim(False)

                    Case ALTERAR_REGISTRO
                        If _tbPermissoes.Fields("X_ALTERAR").Value Then
                            Me.btnCancelar.Enabled = True
                            Me.btnEditar.Enabled = False
                            Me.btnExcluir.Enabled = True
                            Me.btnSalvar.Enabled = True

                            Me.AtivaCamposEdicao()

                            ' The service is part of the row's identity once saved, so it cannot
                            ' be changed while editing.
                            Me.txtServico.Enabled = False
                            Me.btnServico.Enabled = False

                            Call SetarFocoBarMenu(Me, bar_Menu)
                        End If

                    Case LOCALIZAR_REGISTRO
                        DesabilitarControles(pnlServicos.Controls, False)

                        Me.btnCancelar.Enabled = False
                        Me.btnEditar.Enabled = True
                        Me.btnExcluir.Enabled = False
                        Me.btnNovo.Enabled = True
                        Me.btnSalvar.Enabled = False

                        Call SetarFocoBarMenu(Me, bar_Menu)
                        frm_Principal.ErrorProvider.Clear()

                        ' If the previous snapshot holds more than one entry (it was taken in an
                        ' earlier located state), the differences go to the history under
                        ' codigoIdAtual. The current snapshot then becomes the baseline.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then Grava_Vetor_Dados_Tela(Me, "TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS", codigoIdAtual, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            ' Focus only moves to the menu when this form is the active MDI child, so a background
            ' refresh does not pull focus.
            If frm_Principal.ActiveMdiChild Is Me Then
                bar_Menu.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", _
                                      ex.Message, vbCrLf, MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)

        End Try
    End Sub

    Private Sub AtivaCamposEdicao()
        Dim txt As TextBox

        ' All panel text boxes are enabled first, then the key and derived fields are turned off
        ' again. That order is what keeps them read-only.
        For Each txt In pnlServicos.Controls.OfType(Of TextBox)()
            txt.Enabled = True
        Next

        DesativarCamposReadOnly()

        cmbAtivo.Enabled = True
        btnServico.Enabled = True
    End Sub

    Private Sub DesativarCamposReadOnly()
        txtPlano.Enabled = False
        txtLancha.Enabled = False
        txtItem.Enabled = False
        txtUM.Enabled = False
        txtUltimoHorimetro.Enabled = False
        txtDataUltimaExecucao.Enabled = False
    End Sub

    Private Sub LiberarRecursos()

        ' 1 is the ADO open state, so the recordset is closed only if it is still open.
        If _tbPermissoes.State = 1 Then _tbPermissoes.Close()
        _tbPermissoes = Nothing

        Libera_Form(Me)
    End Sub

    Private Sub PesquisaServicoUnidade(codigoPesquisa As String)
        ' Looks up the code only among materials flagged X_SERVICO = 1 and shows its description
        ' in lblServico.
        BuscaNomePesquisaSecundaria(codigoPesquisa,
                                     "TBL_MATERIAIS",
                                     Me.lblServico,
                                     Me.txtServico,
                                     "DS_MATERIAL",
                                     "CD_MATERIAL",
                                     "X_SERVICO = 1",
                                     True,
                                     False)
        If IsNumeric(txtServico.Text) Then
            ' Writes the material's CD_UNIDADE into txtUM. The next lookup reads txtUM.Text, so
            ' these two calls must stay in this order.
            BuscaNomePesquisaSecundaria(txtServico.Text,
                                     "TBL_MATERIAIS",
                                     Me.txtUM,
                                     Me.txtServico,
                                     "CD_UNIDADE",
                                     "CD_MATERIAL",
                                     "X_SERVICO = 1",
                                     True,
                                     False)

            BuscaNomePesquisaSecundaria(Me.txtUM.Text,
                                    "TBL_MATERIAIS_UNIDADE",
                                    Me.lblUM,
                                    Me.txtUM,
                                    "DS_UNIDADE",
                                    "CD_UNIDADE",
                                    "",
                                    True,
                                    False)

            ' The unit comes from the material, so it is kept out of manual editing.
            txtUM.Enabled = False

        End If

    End Sub


    Private Function PesquisarDadosGrid() As Boolean
        Try
            ' DT_ULTIMA_EXECUCAO is cast to datetime so the grid receives a date column. The joins
            ' drop services whose material or unit has no matching row.
            Dim Select_SQL As String = String.Format("Select CD_ITEM_SERVICO, TBL_MATERIAIS.CD_MATERIAL,TBL_MATERIAIS.DS_MATERIAL, TBL_MATERIAIS_UNIDADE.DS_ABREVIATURA, VL_FREQUENCIA_UTILIZACAO ,VL_ANTECIPACAO_UTILIZACAO ,NR_FREQUENCIA_DIAS ,NR_ANTECIPACAO_DIAS,VL_ULTIMO_HORIMETRO,cast(DT_ULTIMA_EXECUCAO as datetime) as DT_ULTIMA_EXECUCAO,DS_INSTRUCOES
                                          From TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS
                                          JOIN TBL_MATERIAIS on TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS.CD_MATERIAL = TBL_MATERIAIS.CD_MATERIAL
                                          JOIN TBL_MATERIAIS_UNIDADE on TBL_MATERIAIS.CD_UNIDADE = TBL_MATERIAIS_UNIDADE.CD_UNIDADE
                                          where CD_PRATICAGEM_PLANO_MANUTENCAO = {0}",
                                                       txtPlano.Text)
            Dim DS As DataSet = New DataSet
            Dim BS As BindingSource = New BindingSource
            Dim tabela As String = "TBL_PRATICAGEM_PLANO_MANUTENCAO_SERVICOS"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            Set_Data_Pesquisa(Select_SQL, DS, tabela, 0)

            BS = New BindingSource With {
                    .DataSource = DS,
                    .DataMember = tabela
                }

            ' Sorting follows the user's saved configuration before the grid is bound.
            Ordenar_Dados_Configuracao_Usuario(BS)
            Me.dgvDetalhamento.DataSource = BS

            frm_Principal.st_Status.Text = "Pronto."

            ' Returns False both for an empty plan and after an error. The constructor, Gravar and
            ' Excluir ignore the result.
            If BS.Count = 0 Then Return False

            Return True

        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", _
                                      ex.Message, vbCrLf, MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Método para realizar o temp direcionadas para os Campos Secundarios
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ChamarPesquisasSecundariosDigitacao()
        ' F5 reuses the search button's click flow, including reading the selection back into the
        ' service fields.
        If Me.txtServico.Focused Then
            Me.btnServico.PerformClick()
        End If
    End Sub

#End Region

End Class
