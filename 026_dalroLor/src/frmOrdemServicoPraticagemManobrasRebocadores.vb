''' <summary>
''' Maintains the tugboats (rebocadores) attached to one pilotage maneuver item of a service order,
''' which is picked by the order and item codes given to the constructor. The constructor loads the
''' maneuver header, fills the grid with the tugboats already recorded, and opens a blank entry.
''' ControlarBotoes switches between three modes: add, edit and located. Gravar, Novo and
''' FormClosing read the enabled state of the toolbar buttons to tell which mode the form is in.
''' Rows are keyed by CD_ORDEM, CD_ITEM_ORDEM and CD_ITEM. When the order is billed (ordemFaturada),
''' Novo, Gravar and Alterar do nothing, so the form stays read-only.
''' </summary>
Public Class frmOrdemServicoPraticagemManobrasRebocadores

#Region " Constantes "
    ''' <summary>
    ''' Command codes passed to ControlarBotoes; each one selects a toolbar and field configuration.
    ''' </summary>
    Private Const ADICIONAR_REGISTRO As Byte = 1 'Para Limpar os Campos
    Private Const ALTERAR_REGISTRO As Byte = 2 'Para Desbloquear para Alteração
    Private Const LOCALIZAR_REGISTRO As Byte = 3
#End Region

#Region "Declaração de Variáveis "
    ''' <summary>
    ''' Permission recordset filled by Get_Permissao_Usuario in the constructor; LiberarRecursos
    ''' closes it when the form closes.
    ''' </summary>
    Private _tbPermissoes As ADODB.Recordset
    ''' <summary>
    ''' Mode flag set to NOVO, EDITANDO, EXCLUINDO or NORMAL by the methods below.
    ''' </summary>
    Private estado As String
    ''' <summary>
    ''' When True, Novo, Gravar and Alterar return at once, so records can only be viewed.
    ''' </summary>
    Private ordemFaturada As Boolean
    ''' <summary>
    ''' Snapshot of the screen values, taken each time ControlarBotoes enters the located mode.
    ''' </summary>
    Private Vetor_Dados_Atual As String() = New String(0) {}
    ''' <summary>
    ''' Snapshot from the previous located mode. A one-element array means there is no baseline yet.
    ''' Localizar resets it when a different CD_ID is loaded, and history is written only when it
    ''' holds more than one element.
    ''' </summary>
    Private Vetor_Dados_Anterior As String() = New String(0) {}
    ''' <summary>
    ''' CD_ID of the record on screen; Novo sets it to 0, and the history button does nothing while
    ''' it is 0.
    ''' </summary>
    Private codigoIdAtual As Integer = 0

#End Region

