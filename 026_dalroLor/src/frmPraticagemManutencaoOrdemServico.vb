' Edits the service items of one maintenance order in a form that runs as a child of
' frm_Principal. The constructor loads the order header by its code and fills the labels beside
' txtLancha and txtPlano. It then fills the grid with the order's service rows and puts the form
' in browse mode. Double-clicking a row loads that item through Localizar, Alterar unlocks the
' editable fields, and Gravar validates and writes them back before refreshing the grid.
' ControlarBotoes switches between browse and edit modes and, on each switch to browse mode, logs
' changes by comparing screen snapshots. The permission recordset, the finalized flag and the two
' snapshot arrays are shared by these methods.
Imports System.ComponentModel


Public Class frmPraticagemManutencaoOrdemServico

    ''' <summary>
    ''' Filled by Get_Permissao_Usuario in the constructor; its X_ flags gate the edit controls, the
    ''' save prompt on closing and button states, and LiberarRecursos closes it when the form
    ''' closes.
    ''' </summary>
    Dim _tbPermissoes As ADODB.Recordset
    ''' <summary>
    ''' Set to "EDITANDO" by Alterar, "NORMAL" after a successful Gravar and "NOVO" by Cancelar when
    ''' no item is loaded.
    ''' </summary>
    Private estado As String
    ''' <summary>
    ''' When True, ControlarBotoes returns at once and Alterar does nothing, so the item fields stay
    ''' locked; it is also passed to both detail forms.
    ''' </summary>
    Dim ordemFinalizada As Boolean = False
    Dim Vetor_Dados_Atual(0) As String 'Só para Controlar Alterações
    ''' <summary>
    ''' Starts with a single element, so the first browse-mode pass in ControlarBotoes only stores a
    ''' baseline and writes no change log.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Mode codes for ControlarBotoes: ALTERAR_REGISTRO unlocks the edit fields, LOCALIZAR_REGISTRO
    ''' locks them and logs changes.
    ''' </summary>
    Private Const ADICIONAR_REGISTRO As Byte = 1
    Private Const ALTERAR_REGISTRO As Byte = 2
    Private Const LOCALIZAR_REGISTRO As Byte = 3

    ''' <summary>
    ''' codigoOrdem selects the header row to load; the ordemFinalizada argument is copied to the
    ''' field only at the end of the Try block.
    ''' </summary>
    Public Sub New(codigoOrdem As Integer, ordemFinalizada As Boolean)

        InitializeComponent()

        Me.ShowInTaskbar = False
        Me.MinimizeBox = False
        Me.WindowState = FormWindowState.Maximized
        Me.AutoScroll = True
        Me.KeyPreview = True

        Dim GerenciadorTabOrder As New nMivorio.TabOrder.TabOrderManager(Me)
        Try
            GerenciadorTabOrder.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            ' Must run before anything reads _tbPermissoes, which includes the access check below
            ' and every ControlarBotoes call.
            Call Get_Permissao_Usuario(_tbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Configuracoes_Formulario(Me)

            'Agora Carrega Todos Ícones da Barra de Menu
            Call CarregarIconeBotoes()

            lblServico.Text = ""

            ' When this condition holds, the constructor returns with the header and grid left
            ' unloaded.
            If Not _tbPermissoes.Fields("X_ACESSO").Value And Variaveis.Codigo_Usuario Then
                Exit Sub
            End If

            ' Fills the header group's tagged controls from the order row with this CD_ORDEM; only
            ' on success are the lancha and plano descriptions looked up from the codes now shown
            ' in txtLancha and txtPlano.
            If LocalizarDadosPorTag(Me.gpxCabecalho.Controls, "TBL_PRATICAGEM_MANUTENCAO_ORDEM", "CD_ORDEM", CStr(codigoOrdem)) Then
                BuscaNomePesquisaSecundaria(txtLancha.Text, "TBL_PRATICAGEM_LANCHA", lblLancha, txtLancha, "DS_PRATICAGEM_LANCHA", "CD_PRATICAGEM_LANCHA", "", True, False)
                BuscaNomePesquisaSecundaria(txtPlano.Text, "TBL_PRATICAGEM_PLANO_MANUTENCAO", lblPlano, txtPlano, "DS_PRATICAGEM_PLANO_MANUTENCAO", "CD_PRATICAGEM_PLANO_MANUTENCAO", "", True, False)
            Else
                Me.Close()
            End If

            ' The grid query takes the order code from txtLancamento.Text, so it runs after the
            ' header load.
            Call PesquisarDadosGrid()
            Call ControlarBotoes(LOCALIZAR_REGISTRO)

            ' Assigned after the ControlarBotoes call above, so that first call runs the full
            ' browse-mode setup, including the baseline snapshot, even for a finalized order.
            Me.ordemFinalizada = ordemFinalizada

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub frmPraticagemPlanoManutencaoServicos_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' KeyPreview, set in the constructor, lets the form see these keys before the focused
        ' control does.
        Call ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmPraticagemPlanoManutencaoServicos_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Call Enter_Tab(Me, e)
    End Sub

    Private Sub frmPraticagemPlanoManutencaoServicos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Call LiberarRecursos()
    End Sub

    ''' <summary>
    ''' The prompt only appears when X_Alterar allows editing and the form is in edit mode; Cancel,
    ''' or a failed Gravar, keeps the form open, and when the MDI parent is closing the form
    ''' disposes itself.
    ''' </summary>
    Private Sub Evento_FormClosing(sender As System.Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            'Grava automaticamente, caso tenha sido alterado e não foi salva
            If _tbPermissoes.Fields("X_Alterar").Value = True Then
                ' A disabled btnEditar marks edit mode, entered through
                ' ControlarBotoes(ALTERAR_REGISTRO).
                If Me.btnEditar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?",
                                       vbQuestion + vbDefaultButton3 + vbAbortRetryIgnore + vbOKCancel,
                                        My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            If Gravar() = True Then
                                If e.CloseReason = CloseReason.MdiFormClosing Then
                                    Me.Dispose()
                                End If
                            Else
                                e.Cancel = True
                            End If
                        Case vbNo
                            ' Discarding the edit clears the main form's shared ErrorProvider so
                            ' no validation marks remain after this form goes.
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

        Catch exce As Exception
            Call Trata_Erros(exce.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btnSalvar_Click(sender As System.Object, e As System.EventArgs) Handles btnSalvar.Click
        Call Gravar()
    End Sub

    Private Sub btnEditar_Click(sender As System.Object, e As System.EventArgs) Handles btnEditar.Click
        Call Alterar()
    End Sub

    Private Sub btnCancelar_Click(sender As System.Object, e As System.EventArgs) Handles btnCancelar.Click
        Call Cancelar()
    End Sub

    Private Sub btnInformacao_Click(sender As System.Object, e As System.EventArgs) Handles btnInformacao.Click
        Call Informacao_Tabelas(Me, "TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO", "")
    End Sub

    Private Sub btnSair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    Private Sub dgvDetalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgvDetalhamento.DoubleClick
        ' The RowCount check keeps CurrentRow from being read on an empty grid; the item code
        ' comes from the CD_ITEM column bound by PesquisarDadosGrid.
        If dgvDetalhamento.RowCount > 0 Then
            Call Localizar(dgvDetalhamento.CurrentRow.Cells("CD_ITEM").Value)
        End If
    End Sub

    Private Sub btnDetalhamentoProdutosUtilizados_Click(sender As Object, e As EventArgs) Handles btnDetalhamentoProdutosUtilizados.Click
        ' The detail form needs a saved item: it is refused while Save is enabled (edits pending)
        ' or when txtItem holds no numeric code; the order code, item code and finalized flag are
        ' passed on.
        If btnSalvar.Enabled = True OrElse Not IsNumeric(txtItem.Text) Then
            MsgBox("Salve ou selecione o serviço para acessar o detalhamento", vbOKOnly + vbExclamation, My.Application.Info.Title)
        Else
            Call Centra_Detalhamento(New frmPraticagemManutencaoOrdemProduto(txtLancamento.Text, txtItem.Text, ordemFinalizada), 0)
        End If
    End Sub

    Private Sub btnDetalhamentoFuncionario_Click(sender As Object, e As EventArgs) Handles btnDetalhamentoFuncionario.Click
        If btnSalvar.Enabled = True OrElse Not IsNumeric(txtItem.Text) Then
            MsgBox("Salve ou selecione o serviço para acessar o detalhamento", vbOKOnly + vbExclamation, My.Application.Info.Title)
        Else
            Call Centra_Detalhamento(New frmPraticagemManutencaoOrdemFuncionario(txtLancamento.Text, txtItem.Text, ordemFinalizada), 0)
        End If
    End Sub

    Private Sub txtObs_KeyDown(sender As Object, e As KeyEventArgs) Handles txtObservacao.KeyDown
        ' Enter in the observation box saves, but Gravar returns at once unless the form is in
        ' edit mode.
        If e.KeyCode = Keys.Return Then
            Call Gravar()
        End If
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As System.Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click

        ' The log search form is driven by the globals frm_Nome and Codigo_Pesquisado, which are
        ' set only when a numeric item code is loaded.
        If IsNumeric(txtItem.Text) Then
            frm_Nome = "TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO"
            Codigo_Pesquisado = txtItem.Text
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

    Private Sub CamposNumericoFlutuantes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValorUnitario.KeyPress, txtQuantidade.KeyPress
        ' NumerosD gets the typed character code and the field's current text and returns the
        ' character to keep, which replaces the keystroke.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Runs when either field loses focus: the field is normalised first, then the total is
    ''' recomputed so txtValorTotal follows every edit.
    ''' </summary>
    Private Sub CamposNumericosFlutuantes_Validating(sender As Object, e As CancelEventArgs) Handles txtValorUnitario.Validating, txtQuantidade.Validating
        Dim MeuCampo As TextBox
        MeuCampo = DirectCast(sender, TextBox)
        Call ValidarCampoNumericoFlutuante(MeuCampo)
        Call CalcularTotal()
    End Sub
    Private Sub CarregarIconeBotoes()
        ' The indices select images from the main form's shared image list, which is also attached
        ' to bar_Menu.
        btnAjuda.Image = frm_Principal.img_Menus.Images(7)
        btnCancelar.Image = frm_Principal.img_Menus.Images(6)
        btnEditar.Image = frm_Principal.img_Menus.Images(1)
        btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        bar_Menu.ImageList = frm_Principal.img_Menus
        btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        btnSalvar.Image = frm_Principal.img_Menus.Images(5)
        btnDetalhamento.Image = frm_Principal.img_Menus.Images(10)
        btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
    End Sub

    ''' <summary>
    ''' Loads one service row, joined to its material description, for the order in txtLancamento
    ''' and the given item code; success switches to browse mode (logging changes against the last
    ''' snapshot), failure clears txtServico and returns without focusing the menu.
    ''' </summary>
    Private Sub Localizar(codigoItem As String)

        Dim strCodultimo As String = String.Format(" SELECT TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO.*,DS_MATERIAL
                         FROM TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO
                         INNER JOIN TBL_MATERIAIS on TBL_MATERIAIS.CD_MATERIAL = TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO.CD_MATERIAL
                         WHERE CD_ORDEM = {0} and CD_ITEM = {1}", txtLancamento.Text, codigoItem)

        If LocalizarDadosPorTag(Me.Controls, "TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO", strCodultimo) Then
            Call ControlarBotoes(LOCALIZAR_REGISTRO)
        Else
            If txtServico.Enabled Then
                txtServico.Focus()
            End If
            txtServico.Text = ""
            Exit Sub
        End If

        'Evitar que dê erro quando fecha a janela ao voltar para a tela principal
        If frm_Principal.ActiveMdiChild Is Me Then
            Call bar_Menu.Focus()
        End If

    End Sub
    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As Keys, Shift As Boolean)
        ' Shortcut codes come from Variaveis; any key pressed with Shift is ignored.
        If Shift = False Then
            Select Case KeyCode
                Case Variaveis.Cd_Cancelar
                    Call Cancelar()
                Case Variaveis.Cd_Editar
                    Call Alterar()
                Case Variaveis.Cd_InfoTab
                    Call Informacao_Tabelas(Me, "TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO", "")
                Case Variaveis.Cd_Sair
                    Me.Close()
                Case Variaveis.Cd_Salvar
                    Call Gravar()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Saves only in edit mode and after validation; the row is matched on CD_ITEM and CD_ORDEM,
    ''' then browse mode logs the changes and the grid and totals are reloaded.
    ''' </summary>
    Private Function Gravar() As Boolean

        If Me.btnSalvar.Enabled = False Then
            Return False
        End If

        If ValidarDadosInformados() = False Then
            Return False
        End If

        If GravarDadosPorTagFiltro(Me.Controls, "TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO", String.Format("CD_ITEM = {0} and CD_ORDEM = {1}", txtItem.Text, txtLancamento.Text), "") Then
            estado = "NORMAL"
            Call ControlarBotoes(LOCALIZAR_REGISTRO)
            Call PesquisarDadosGrid()
            Return True
        End If
    End Function

    Private Sub Alterar()
        ' Editing needs an enabled Edit button and an order that is not finalized; focus lands on
        ' txtServico after ControlarBotoes has moved it to the menu bar.
        If Me.btnEditar.Enabled = True And ordemFinalizada = False Then
            estado = "EDITANDO"
            Call ControlarBotoes(ALTERAR_REGISTRO)
            txtServico.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Empty quantity or unit value get an error mark, but the result comes from
    ''' Verifica_ErrorProvider over the whole form, not from these two checks alone.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean

        With frm_Principal
            .st_Status.Text = "Aguarde... Validando Dados Informados."
            ' DoEvents lets the status text repaint before the checks run.
            System.Windows.Forms.Application.DoEvents()

            'Validações de Dados
            If txtQuantidade.Text = "" Then Call Provider_Erro(.ErrorProvider, txtQuantidade, "É necessário informar a quantidade.", ErrorIconAlignment.MiddleLeft)

            If txtValorUnitario.Text = "" Then Call Provider_Erro(.ErrorProvider, txtValorUnitario, "É necessário informar o valor unitário.", ErrorIconAlignment.MiddleLeft)

            .st_Status.Text = "Pronto."

            If Funcoes.Verifica_ErrorProvider(Me, .ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbOKOnly + vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(.ErrorProvider, Me)
                Return False
            Else
                Return True
            End If

        End With
    End Function

    Private Sub Cancelar()

        ' With a loaded item, reloading it from the database discards the edits and returns to
        ' browse mode; otherwise browse mode is set directly.
        If IsNumeric(txtItem.Text) Then
            Localizar(txtItem.Text)
        Else
            estado = "NOVO"
            Call ControlarBotoes(LOCALIZAR_REGISTRO)
        End If
    End Sub
    ''' <summary>
    ''' Returns immediately for a finalized order, leaving every button and field as it was.
    ''' </summary>
    Private Sub ControlarBotoes(Comando As Byte)
        'Setar os Botões

        If ordemFinalizada Then Return

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            ' Without any of the include, delete or alter permissions, every mode except editing
            ' locks the item panel and disables Save, Edit and Cancel.
            If Comando <> ALTERAR_REGISTRO AndAlso
               Not _tbPermissoes.Fields("X_INCLUIR").Value AndAlso
               Not _tbPermissoes.Fields("X_EXCLUIR").Value AndAlso
               Not _tbPermissoes.Fields("X_ALTERAR").Value Then
                Me.btnSalvar.Enabled = False
                Me.btnEditar.Enabled = False
                Call DesabilitarControles(pnlitem.Controls, False)
                btnCancelar.Enabled = False
                frm_Principal.st_Status.Text = "Pronto."
                Exit Sub
            End If

            Select Case Comando
                Case ALTERAR_REGISTRO
                    ' Edit mode needs X_ALTERAR and unlocks only quantity, unit value and
                    ' observation.
                    If _tbPermissoes.Fields("X_ALTERAR").Value Then
                        btnCancelar.Enabled = True
                        btnEditar.Enabled = False
                        btnSalvar.Enabled = True
                        txtQuantidade.Enabled = True
                        txtValorUnitario.Enabled = True
                        txtObservacao.Enabled = True

                        Call SetarFocoBarMenu(Me, bar_Menu)
                    End If

                Case LOCALIZAR_REGISTRO
                    ' Browse mode locks every control in the item panel and leaves Edit as the
                    ' only enabled action.
                    Call DesabilitarControles(pnlitem.Controls, False)
                    btnCancelar.Enabled = False
                    btnEditar.Enabled = True
                    btnSalvar.Enabled = False

                    'Limpar Error Provider
                    frm_Principal.ErrorProvider.Clear()

                    'GRAVAR ALTERAÇÕES
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                    ' Example: on the constructor's call the previous array still has length 1, so
                    ' nothing is logged; on later calls the new snapshot is compared with the
                    ' previous one and written against txtItem's code.
                    If Vetor_Dados_Anterior.Length > 1 Then
                        Grava_Vetor_Dados_Tela(Me, "TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO", txtItem.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If
                    ' The current snapshot becomes the baseline for the next browse-mode pass.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual

                    Call SetarFocoBarMenu(Me, bar_Menu)
            End Select
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub LiberarRecursos()
        ' The recordset is closed only if still open, then released before the form itself is
        ' freed.
        If _tbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then
            _tbPermissoes.Close()
        End If

        _tbPermissoes = Nothing
        Call Libera_Form(Me)
    End Sub

    ''' <summary>
    ''' Loads every service row of the order into a DataSet, binds it through a BindingSource sorted
    ''' by the user's saved settings, and returns True only when rows exist; an exception is
    ''' reported and the function returns False.
    ''' </summary>
    Private Function PesquisarDadosGrid() As Boolean

        Try
            Dim strSql As String

            strSql = String.Format("SELECT CD_ITEM, TBL_MATERIAIS.CD_MATERIAL, DS_MATERIAL, VL_UNITARIO, VL_TOTAL , VL_QUANTIDADE
                                          FROM TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO
                                          INNER JOIN TBL_MATERIAIS on TBL_MATERIAIS.CD_MATERIAL = TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO.CD_MATERIAL
                                          WHERE CD_ORDEM = {0}", txtLancamento.Text)

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            Dim dst As New DataSet
            Dim bds As New BindingSource

            Call Set_Data_Pesquisa(strSql, dst, "TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO", 0)

            bds = New BindingSource With {
            .DataSource = dst,
            .DataMember = "TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO"
            }

            Ordenar_Dados_Configuracao_Usuario(bds)

            Me.dgvDetalhamento.DataSource = bds

            frm_Principal.st_Status.Text = "Pronto."

            ' With no rows, txtQuantidadeItens and txtTotalServicos keep whatever they showed
            ' before.
            If bds.Count = 0 Then
                Return False
            Else
                txtQuantidadeItens.Text = bds.Count

                ' The sum is read from the database with "0,00" passed as the default; a result
                ' such as 150.5 is shown as 150,5.
                txtTotalServicos.Text = retornarValorConsulta(Of String)(String.Format("select SUM(VL_TOTAL) from TBL_PRATICAGEM_MANUTENCAO_ORDEM_SERVICO where CD_ORDEM = {0}", txtLancamento.Text), "0,00", False).Replace(".", ",")
                Return True
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function

    Sub CalcularTotal()
        ' Either field empty gives "0,00"; unparsable text is read with Decimal.Zero as the
        ' fallback.
        If txtValorUnitario.Text = "" Or txtQuantidade.Text = "" Then
            txtValorTotal.Text = "0,00"
        Else
            ' The quantity and the unit value are both taken as Decimals. The decimal
            ' point is then shown as a comma, e.g. 12.50 × 3 = 37.50 is displayed as 37,50.
            txtValorTotal.Text = (Funcoes.ToDecimal(txtValorUnitario.Text, Decimal.Zero) * Funcoes.ToDecimal(txtQuantidade.Text, Decimal.Zero)).ToString.Replace(".", ",")
        End If
    End Sub

    Private Sub bar_Menu_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape on the menu bar runs the closing logic directly with MdiFormClosing as the
            ' reason, so the save prompt and the Dispose path run without calling Close.
            Call Evento_FormClosing(Me, New System.Windows.Forms.FormClosingEventArgs(CloseReason.MdiFormClosing, True))
        End If
    End Sub
End Class
