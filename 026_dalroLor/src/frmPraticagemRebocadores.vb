' Keeps the records of table TBL_PRATICAGEM_REBOCADOR in a form that can add, load, edit, delete
' and search them. The form's whole control collection goes to FuncoesPraticagem helpers, which
' fill, save and clear the fields. ControlarBotoes switches the form between add, edit and view
' modes, limited by the user's include, delete and alter permissions. Toolbar buttons and shortcut
' keys reach the same Novo, Gravar, Alterar, Excluir, Cancelar and Pesquisar methods. Searches
' return the chosen code through the shared Codigo_Pesquisado and SelecionouRegistroPesquisa
' values. codigoAtual and the two screen snapshots track the record last loaded or saved.
Imports System.ComponentModel
Imports Mivorio.Empresarial.Negocios
Public Class frmPraticagemRebocadores

#Region "Declaração de Variáveis"

    ''' <summary>
    ''' Permission recordset for this form; its X_INCLUIR, X_EXCLUIR and X_ALTERAR fields decide
    ''' which buttons and fields ControlarBotoes enables and whether closing asks to save.
    ''' </summary>
    Private _tbPermissoes As ADODB.Recordset
    ''' <summary>
    ''' Code of the record last loaded or saved, reset to 0 by Novo; declared without a type, so it
    ''' holds either the integer 0 or the text copied from txtCodigo.
    ''' </summary>
    Dim codigoAtual = 0
    ''' <summary>
    ''' Screen snapshot taken by Carrega_Vetor_Dados_Tela each time the form enters view mode.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Snapshot from the previous view mode entry; it starts with a single element, so the length
    ''' check in ControlarBotoes skips Grava_Vetor_Dados_Tela until a real snapshot has been stored.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String

    ' Constantes das Operações
    Const ADICIONAR_REGISTRO As Byte = 1
    ''' <summary>
    ''' Byte codes passed to ControlarBotoes to pick the mode: add clears the fields, alter unlocks
    ''' them, locate locks them and takes a snapshot.
    ''' </summary>
    Const ALTERAR_REGISTRO As Byte = 2
    Const LOCALIZAR_REGISTRO As Byte = 3

#End Region

#Region "Eventos Do Formulário"

    ''' <summary>
    ''' Permissions must be loaded before Novo(False), because Novo calls ControlarBotoes, which
    ''' reads _tbPermissoes; any failure in this sequence is only reported, leaving the form open in
    ''' whatever state was reached.
    ''' </summary>
    Private Sub frmPraticagemRebocadores_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim TabOrderMgr As nMivorio.TabOrder.TabOrderManager = New nMivorio.TabOrder.TabOrderManager(Me)
        Try
            TabOrderMgr.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)
            Call Get_Permissao_Usuario(_tbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Configuracoes_Formulario(Me)
            CarregarIconeBotoes()
            Novo(False)
        Catch ex As Exception
            Call Trata_Erros(String.Format("{0}{1}" +
                                           "Natureza Do Evento: {2}",
                                           ex.Message, vbNewLine,
                                           System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Each key goes to ExecutarAcaoTeclaAtalho with its Shift state, so shortcuts work from any
    ''' field.
    ''' </summary>
    Private Sub frmPraticagemRebocadores_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmPraticagemRebocadores_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        Call Enter_Tab(Me, e)
    End Sub

    ''' <summary>
    ''' Releases the permission recordset and the form once it has closed, whether closing came from
    ''' the Sair button, the Escape key or the MDI parent.
    ''' </summary>
    Private Sub frmPraticagemRebocadores_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        LiberarRecursos()
    End Sub

    ''' <summary>
    ''' Asks to save only for users with alter permission and only while btnEditar is disabled,
    ''' which in this form means a record is being added or edited; otherwise the form is simply
    ''' disposed when the reason is MdiFormClosing.
    ''' </summary>
    Private Sub Evento_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Dim MsgResult As MsgBoxResult
        Try
            If _tbPermissoes!X_Alterar = True Then
                If Not btnEditar.Enabled Then
                    ' AbortRetryIgnore (2) plus OkCancel (1) adds up to the YesNoCancel value 3,
                    ' so the box shows Yes, No and Cancel with Cancel as the default button; the
                    ' Select below tests those three answers.
                    MsgResult = MsgBox(Me.Text & " não salvo." & vbCr &
                                       "Salvar Registro?",
                                       (CType(MsgBoxStyle.Question +
                                              MsgBoxStyle.AbortRetryIgnore +
                                              MsgBoxStyle.OkCancel +
                                              MsgBoxStyle.DefaultButton3, MsgBoxStyle)),
                                       My.Application.Info.Title)
                    ' Yes closes only if Gravar succeeds, No drops the pending error marks and
                    ' closes, and Cancel keeps the form open; Exit Try then skips the general
                    ' dispose below, which has already been handled.
                    Select Case MsgResult
                        Case MsgBoxResult.Yes
                            If Gravar() Then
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
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                    End Select
                    Exit Try
                End If

                If e.CloseReason = CloseReason.MdiFormClosing Then
                    Me.Dispose()
                End If

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " &
                             System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub


#End Region

#Region "Eventos Dos Botões"

    'Objetivo: Adicionar Um Novo Registro.
    'Data:09/07/2013
    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        Novo(True)
    End Sub

    'Objetivo: Gravar / Salvar Registro.
    'Data:09/07/2013
    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Call Gravar()
    End Sub

    'Objetivo: Editar Um Registro.
    'Data:09/07/2013
    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        Call Alterar()
    End Sub

    'Objetivo: Excluir Um Registro.
    'Data:09/07/2013
    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        Call Excluir()
    End Sub

    'Objetivo: Cancelar Alteração / Edição / Exclusão.
    'Data:09/07/2013
    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Call Cancelar()
    End Sub

    'Objetivo: Exibir Informações da Tabela.
    'Data:09/07/2013
    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        Call Informacao_Tabelas(Me, "TBL_PRATICAGEM_REBOCADOR", "")
    End Sub

    'Objetivo: Sair.
    'Data:09/07/2013
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    'Objetivo: Pesquisar Um Registro.
    'Data:09/07/2013
    Private Sub btnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click
        Call Pesquisar()
    End Sub

    ''' <summary>
    ''' Opens the tug type search; the shared selection flag is reset right away so a later search
    ''' does not act on this choice. The chosen code is then written to txtTipo and its propulsion
    ''' description to lblTipo.
    ''' </summary>
    Private Sub btnTipo_Click(sender As Object, e As EventArgs) Handles btnTipo.Click
        frmPraticagemTipoRebocadores.ChamarFormularioPesquisa()
        If Variaveis.SelecionouRegistroPesquisa Then
            Variaveis.SelecionouRegistroPesquisa = False
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(Variaveis.Codigo_Pesquisado, "TBL_PRATICAGEM_TIPO_REBOCADOR", lblTipo, txtTipo, "DS_PROPULSAO", "CD_PRATICAGEM_TIPO_REBOCADOR")
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the type search, using the armador table and its description column for
    ''' lblArmador.
    ''' </summary>
    Private Sub btnArmador_Click(sender As Object, e As EventArgs) Handles btnArmador.Click
        frmPraticagemArmador.ChamarFormularioPesquisa()
        If Variaveis.SelecionouRegistroPesquisa Then
            Variaveis.SelecionouRegistroPesquisa = False
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(Variaveis.Codigo_Pesquisado, "TBL_PRATICAGEM_ARMADOR", lblArmador, txtArmador, "DS_PRATICAGEM_ARMADOR", "CD_PRATICAGEM_ARMADOR")
        End If
    End Sub

    ''' <summary>
    ''' Handles the MouseClick of both search buttons and queues a Tab keystroke, so focus moves off
    ''' the button once it has been clicked.
    ''' </summary>
    Private Sub TirarFocoBotaoPesquisa_GotFocus(sender As Object, e As EventArgs) Handles btnTipo.MouseClick, btnArmador.MouseClick
        SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' Only a numeric code opens the change history: the table name and code go into the shared
    ''' frm_Nome and Codigo_Pesquisado, which the log search form is handed through Centra_Pesquisa.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(txtCodigo.Text) Then
            frm_Nome = "TBL_PRATICAGEM_REBOCADOR"
            Codigo_Pesquisado = txtCodigo.Text
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If
    End Sub

#End Region

#Region "Eventos Dos Campos"

    ''' <summary>
    ''' LOA, beam, power and traction values all go through the same decimal check when focus leaves
    ''' them.
    ''' </summary>
    Private Sub CamposNumericosFlutuantes_Validating(sender As Object, e As CancelEventArgs) Handles txtLOA.Validating, txtBoca.Validating, txtPotencia.Validating, txtValorTracao.Validating
        FuncoesPraticagem.ValidarCampoNumericoFlutuante(sender)
    End Sub

    ''' <summary>
    ''' Enter in the last field saves directly; Gravar still returns without saving while btnSalvar
    ''' is disabled.
    ''' </summary>
    Private Sub txtTipoMotor_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTipoMotor.KeyDown
        If e.KeyCode = Keys.Enter Then
            Gravar()
        End If
    End Sub

    ''' <summary>
    ''' The link labels open the type and armador maintenance forms modally, so new entries can be
    ''' created without leaving this form.
    ''' </summary>
    Private Sub lbkDescricaoTipo_Click(sender As Object, e As EventArgs) Handles lbkDescricaoTipo.Click
        CentraMDIFilho_Modal(frmPraticagemTipoRebocadores)
    End Sub

    Private Sub lbkDescricaoArmador_Click(sender As Object, e As EventArgs) Handles lbkDescricaoArmador.Click
        CentraMDIFilho_Modal(frmPraticagemArmador)
    End Sub

    ''' <summary>
    ''' A lookup runs only for a non-empty code that differs from the one on screen, so tabbing
    ''' through an unchanged code does not reload the record or its snapshot.
    ''' </summary>
    Private Sub txtCodigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodigo.Validating
        If (txtCodigo.Text <> "") AndAlso (Not txtCodigo.Text = codigoAtual) Then
            Localizar(txtCodigo.Text)
        End If
    End Sub

    ''' <summary>
    ''' A typed type or armador code is looked up as soon as focus leaves the box, filling the
    ''' matching description label.
    ''' </summary>
    Private Sub txtTipo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtTipo.Validating
        FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtTipo.Text, "TBL_PRATICAGEM_TIPO_REBOCADOR", lblTipo, txtTipo, "DS_PROPULSAO", "CD_PRATICAGEM_TIPO_REBOCADOR")
    End Sub

    Private Sub txtArmador_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtArmador.Validating
        FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtArmador.Text, "TBL_PRATICAGEM_ARMADOR", lblArmador, txtArmador, "DS_PRATICAGEM_ARMADOR", "CD_PRATICAGEM_ARMADOR")
    End Sub

    ''' <summary>
    ''' The typed character is replaced by the code Numeros returns for it, so that helper decides
    ''' what the integer code boxes accept.
    ''' </summary>
    Private Sub CamposNumerico_Click(sender As Object, e As KeyPressEventArgs) Handles txtCodigo.KeyPress, txtTipo.KeyPress, txtArmador.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' NumerosD also receives the active control's text, so its decision for the decimal fields can
    ''' depend on what has already been typed.
    ''' </summary>
    Private Sub CamposNumericoFlutuantes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLOA.KeyPress, txtPotencia.KeyPress, txtValorTracao.KeyPress, txtBoca.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Escape on the menu bar calls the closing handler with reason MdiFormClosing, so the save
    ''' prompt and the Dispose calls inside it run without a real close request.
    ''' </summary>
    Private Sub bar_Menu_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown
        If (e.KeyCode = Keys.Escape) Then
            Dim Evt As New FormClosingEventArgs(CloseReason.MdiFormClosing, True)
            Evento_FormClosing(Me, Evt)
        End If
    End Sub

#End Region

#Region "METODOS"

    ''' <summary>
    ''' A non-empty name calls Provider_Erro for this box without a message, while
    ''' ValidarDadosInformados calls it with one when the name is empty.
    ''' </summary>
    Private Sub txtRebocador_Validating(sender As Object, e As CancelEventArgs) Handles txtRebocador.Validating
        If txtRebocador.Text <> "" Then
            Call Provider_Erro(frm_Principal.ErrorProvider, sender)
        End If
    End Sub

    ''' <summary>
    ''' Icons come by fixed index from the main form's shared image list, so that list must hold at
    ''' least 97 images for the history button's index 96.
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
        btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        btnSalvar.Image = frm_Principal.img_Menus.Images(5)
        btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
    End Sub

    ''' <summary>
    ''' A found code switches to view mode, records it in codigoAtual and shows the record's
    ''' registration details in the user status bar. A code not found clears the box and starts a
    ''' new record through Novo(True), which may ask to save the pending one.
    ''' </summary>
    Private Sub Localizar(codigoRebocador As String)
        If FuncoesPraticagem.LocalizarDadosPorTag(Me.Controls, "TBL_PRATICAGEM_REBOCADOR", "CD_PRATICAGEM_REBOCADOR", codigoRebocador) Then
            ControlarBotoes(LOCALIZAR_REGISTRO)
            codigoAtual = txtCodigo.Text
            FuncoesPraticagem.LocalizarDadosSobreCadastro("TBL_PRATICAGEM_REBOCADOR", stb_Usuarios, " CD_PRATICAGEM_REBOCADOR = " & Val(codigoRebocador))
        Else
            txtCodigo.Text = ""

            Dim resultadoPergunta = Novo(True)
            If resultadoPergunta Then
                ' Runs only when Novo succeeded and the code box still holds a code other than
                ' codigoAtual: codigoAtual is then located again and the form put into edit mode.
                If (txtCodigo.Text <> "") AndAlso (Not codigoAtual = txtCodigo.Text) Then Localizar(codigoAtual) : ControlarBotoes(ALTERAR_REGISTRO)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Keys with Shift held are ignored; the others are compared with the shared Cd_ key constants,
    ''' and F5 opens the search that belongs to the focused field.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As Keys, Shift As Boolean)
        If Not Shift Then
            Select Case KeyCode

                'Operação Cancelar Registro
                Case Cd_Cancelar
                    Cancelar()

                'Operação Editar Registro
                Case Cd_Editar
                    Alterar()

                'Operação Excluir Registro
                Case Cd_Excluir
                    Excluir()

                'Exibir Informação Sobre A Tabela.
                Case Cd_InfoTab
                    Informacao_Tabelas(Me, "TBL_PRATICAGEM_REBOCADOR", "")

                'Operação Novo Registro
                Case Cd_Novo
                    Novo(True)

                'Operação Pesquisar Registro
                Case Cd_Pesquisar
                    Pesquisar()

                'Operação Sair Do Registro
                Case Cd_Sair
                    Me.Close()

                'Operação Salvar Registro
                Case Cd_Salvar
                    Gravar()

                'Chamar Pesquisa Secundario Digitação
                Case Keys.F5
                    ChamarPesquisasSecundariosDigitacao()

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Saving is refused when btnSalvar is disabled, which covers view mode and users without
    ''' include permission, or when validation fails. On success the saved code becomes codigoAtual
    ''' and the form goes to view mode, which also takes the data snapshot.
    ''' </summary>
    Private Function Gravar() As Boolean
        If Not btnSalvar.Enabled OrElse Not ValidarDadosInformados() Then Return False

        If FuncoesPraticagem.GravarDadosPorTag(Me.Controls, "TBL_PRATICAGEM_REBOCADOR", "CD_PRATICAGEM_REBOCADOR", txtCodigo.Text) Then
            codigoAtual = txtCodigo.Text
            ControlarBotoes(LOCALIZAR_REGISTRO)
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Editing starts only from view mode with btnEditar enabled; ControlarBotoes then checks alter
    ''' permission itself.
    ''' </summary>
    Private Sub Alterar()
        If btnEditar.Enabled Then
            ControlarBotoes(ALTERAR_REGISTRO)
            txtRebocador.Focus()
        End If
    End Sub

    ''' <summary>
    ''' With btnExcluir enabled and a numeric code, the record is deleted after confirmation; any
    ''' answer other than No goes ahead. Without a numeric code, for example in add mode where
    ''' btnExcluir can be enabled, the button instead offers to discard the entry through
    ''' Novo(False).
    ''' </summary>
    Private Sub Excluir()
        Dim MsgResult As MsgBoxResult
        If btnExcluir.Enabled And IsNumeric(txtCodigo.Text) Then
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            MsgResult = MsgBox("Confirma Exclusão do Rebocador de código " & txtCodigo.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title)
            If MsgResult <> MsgBoxResult.No Then
                Call Loading_Inicia(False)
                Try
                    ' The delete uses the table, key column and on-screen code; the form is then
                    ' reset to a blank new record, and a failure is reported and leaves the form
                    ' as it was.
                    Deleta_RegTabela("TBL_PRATICAGEM_REBOCADOR", "CD_PRATICAGEM_REBOCADOR", txtCodigo.Text)
                    Novo(False)
                Catch ex As Exception
                    Call Trata_Erros(ex.Message & vbNewLine &
                                     "Natureza do Evento: " &
                                     System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
                End Try
            End If
        Else
            MsgResult = MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title)
            If MsgResult <> MsgBoxResult.No Then
                Call Novo(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each check flags its own field, so all missing items are marked at once.
    ''' Verifica_ErrorProvider then looks at every mark on the shared ErrorProvider, including marks
    ''' left by Validating events. For example, name "A" with an empty type fails IsNumeric(""),
    ''' marks txtTipo, shows the warning, focuses the marked field and returns False.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        Application.DoEvents()

        If String.IsNullOrEmpty(txtRebocador.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtRebocador, "É necessário informar o nome do rebocador.")
        End If

        If Not IsNumeric(txtTipo.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtTipo, "É obrigatório informar o tipo do rebocador")
        End If

        If Not IsNumeric(txtArmador.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtArmador, "É obrigatório informar o armador")
        End If

        frm_Principal.st_Status.Text = "Pronto."

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!",
                   MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            ValidarDadosInformados = False
            Exit Function
        End If

        Return True
    End Function

    ''' <summary>
    ''' With validarRegistro False the form goes straight to add mode. With True, a disabled btnNovo
    ''' returns False. In add or edit mode with a name typed and saving allowed, the user is asked
    ''' to save: Yes returns the result of saving, and No continues to the reset.
    ''' </summary>
    Private Function Novo(validarRegistro As Boolean) As Boolean
        Dim MsgResult As MsgBoxResult

        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        Application.DoEvents()

        If validarRegistro Then
            ' Verifica se o botão novo está habilitado para evitar 
            ' que o cliente click nele várias vezes sucessivas.
            If btnNovo.Enabled = False Then Exit Function

            If Not btnEditar.Enabled Then
                ' Habilitação será falsa se todos os campos string estiverem em branco.
                If btnSalvar.Enabled And txtRebocador.Text <> "" Then
                    MsgResult = MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title)
                    If MsgResult = MsgBoxResult.Yes Then
                        If ValidarDadosInformados() Then
                            Return Gravar()
                        Else
                            Return False
                        End If
                    End If

                End If
            End If
        End If

        ' Add mode clears the fields, and codigoAtual returns to 0, so any code typed afterwards
        ' counts as different from the current one.
        Call ControlarBotoes(ADICIONAR_REGISTRO)
        codigoAtual = 0
        frm_Principal.st_Status.Text = "Pronto."
        Return True
    End Function

    ''' <summary>
    ''' Reloading the stored record throws away unsaved edits; a blank or non-numeric code resets
    ''' the form to an empty new record.
    ''' </summary>
    Private Sub Cancelar()
        ' Se o número do registro estiver em branco retorna operação adicionar
        ' se não é operação salvar
        If IsNumeric(txtCodigo.Text) Then
            Localizar(txtCodigo.Text)
        Else
            ControlarBotoes(ADICIONAR_REGISTRO)
        End If
    End Sub

    ''' <summary>
    ''' Saving is offered only while btnEditar is disabled, meaning a record is being added or
    ''' edited; a failed save leaves resultado False, which skips the search so the unsaved data
    ''' stays on screen.
    ''' </summary>
    Private Sub Pesquisar()
        Dim resultado As Boolean = True

        If lblCodigo.Text <> "" AndAlso Not btnEditar.Enabled Then
            Dim opcao = MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2,
                               My.Application.Info.Title)

            If opcao = MsgBoxResult.Yes Then
                resultado = Gravar()
            End If
        End If

        If resultado Then
            frm_Nome = Name
            ' Reset so a search closed without a choice does not reuse an old code; then nothing
            ' is looked up and the record shown is kept. The dialog is modal, so the code is read
            ' only after it closes.
            Codigo_Pesquisado = 0
            ChamarFormularioPesquisa()
            If Codigo_Pesquisado <> 0 Then Localizar(Codigo_Pesquisado)
        End If
    End Sub

    ''' <summary>
    ''' When the user lacks all three permissions, the fields are locked and every action button
    ''' disabled whatever the requested mode. Otherwise the mode is applied, and any failure is
    ''' reported without rethrowing.
    ''' </summary>
    Private Sub ControlarBotoes(Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If Not _tbPermissoes!X_INCLUIR AndAlso
               Not _tbPermissoes!X_EXCLUIR AndAlso
               Not _tbPermissoes!X_ALTERAR Then

                Habilita_Campo(2, Me)

                btnNovo.Enabled = False
                btnSalvar.Enabled = False
                btnEditar.Enabled = False
                btnExcluir.Enabled = False
            Else

                Select Case Comando

                    'Se For uma Operacao ADICIONAR Registro
                    Case ADICIONAR_REGISTRO

                        'Desabilitar Os Text Box
                        Call Habilita_Campo(IIf(_tbPermissoes!X_INCLUIR, 1, 2), Me)

                        btnCancelar.Enabled = True
                        btnEditar.Enabled = False
                        btnExcluir.Enabled = _tbPermissoes!X_INCLUIR AndAlso _tbPermissoes!X_EXCLUIR
                        btnNovo.Enabled = False
                        btnSalvar.Enabled = _tbPermissoes!X_INCLUIR

                        FuncoesPraticagem.InicializaCamposPorTag(Me.Controls)

                        frm_Principal.ErrorProvider.Clear()

                        txtRebocador.Focus()

                    Case ALTERAR_REGISTRO

                        ' Without alter permission the request is ignored and the buttons keep
                        ' their current state.
                        If Not _tbPermissoes!X_ALTERAR Then Exit Select

                        'Desabilitar Privilegio Codigo
                        Call Habilita_Campo(1, Me)

                        btnCancelar.Enabled = True
                        btnEditar.Enabled = False
                        btnExcluir.Enabled = _tbPermissoes!X_EXCLUIR
                        btnSalvar.Enabled = True

                        FuncoesPraticagem.SetarFocoBarMenu(Me, bar_Menu)

                        txtRebocador.Focus()

                    ' View mode locks the fields and lets only Editar and Novo follow, as the
                    ' permissions allow.
                    Case LOCALIZAR_REGISTRO
                        'Desabilitar Privilegio Codigo
                        Call Habilita_Campo(2, Me)

                        btnCancelar.Enabled = False
                        btnEditar.Enabled = _tbPermissoes!X_ALTERAR
                        btnExcluir.Enabled = False
                        btnNovo.Enabled = _tbPermissoes!X_INCLUIR
                        btnSalvar.Enabled = False

                        FuncoesPraticagem.SetarFocoBarMenu(Me, bar_Menu)

                        frm_Principal.ErrorProvider.Clear()

                        ' The new snapshot is handed with the previous one to
                        ' Grava_Vetor_Dados_Tela, then becomes the previous one, so the next view
                        ' mode entry is compared against this record's data.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_PRATICAGEM_REBOCADOR", txtCodigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(String.Format("{0}{1}" +
                                           "Natureza do Evento: {2}",
                                           ex.Message, vbNewLine,
                                           System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name)
        End Try
    End Sub

    Private Sub LiberarRecursos()
        ' Closed only when open, since the load may have failed before the recordset was opened
        ' or even assigned.
        Fechar_Recordset(_tbPermissoes)
        _tbPermissoes = Nothing
        Call Libera_Form(Me)
    End Sub

    ''' <summary>
    ''' F5 from txtTipo or txtArmador clicks that field's search button; focus on any other control
    ''' does nothing.
    ''' </summary>
    Public Sub ChamarPesquisasSecundariosDigitacao()
        If txtTipo.Focused Then
            btnTipo.PerformClick()
        ElseIf txtArmador.Focused Then
            btnArmador.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' Public so other forms can open this search. It resets the shared code before the modal
    ''' dialog is shown, and the code chosen there is read from Codigo_Pesquisado after ShowDialog
    ''' returns.
    ''' </summary>
    Public Function ChamarFormularioPesquisa()
        frm_Nome = Name
        Codigo_Pesquisado = 0

        Dim pesquisa = New ParametrosPesquisa
        pesquisa.tituloFormulario = "Pesquisa de Rebocadores"

        pesquisa.AdicionarColunaGrid("Código",
                                     "CD_PRATICAGEM_REBOCADOR",
                                     False,
                                     160,
                                     True,
                                     False,
                                     DataGridViewContentAlignment.NotSet)
        pesquisa.AdicionarColunaGrid("Nome",
                                     "DS_PRATICAGEM_REBOCADOR",
                                     True,
                                     400,
                                     True,
                                     True,
                                     DataGridViewContentAlignment.NotSet)
        pesquisa.AdicionarColunaGrid("Tipo",
                                     "DS_PROPULSAO",
                                     False,
                                     200,
                                     True,
                                     True,
                                     DataGridViewContentAlignment.NotSet)

        pesquisa.AdicionarColunaGrid("Armador",
                                     "DS_PRATICAGEM_ARMADOR",
                                     False,
                                     200,
                                     True,
                                     True,
                                     DataGridViewContentAlignment.NotSet)

        pesquisa.AdicionarColunaGrid("Tração",
                                     "DS_TRACAO",
                                     False,
                                     200,
                                     True,
                                     True,
                                     DataGridViewContentAlignment.NotSet)

        pesquisa.AdicionarColunaGrid("Tipo Motor",
                                     "DS_TIPO_MOTOR",
                                     False,
                                     200,
                                     True,
                                     True,
                                     DataGridViewContentAlignment.NotSet)
        pesquisa.habilitaFiltroMultiplo = True

        pesquisa.tabelaPesquisa = "TBL_PRATICAGEM_REBOCADOR"
        ' Inner joins give the grid the propulsion and armador descriptions instead of codes, and
        ' they leave out any tug whose type or armador code has no matching row.
        pesquisa.sqlPesquisa = "SELECT CD_PRATICAGEM_REBOCADOR,DS_PRATICAGEM_REBOCADOR,DS_PROPULSAO,DS_PRATICAGEM_ARMADOR,DS_TRACAO,DS_TIPO_MOTOR
                                  FROM TBL_PRATICAGEM_REBOCADOR
                                  JOIN TBL_PRATICAGEM_TIPO_REBOCADOR on TBL_PRATICAGEM_REBOCADOR.CD_PRATICAGEM_TIPO_REBOCADOR = TBL_PRATICAGEM_TIPO_REBOCADOR.CD_PRATICAGEM_TIPO_REBOCADOR
                                  JOIN TBL_PRATICAGEM_ARMADOR ON TBL_PRATICAGEM_REBOCADOR.CD_PRATICAGEM_ARMADOR = TBL_PRATICAGEM_ARMADOR.CD_PRATICAGEM_ARMADOR"

        Dim TelaPesquisa = New frmPesquisaPadraoPraticagem(pesquisa, 0)

        TelaPesquisa.ShowDialog()

    End Function
#End Region

End Class