#Region " New "
    ''' <summary>
    ''' codigoOrdem and codigoItem are placed unquoted into SQL, so they must be numeric text.
    ''' </summary>
    Public Sub New(codigoOrdem As String, codigoItem As String, ordemFaturada As Boolean)

        ' Esta chamada é exigida pelo Windows Form Designer.
        InitializeComponent()

        ' Adicione qualquer inicialização após a chamada InitializeComponent().
        Me.ordemFaturada = ordemFaturada
        ' Builds the tab order across the form before any data is loaded.
        Dim ObjTabOrder As New nMivorio.TabOrder.TabOrderManager(Me)

        Try
            ObjTabOrder.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            'Verifica as Permissões do Usuário Logado
            Call Get_Permissao_Usuario(_tbPermissoes, Me)

            'Inicia as Opções da Barra de Menu Inferior
            Call Dicas_BarraMenu(Me, bar_Menu)

            'Carrega Propriedades Salvas no Arquivo XML
            Call Carrega_Configuracoes_Formulario(Me)

            'Carrega Icones 
            CarregarIconeBotoes()
            Me.WindowState = FormWindowState.Maximized
            Me.ShowInTaskbar = False

            '# DADOS
            'Carrega os Dados do Cabeçalho da Manobra
            Dim sComandoCabecalho As String = String.Format("select CD_ORDEM, TBL_PRATICAGEM_NAVIO.CD_PRATICAGEM_NAVIO, CD_ITEM as CD_ITEM_ORDEM, TBL_MATERIAIS.CD_MATERIAL, TBL_MATERIAIS.DS_MATERIAL
                            from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS
                            Join TBL_PRATICAGEM_NAVIO on TBL_PRATICAGEM_NAVIO.CD_PRATICAGEM_NAVIO = TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS.CD_PRATICAGEM_NAVIO
                            Join TBL_MATERIAIS on TBL_MATERIAIS.CD_MATERIAL = TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS.CD_MATERIAL
                            Where CD_ORDEM = {0} and CD_ITEM = {1}", codigoOrdem, codigoItem)
            ' If the header query finds no maneuver, the user is warned and the form closes from
            ' inside its constructor; the grid is never loaded.
            If Not LocalizarDadosPorTag(gpxCabecalho.Controls, "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS", sComandoCabecalho) Then
                MsgBox("Não existem Rebocadores informados", MsgBoxStyle.Exclamation, "Atenção")
                Close()
                Exit Sub
            End If

            ' The grid query filters on txtLancamento and txtItemOrdem, so it has to run after the
            ' header load.
            Call PesquisarDadosGrid()

            ' Inicializa a Carga nos Campos da Tela para Adicionar um Novo Registro
            Call Novo(False)
            ' For a billed order, Novo(False) has already returned without doing anything, so item
            ' 1 is shown instead. If item 1 does not exist, Localizar falls back to Novo(True),
            ' which also returns immediately.
            If ordemFaturada Then
                Localizar(1)
            End If

        Catch ex As Exception
            ' Any failure during setup is reported through Trata_Erros with this method's name,
            ' and the form stays open.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region " Eventos "

    Private Sub frmOrdemServicoPraticagemManobrasRebocadores_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Shortcut keys are dispatched from the form-level KeyDown.
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmOrdemServicoPraticagemManobrasRebocadores_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        'Tecla Enter Ativa o Tab
        Call Enter_Tab(Me, e)
    End Sub

    Private Sub frmOrdemServicoPraticagemManobrasRebocadores_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        LiberarRecursos()
    End Sub

    ''' <summary>
    ''' A prompt appears only while Salvar is enabled, that is, in add or edit mode. In located mode
    ''' Salvar is disabled, so the form closes silently.
    ''' </summary>
    Private Sub Evento_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            'Verifica se Algum Botão da Toolbar esta ativo. Significa que o Usuário não salvou o Registro
            If btnSalvar.Enabled = True Then
                'Se o botão Editar estiver habilitado o Botão Salvar também ficara, entretanto, somente o Editar deve ser ativado
                If btnEditar.Enabled = False Then
                    ' The third button, Cancel, is the default, so pressing Enter keeps the form
                    ' open.
                    Select Case MsgBox(Me.Text + " não salvo." + Chr(13) + "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.YesNoCancel, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            ' If the save fails, e.Cancel keeps the form open so the data is not
                            ' lost.
                            If Gravar() = True Then
                                ' Forms are disposed explicitly only when the close comes through
                                ' the MDI-parent path.
                                If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                            Else
                                e.Cancel = True
                            End If
                            Exit Sub
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                            Exit Sub

                    End Select
                Else
                    If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                End If
                Exit Sub
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNovo.Click
        Call Novo(True)
    End Sub

    Private Sub btnSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalvar.Click
        Call Gravar()
    End Sub

    Private Sub btnEditar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditar.Click
        Call Alterar()
    End Sub

    Private Sub btnExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcluir.Click
        Call Excluir()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Call Cancelar()
    End Sub

    Private Sub btnInformacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInformacao.Click
        Call Informacao_Tabelas(Me, "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_REBOCADOR", "")
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Close() ' Fecha o Formulario
    End Sub

    Private Sub btnRebocador_Click(sender As Object, e As EventArgs) Handles btnRebocador.Click
        'chama o form de pesquisa
        frmPraticagemRebocadores.ChamarFormularioPesquisa()
        ' The lookup form reports its result through the global SelecionouRegistroPesquisa flag;
        ' it is reset here so the next lookup does not read a stale selection.
        If SelecionouRegistroPesquisa Then
            SelecionouRegistroPesquisa = False
            ' When the selected code resolves to a tugboat name, any earlier error marker on
            ' txtRebocador is cleared.
            If BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_PRATICAGEM_REBOCADOR", lblRebocador, txtRebocador, "DS_PRATICAGEM_REBOCADOR", "CD_PRATICAGEM_REBOCADOR", "", True, False) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txtRebocador, "", ErrorIconAlignment.MiddleLeft)
            End If

        End If
    End Sub

    Private Sub dgvDetalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgvDetalhamento.DoubleClick
        ' Ignored on an empty grid; otherwise the clicked row's CD_ITEM is loaded through
        ' Localizar.
        If dgvDetalhamento.RowCount > 0 Then
            Localizar(dgvDetalhamento.CurrentRow.Cells("CD_ITEM").Value)
        End If
    End Sub

    ''' <summary>
    ''' Clicking the lookup button sends TAB so focus moves to the next control.
    ''' </summary>
    Private Sub TirarFocoBotaoPesquisa_GotFocus(sender As Object, e As EventArgs) Handles btnRebocador.MouseClick
        ' Para não deixar o botão de pesquisa ganhar foco e focar no próximo controle.
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        'Se existir o histórico - OK. Senão não.
        If codigoIdAtual <> 0 Then
            frm_Nome = "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_REBOCADOR"
            Codigo_Pesquisado = codigoIdAtual
            ' Chama Formulario de Pesquisa de Log_Alterações
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub lbkDescricaoPraticante_Click(sender As Object, e As EventArgs) Handles lbkDescricaoRebocador.Click
        'Ok, chama o formulário de detalhamento
        Call CentraMDIFilho_Modal(frmPraticagemRebocadores)
    End Sub

    Private Sub txtObservacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txtObservacao.KeyDown
        ' Pressing Enter in the last field saves, and Gravar applies its usual guards.
        If e.KeyCode = Keys.Enter Then
            Gravar()
        End If
    End Sub

    Private Sub txtRebocador_Validating(sender As Object, e As System.EventArgs) Handles txtRebocador.Validating
        'validar se o rebocador informado já esta cadastrado para essa manobra
        If dgvDetalhamento.Rows.Cast(Of DataGridViewRow)().SelectMany(Function(row) row.Cells.Cast(Of DataGridViewCell)(), Function(row, cell) cell).Where(Function(cell) cell.OwningColumn.Name = "CD_PRATICAGEM_REBOCADOR" AndAlso CStr(cell.FormattedValue) = txtRebocador.Text).ToArray().Length > 0 And txtItem.Text = "" Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txtRebocador, $"O rebocador de código {txtRebocador.Text} já esta cadastrado para este serviço ou não existe", ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If
        ' When the code resolves to a name, the error is cleared; this also clears an earlier
        ' duplicate error after the code is corrected.
        If BuscaNomePesquisaSecundaria(txtRebocador.Text, "TBL_PRATICAGEM_REBOCADOR", lblRebocador, txtRebocador, "DS_PRATICAGEM_REBOCADOR", "CD_PRATICAGEM_REBOCADOR", "", True, False) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txtRebocador, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub CamposNumerico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtRebocador.KeyPress
        ' Each keystroke is passed through Numeros, so only digit input reaches the tugboat code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub bar_Menu_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown

        ' Escape on the toolbar runs the closing logic with MdiFormClosing as the reason, so the
        ' form is disposed after "No" or after a successful "Yes". After "Cancel", or when Salvar
        ' is disabled, nothing happens.
        If e.KeyCode = Keys.Escape Then
            Dim fce As New FormClosingEventArgs(CloseReason.MdiFormClosing, True)
            Call Evento_FormClosing(Me, fce)
        End If
    End Sub

#End Region

#Region " Métodos "

    Private Sub CarregarIconeBotoes()
        ' Icons are taken by fixed index from the main form's shared image list.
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
    ''' Loads one tugboat row by order, maneuver item and item into the form's tagged controls, then
    ''' switches to located mode. If the row is not found, it clears the form and goes to add mode.
    ''' </summary>
    Private Sub Localizar(codigoItem As String)
        'já carrega os campos do rebocador também
        Dim sComandoLocalizar As String = String.Format("select TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_REBOCADOR.*, DS_PRATICAGEM_REBOCADOR
                        from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_REBOCADOR
                        join TBL_PRATICAGEM_REBOCADOR on TBL_PRATICAGEM_REBOCADOR.CD_PRATICAGEM_REBOCADOR = TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_REBOCADOR.CD_PRATICAGEM_REBOCADOR
                        where CD_ORDEM = {0} and CD_ITEM_ORDEM = {1} and CD_ITEM = {2}", txtLancamento.Text, txtItemOrdem.Text, codigoItem)
        If LocalizarDadosPorTag(Me.Controls, "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_REBOCADOR", sComandoLocalizar) Then

            ' Se o registro for criado antes da inclusão desse formulário, é melhor pesquisar novamente e caso não encontre o registro no banco de dados => erro lançado ao entrar nesse formulário
            Dim codigoIdLocalizado As Integer = retornarValorConsulta(Of Integer)($"Select CD_ID from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_REBOCADOR where CD_ORDEM = {txtLancamento.Text} and CD_ITEM_ORDEM = {txtItemOrdem.Text} and CD_ITEM = {codigoItem}", 0, False)
            ' Loading a different record drops the old baseline so its values are not compared
            ' against this one.
            If codigoIdLocalizado <> codigoIdAtual Then Vetor_Dados_Anterior = New String(0) {}
            codigoIdAtual = codigoIdLocalizado
            Call ControlarBotoes(LOCALIZAR_REGISTRO)
        Else
            ' Row not found: focus and clear the tugboat code, then start a new entry. Novo(True)
            ' may first ask to save unsaved input.
            If txtRebocador.Enabled = True Then
                txtRebocador.Focus()

            End If
            txtRebocador.Text = ""
            Call Novo(True)
            Exit Sub
        End If

        ' The toolbar gets focus only if this form is the active MDI child, so a background form
        ' does not take focus.
        If frm_Principal.ActiveMdiChild Is Me Then
            bar_Menu.Focus()
        End If

    End Sub

    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As Keys, Shift As Boolean)
        Dim ObjForm As Form
        ObjForm = Me

        ' Combinations with Shift are ignored. The Cd_* values are shortcut keys defined
        ' elsewhere, and F5 opens the lookup for the focused field.
        If Shift = False Then

            Select Case KeyCode
                Case Cd_Cancelar
                    Call Cancelar()
                Case Cd_Editar
                    Call Alterar()
                Case Cd_Excluir
                    Call Excluir()
                Case Cd_InfoTab
                    Call Informacao_Tabelas(ObjForm, "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_REBOCADOR", "")
                Case Cd_Novo
                    Call Novo(True)
                Case Cd_Sair
                    Close()
                Case Cd_Salvar
                    Call Gravar()
                Case Keys.F5
                    ChamarPesquisasSecundariosDigitacao()
            End Select

        End If
    End Sub

    ''' <summary>
    ''' Returns False without saving if Salvar is disabled, validation fails or the order is billed.
    ''' </summary>
    Private Function Gravar() As Boolean

        If btnSalvar.Enabled = False Then Exit Function
        If ValidarDadosInformados = False Then Exit Function
        If ordemFaturada Then Exit Function
        If txtItem.Text = "" Then
            ' A new item gets the highest existing CD_ITEM for this order and maneuver plus one.
            ' Example: items 1, 2 and 4 give 5. With no rows, the default "0" gives 1.
            txtItem.Text = Funcoes.ToInteger(retornarValorConsulta(Of String)($"select max(cd_item) from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_REBOCADOR where CD_ORDEM = {txtLancamento.Text} and CD_ITEM_ORDEM = {txtItemOrdem.Text}", "0", False), 0) + 1
        End If
        ' This filter identifies the row written by GravarDadosPorTagFiltro, with txtItem already
        ' set above.
        Dim filtro As String = $"CD_ITEM_ORDEM = {txtItemOrdem.Text} and CD_ORDEM = {txtLancamento.Text} and CD_ITEM = {txtItem.Text}"
        If GravarDadosPorTagFiltro(Me.Controls, "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_REBOCADOR", filtro, "") Then
            estado = "NORMAL"
            ' Bloqueia Campos, Alimenta os Campos e Desabilita Botões
            Call ControlarBotoes(LOCALIZAR_REGISTRO)

            ' Sempre após adicionar um registro, chama os dados para a grid proquisar os novos dados salvos 
            Call PesquisarDadosGrid()
            ' Success is reported only after the grid has been refreshed with the saved row.
            Gravar = True
        Else
            ' Grava Falso porque o procedimento gravar Dados não deu certo
            Gravar = False
        End If
    End Function

    Private Sub Alterar()

        ' Editing requires Editar to be enabled (located mode) and the order to be unbilled.
        If btnEditar.Enabled = True And ordemFaturada = False Then

            estado = "EDITANDO"

            'Ativar Campos
            Call ControlarBotoes(ALTERAR_REGISTRO)
            txtRebocador.Focus()

        End If

    End Sub


    Private Sub Excluir()

        ' Deletes only when Excluir is enabled and an item number exists. Otherwise, for example a
        ' new unsaved row or located mode, the user is asked whether to cancel the entry instead.
        If btnExcluir.Enabled = True And IsNumeric(txtItem.Text) Then

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."

            'Levanta a bandeira de excluindo;para que nas mudanças de foco aconteça
            'sem alarde. A bandeira muda o fluxo do código na verificação do Error Provider
            estado = "EXCLUINDO"

            ' Lets the status text repaint before the modal confirmation appears.
            Application.DoEvents()

            ' Any answer except No confirms; No is the default button.
            If MsgBox("Confirma Exclusão do item " & txtItem.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) <> MsgBoxResult.No Then

                Call Loading_Inicia(False)

                Try

                    ' Deleta o Registro
                    Deleta_Dados("TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_REBOCADOR", $"CD_ORDEM = {txtLancamento.Text} and CD_ITEM_ORDEM = {txtItemOrdem.Text} and CD_ITEM = {txtItem.Text}")
                Catch ex As Exception
                    Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
                End Try

                'Cria Novo Registro
                Call Novo(False)

                ' Sempre após excluir um registro atualiza a dataGriview
                Call PesquisarDadosGrid()
            End If
        Else
            ' Cancela a Opção de Incluir ou Editar
            If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) <> MsgBoxResult.No Then
                Call Novo(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when no control on the form carries an error marker. This includes markers
    ''' set earlier by Validating, such as a duplicate tugboat.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean

        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        Application.DoEvents()

        ' The only field rule here: the tugboat code must be numeric.
        If Not IsNumeric(txtRebocador.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txtRebocador, "É necessário informar um rebocador", ErrorIconAlignment.MiddleLeft)

        frm_Principal.st_Status.Text = "Pronto."

        ' Se não houver erro a função retorna verdadeiro, se houver não salva, atenção para 'acertar' o teste lá em baixo
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            ValidarDadosInformados = False
        Else
            ValidarDadosInformados = True
        End If

    End Function

    Private Sub Novo(validarRegistro As Boolean)
        ' Billed orders never enter add mode.
        If ordemFaturada Then Exit Sub
        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        estado = "NOVO"
        Application.DoEvents()

        'Para perguntar se o usuário quer salvar o registro atual
        If validarRegistro Then
            ' With validarRegistro set, the user is asked about unsaved input only in add or edit
            ' mode and only if a tugboat was typed. The result of Gravar is ignored and the form
            ' is cleared either way.
            If btnNovo.Enabled = False Then Exit Sub
            If btnEditar.Enabled = False And btnSalvar.Enabled = True Then
                If txtRebocador.Text <> "" Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar()
                    End If
                End If
            End If
        End If

        'Ativa Campos
        Call ControlarBotoes(ADICIONAR_REGISTRO)

        txtRebocador.Focus()

        ' Reset after ControlarBotoes so a new entry has no CD_ID and the history button does
        ' nothing.
        codigoIdAtual = 0

        frm_Principal.st_Status.Text = "Pronto."

    End Sub

    Private Sub Cancelar()

        ' A numeric item means a stored row: reloading it discards the edits. Otherwise the
        ' new-entry fields are cleared again.
        If IsNumeric(txtItem.Text) Then
            'A verificação acima serve para saber se o usuário esta Editando um registro ou Criando um Novo
            Call Localizar(txtItem.Text)
            Exit Sub
        Else
            estado = "NOVO"

            Call ControlarBotoes(ADICIONAR_REGISTRO)
        End If

    End Sub

    ''' <summary>
    ''' Central mode switch. Each command sets the toolbar buttons and the field state, and clears
    ''' error markers when it enters add or located mode.
    ''' </summary>
    Private Sub ControlarBotoes(Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."

            Application.DoEvents()

            Select Case Comando

                Case ADICIONAR_REGISTRO

                    'Habilita/Desabilita Opções da Barra de Ferramentas
                    btnCancelar.Enabled = True
                    btnEditar.Enabled = False
                    btnExcluir.Enabled = True
                    ' Novo stays disabled in add mode; Localizar re-enables it through the located
                    ' mode.
                    btnNovo.Enabled = False
                    btnSalvar.Enabled = True

                    'Inicializa Campos
                    Call InicializaCamposPorTag(pnlRebocador.Controls)

                    'Ativa Campos
                    Call AtivaCamposEdicao()


                    'Limpa Provider
                    frm_Principal.ErrorProvider.Clear()
                    Loading_Fim(False)

                ' btnNovo is left as it was, so Novo stays available while editing and will prompt
                ' to save.
                Case ALTERAR_REGISTRO

                    'Habilita/Desabilita Opções da Barra de Ferramentas
                    btnCancelar.Enabled = True
                    btnEditar.Enabled = False
                    btnExcluir.Enabled = True
                    btnSalvar.Enabled = True

                    Call SetarFocoBarMenu(Me, bar_Menu)

                    'Habilita Campos
                    Call AtivaCamposEdicao()


                ' Located mode locks the panel's fields, and only Novo and Editar stay available.
                Case LOCALIZAR_REGISTRO

                    'Desabilita Campos
                    Call DesabilitarControles(pnlRebocador.Controls, False)

                    'Habilita/Desabilita Opções de Ferramentas
                    btnCancelar.Enabled = False
                    btnEditar.Enabled = True
                    btnExcluir.Enabled = False
                    btnNovo.Enabled = True
                    btnSalvar.Enabled = False


                    Call SetarFocoBarMenu(Me, bar_Menu)

                    'Limpar Provider
                    frm_Principal.ErrorProvider.Clear()

                    ' Takes a new snapshot and writes a change history against the baseline when
                    ' one exists. Example: the first load only stores the baseline; after Alterar
                    ' and Gravar, re-entering this mode compares both snapshots under
                    ' codigoIdAtual.
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                    If Vetor_Dados_Anterior.Length > 1 Then
                        Grava_Vetor_Dados_Tela(Me, "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_REBOCADOR", codigoIdAtual, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If
                    Vetor_Dados_Anterior = Vetor_Dados_Atual
            End Select

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub AtivaCamposEdicao()
        ' Unlocks every text box in the panel except txtItem, because Gravar generates the item
        ' number.
        For Each campotxt As TextBox In pnlRebocador.Controls.OfType(Of TextBox)()
            campotxt.Enabled = True
        Next
        txtItem.Enabled = False

        btnRebocador.Enabled = True

    End Sub

    Private Sub LiberarRecursos()
        ' Closes the permissions recordset only if it is still open, then hands the form to
        ' Libera_Form.
        If _tbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then
            _tbPermissoes.Close()
        End If

        _tbPermissoes = Nothing
        Call Libera_Form(Me)
    End Sub

#End Region

#Region " Alimenta DataGriview "

    ''' <summary>
    ''' Reloads the grid with every tugboat for the current order and maneuver, and updates the row
    ''' count. Returns False when there are no rows or on error.
    ''' </summary>
    Private Function PesquisarDadosGrid() As Boolean

        Dim dtsDados As New DataSet
        Dim bdsDados As New BindingSource
        Dim SQL As String

        Try

            'Cria Instrução SQL
            SQL = $"select CD_ITEM,TBL_PRATICAGEM_REBOCADOR.CD_PRATICAGEM_REBOCADOR, DS_PRATICAGEM_REBOCADOR,DS_OBSERVACAO
                                          from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_REBOCADOR
                                          join TBL_PRATICAGEM_REBOCADOR on TBL_PRATICAGEM_REBOCADOR.CD_PRATICAGEM_REBOCADOR = TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_REBOCADOR.CD_PRATICAGEM_REBOCADOR
                                          WHERE CD_ORDEM = {txtLancamento.Text} and CD_ITEM_ORDEM = {txtItemOrdem.Text}"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

            Application.DoEvents()

            ' Fills dtsDados under the table name that the BindingSource below uses as DataMember.
            Call Set_Data_Pesquisa(SQL, dtsDados, "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_REBOCADOR", 0)

            bdsDados = New BindingSource With {
                    .DataSource = dtsDados,
                    .DataMember = "TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS_REBOCADOR"
                }

            'Faz a leitura do arquivo de configuração e ordena os dados
            Call Ordenar_Dados_Configuracao_Usuario(bdsDados)

            dgvDetalhamento.DataSource = bdsDados

            frm_Principal.st_Status.Text = "Pronto."

            ' With no rows the total is set to 0 and False is returned. After an exception the
            ' total keeps its old value.
            If bdsDados.Count = 0 Then
                txtTotalQuantidade.Text = 0
                Return False
            End If

            'Totais - ok, agora de acordo com o total de itens
            txtTotalQuantidade.Text = bdsDados.Count


            'Aqui sim está tudo ok, e pode retornar true
            Return True

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Called on F5; it runs the lookup only when the tugboat field has focus.
    ''' </summary>
    Public Sub ChamarPesquisasSecundariosDigitacao()
        If txtRebocador.Focused Then btnRebocador.PerformClick()
    End Sub

#End Region


End Class
