' Runs a data-entry screen for ports (TBL_PRATICAGEM_PORTO), each tied to a city code from
' TBL_ENDERECO_CIDADES. The user moves it between three states through ControlarBotoes: a shown
' record, editing, and adding. Localizar, Gravar, Novo and Cancelar each end by calling
' ControlarBotoes to set the state. Button availability comes from the permission recordset loaded
' at start. The search dialogs hand back their choice through the shared Codigo_Pesquisado and
' SelecionouRegistroPesquisa values. Every time a record is shown, the screen is read again, and
' the change history is written from two readings in a row.
Imports System.ComponentModel
Imports ADODB

Public Class frmPraticagemPortos

    ''' <summary>
    ''' Permission row for the current user, filled at load. Its X_INCLUIR, X_EXCLUIR and X_ALTERAR
    ''' fields decide which buttons ControlarBotoes enables. It is closed in LiberarRecursos.
    ''' </summary>
    Private _tbPermissoes As Recordset
    ''' <summary>
    ''' Declared without a type, so it holds an Object. It keeps the code of the last record loaded
    ''' or saved, and Novo resets it to 0. txtCodigo_Validating compares the typed code with it so
    ''' the same record is not loaded twice.
    ''' </summary>
    Dim codigoAtual = 0
    ''' <summary>
    ''' Both arrays start with a single empty element, so a Length of 1 means "no reading yet".
    ''' ControlarBotoes writes history only when the previous reading has more than one element.
    ''' </summary>
    Dim Vetor_Dados_Atual() As String = New String(0) {}
    Dim Vetor_Dados_Anterior() As String = New String(0) {}
    ''' <summary>
    ''' Commands for ControlarBotoes: add a new record, edit the shown record, or show a loaded or
    ''' saved record.
    ''' </summary>
    Private Const ADICIONAR_REGISTRO As Byte = 1
    Private Const ALTERAR_REGISTRO As Byte = 2
    Private Const LOCALIZAR_REGISTRO As Byte = 3

#Region "## Métodos ##"

    ''' <summary>
    ''' Sets the tab order across rows first, then loads permissions, menu hints, stored form
    ''' settings and button icons. Any failure is reported through Trata_Erros with this method's
    ''' name.
    ''' </summary>
    Private Sub frmPraticagemPortos_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim Ordenacao_TB As New nMivorio.TabOrder.TabOrderManager(Me)
        Try
            Ordenacao_TB.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)
            Get_Permissao_Usuario(_tbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Configuracoes_Formulario(Me)
            CarregarIconeBotoes()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza Do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frmPraticagemPortos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Passes the Shift state so shortcuts are ignored while Shift is held.
        Call ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmPraticagemPortos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Call Enter_Tab(Me, e)
    End Sub

    Private Sub frmPraticagemPortos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Call LiberarRecursos()
    End Sub

    ''' <summary>
    ''' Asks to save only for users with alter permission and only while btnEditar is disabled,
    ''' which is the state during add or edit. The form disposes itself only when the reason is
    ''' MdiFormClosing.
    ''' </summary>
    Private Sub Evento_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Without alter permission, the form closes with no prompt and is not disposed here.
            If _tbPermissoes.Fields("X_Alterar").Value = True Then

                If btnEditar.Enabled = False Then

                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            ' A failed save or failed validation cancels the close, so the unsaved
                            ' data stays on screen.
                            If Gravar() = False Then
                                e.Cancel = True
                            ElseIf e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                    End Select

                ElseIf e.CloseReason = CloseReason.MdiFormClosing Then
                    MyBase.Dispose()
                End If

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnCidade_Click(sender As Object, e As EventArgs) Handles btnCidade.Click
        PesquisarCidade()
    End Sub

#Region "## Botões ##"
    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        Call Novo(True)
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Call Gravar()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        Call Alterar()
    End Sub

    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        Call Excluir()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Call Cancelar()
    End Sub

    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        Informacao_Tabelas(Me, "TBL_PRATICAGEM_PORTO", "")
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    Private Sub btnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click
        Call Pesquisar()
    End Sub

    ''' <summary>
    ''' Runs on a mouse click only and sends TAB so focus leaves the search button. PerformClick in
    ''' ChamarPesquisasSecundariosDigitacao raises Click, not MouseClick, so the F5 path does not
    ''' trigger this.
    ''' </summary>
    Private Sub TirarFocoBotaoPesquisa_GotFocus(sender As Object, e As EventArgs) Handles btnCidade.MouseClick
        'Não retirar o evento direcionado para todos os botões de pesquisa secundário
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The log search is given the table name and current code through the shared frm_Nome and
        ' Codigo_Pesquisado before it opens. A blank or new record has no numeric code, so nothing
        ' opens.
        If IsNumeric(txtCodigo.Text) Then
            frm_Nome = "TBL_PRATICAGEM_PORTO"
            Codigo_Pesquisado = txtCodigo.Text
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
#End Region


    Private Sub txtCodigo_Validating(sender As Object, e As CancelEventArgs) Handles txtCodigo.Validating
        ' Example: with codigoAtual = "12", leaving the field with 12 does nothing, while 15 loads
        ' record 15 or starts a new record if 15 does not exist.
        If txtCodigo.Text <> "" AndAlso Not txtCodigo.Text = codigoAtual Then
            Call Localizar(txtCodigo.Text)
        End If
    End Sub
    Private Sub txtCidade_Validating(sender As Object, e As CancelEventArgs) Handles txtCidade.Validating
        ' When the city code resolves to a name in lblCidade, an empty message is set on
        ' txtCidade, clearing an earlier "city required" mark.
        If BuscaNomePesquisaSecundaria(txtCidade.Text,
                                       "TBL_ENDERECO_CIDADES",
                                       lblCidade, txtCidade,
                                       "DS_CIDADE+' - '+DS_UF",
                                       "CD_CIDADE", "", True, False) Then

            Call Provider_Erro(frm_Principal.ErrorProvider, txtCidade, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txtCidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCidade.KeyDown
        ' Enter in the last field saves at once. Gravar returns False without validating when
        ' btnSalvar is disabled, so this does nothing outside add or edit.
        If e.KeyCode = Keys.Enter Then
            Gravar()
        End If
    End Sub

    Private Sub txtCodigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCodigo.KeyPress, txtCidade.KeyPress
        ' Shared by txtCodigo and txtCidade: each typed character's code goes through Numeros, and
        ' the result is put back as the key, so both fields take only what Numeros lets through.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub lbkDescricaoCidade_Click(sender As Object, e As EventArgs) Handles lbkDescricaoCidade.Click
        ' Opens the city registration form modally, so a missing city can be added without leaving
        ' this screen.
        Call CentraMDIFilho_Modal(frm_Cidades)
    End Sub

    Private Sub bar_Menu_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown
        If e.KeyCode = Keys.Escape Then
            ' Closing the form runs the FormClosing handler, which asks to save, and then the
            ' FormClosed handler, which releases the resources. Cancel leaves the form open.
            Me.Close()
        End If
    End Sub

    Private Sub txtNome_Validating(sender As Object, e As CancelEventArgs) Handles txtNome.Validating
        ' Only clears the mark on a filled name; an empty name is flagged later by
        ' ValidarDadosInformados.
        If Not txtNome.Text = "" Then
            Provider_Erro(frm_Principal.ErrorProvider, sender, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub


    Private Sub CarregarIconeBotoes()
        ' Icons are taken by position from the main form's shared image list, so reordering that
        ' list changes these buttons.
        Me.btnAjuda.Image = frm_Principal.img_Menus.Images.Item(7)
        Me.btnCancelar.Image = frm_Principal.img_Menus.Images.Item(6)
        Me.btnEditar.Image = frm_Principal.img_Menus.Images.Item(1)
        Me.btnExcluir.Image = frm_Principal.img_Menus.Images.Item(2)
        Me.btnInformacao.Image = frm_Principal.img_Menus.Images.Item(8)
        Me.bar_Menu.ImageList = frm_Principal.img_Menus
        Me.btnNovo.Image = frm_Principal.img_Menus.Images.Item(0)
        Me.btnPesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
        Me.btnSalvar.Image = frm_Principal.img_Menus.Images.Item(5)
        Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
        Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
    End Sub

    Private Sub PesquisarCidade()
        ' Builds a city search over CD_CIDADE, DS_CIDADE and DS_UF and shows it modally.
        Dim parametros As New ParametrosPesquisa()
        parametros.tituloFormulario = "Pesquisa de Cidades"
        parametros.AdicionarColunaGrid("Código", "CD_CIDADE", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Nome", "DS_CIDADE", True, 400, True, True, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Estado", "DS_UF", False, 200, True, True, DataGridViewContentAlignment.NotSet)
        parametros.tabelaPesquisa = "TBL_ENDERECO_CIDADES"
        parametros.sqlPesquisa = "SELECT * FROM TBL_ENDERECO_CIDADES"

        Dim frmPesquisa As New frmPesquisaPadraoPraticagem(parametros, 0)
        frmPesquisa.ShowDialog()
        ' The dialog raises this shared flag when a row is picked. It is reset at once so a later
        ' search does not read a stale choice. The chosen code is then copied into txtCidade and
        ' resolved to its name.
        If SelecionouRegistroPesquisa Then
            SelecionouRegistroPesquisa = False
            txtCidade.Text = Codigo_Pesquisado
            BuscaNomePesquisaSecundaria(Codigo_Pesquisado,
                                        "TBL_ENDERECO_CIDADES",
                                        lblCidade, txtCidade,
                                        "DS_CIDADE+' - '+DS_UF",
                                        "CD_CIDADE", "", True, False)

            frm_Nome = Me.Name ' retorno do nome padrao para a variavel original
        End If

    End Sub

    Private Sub Localizar(ByVal codigoPorto As String)

        ' Fills every control bound by Tag from the row whose CD_PRATICAGEM_PORTO matches. The
        ' else branch runs when no row is found.
        If LocalizarDadosPorTag(Me.Controls, "TBL_PRATICAGEM_PORTO", "CD_PRATICAGEM_PORTO", codigoPorto) Then

            ' A record loaded from the database starts a new baseline for the change history.
            Vetor_Dados_Anterior = New String(0) {}
            ControlarBotoes(LOCALIZAR_REGISTRO)

            ' The city label is not bound by Tag, so it is resolved from the loaded city code.
            BuscaNomePesquisaSecundaria(txtCidade.Text,
                                        "TBL_ENDERECO_CIDADES",
                                        lblCidade, txtCidade,
                                        "DS_CIDADE+' - '+DS_UF",
                                        "CD_CIDADE", "", True, False)

            ' Val turns the text into a number for the filter: "12" gives 12, and text with no
            ' leading digits gives 0.
            LocalizarDadosSobreCadastro("TBL_PRATICAGEM_PORTO", stb_Usuarios, " CD_PRATICAGEM_PORTO = " & CLng(Val(codigoPorto)))
            codigoAtual = txtCodigo.Text

        Else
            ' An unknown code is cleared and a new record is started instead, with the usual save
            ' prompt for pending edits.
            txtCodigo.Text = ""
            If Novo(True) Then
                If txtCodigo.Text <> "" AndAlso Not codigoAtual = txtCodigo.Text Then
                    Localizar(codigoAtual)
                    Call ControlarBotoes(ALTERAR_REGISTRO)
                End If
            End If

        End If

    End Sub

    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As Keys, ByVal Shift As Boolean)
        ' Cd_* are shared shortcut key codes. F5 opens the search for whichever secondary field
        ' has focus.
        If Shift = False Then
            Select Case KeyCode
                Case Cd_Cancelar
                    Call Cancelar()
                Case Cd_Editar
                    Call Alterar()
                Case Cd_Excluir
                    Call Excluir()
                Case Cd_InfoTab
                    Call Informacao_Tabelas(Me, "TBL_PRATICAGEM_PORTO", "")
                Case Cd_Novo
                    Call Novo(True)
                Case Cd_Pesquisar
                    Call Pesquisar()
                Case Cd_Sair
                    Me.Close()
                Case Cd_Salvar
                    Call Gravar()
                Case Keys.F5
                    ChamarPesquisasSecundariosDigitacao()
            End Select
        End If
    End Sub

    Private Function Gravar() As Boolean
        ' Saving needs btnSalvar enabled, which happens only in add or edit with permission, and
        ' all fields valid. OrElse skips validation when the button is off.
        If btnSalvar.Enabled = False OrElse ValidarDadosInformados() = False Then
            Return False
        End If

        ' Writes every Tag-bound control into the table, keyed by the current code. On success,
        ' the saved code becomes codigoAtual. Switching to the shown-record state also writes the
        ' history against the reading taken when the record was loaded.
        If GravarDadosPorTag(Me.Controls, "TBL_PRATICAGEM_PORTO", "CD_PRATICAGEM_PORTO", txtCodigo.Text) Then

            codigoAtual = txtCodigo.Text
            ControlarBotoes(LOCALIZAR_REGISTRO)
            Return True

        Else
            Return False
        End If

    End Function

    Private Sub Alterar()
        ' Editing needs btnEditar enabled, which ControlarBotoes allows only for a shown record
        ' and only with alter permission.
        If btnEditar.Enabled = True Then
            Call ControlarBotoes(ALTERAR_REGISTRO)
            txtNome.Focus()
        End If
    End Sub

    Private Sub Excluir()
        ' Deletes only a stored record, meaning one with a numeric code, and only while delete is
        ' enabled. Failures are reported and the screen still moves on to a blank new record.
        If btnExcluir.Enabled And IsNumeric(txtCodigo.Text) Then
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If MsgBox("Confirma Exclusão do Porto de código " & txtCodigo.Text & "?",
                               MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then

                Call Loading_Inicia(False)
                Try
                    Deleta_RegTabela("TBL_PRATICAGEM_PORTO", "CD_PRATICAGEM_PORTO", txtCodigo.Text)
                Catch ex As Exception
                    Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
                End Try
                Call Novo(False)
            End If
        ElseIf MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
            Call Novo(False)
        End If
    End Sub

    Private Function ValidarDadosInformados() As Boolean

        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        Application.DoEvents()

        ' Each check only sets a mark on the error provider. The decision is made below from all
        ' marks on the form, including ones left by the field Validating handlers.
        If String.IsNullOrEmpty(txtNome.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtNome, "É necessário informar o nome do Porto.", ErrorIconAlignment.MiddleLeft)
        End If

        ' The city field must hold a number. Example: an empty field or "abc" is flagged, while
        ' "3550" passes here.
        If Not IsNumeric(txtCidade.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtCidade, "É obrigatório informar a cidade", ErrorIconAlignment.MiddleLeft)
        End If

        frm_Principal.st_Status.Text = "Pronto."

        ' If any control still carries an error, a message is shown, focus goes to the first
        ' marked control, and saving is refused.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        Else
            Return True
        End If

    End Function


    ''' <summary>
    ''' With validarRegistro False, as after a delete, no checks or prompts run and the screen goes
    ''' straight to add mode. With True, the add action must be enabled, and pending edits with a
    ''' name can be saved first.
    ''' </summary>
    Private Function Novo(ByVal validarRegistro As Boolean) As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        Application.DoEvents()
        If validarRegistro Then
            If btnNovo.Enabled = False Then
                Return False
            End If

            ' btnEditar off with btnSalvar on means add or edit is in progress. Answering No
            ' discards the edits, while a failed save keeps the user on the current record.
            If btnEditar.Enabled = False AndAlso btnSalvar.Enabled AndAlso txtNome.Text <> "" Then
                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    If ValidarDadosInformados() Then
                        If Not Gravar() Then Return False
                    Else
                        Return False
                    End If
                End If
            End If
        End If

        ' ADICIONAR_REGISTRO clears the Tag-bound fields. codigoAtual = 0 makes any code typed
        ' next count as different.
        Call ControlarBotoes(ADICIONAR_REGISTRO)
        codigoAtual = 0
        frm_Principal.st_Status.Text = "Pronto."
        Return True

    End Function

    Private Sub Cancelar()
        ' A stored record is reloaded from the database, which drops unsaved edits. A new record
        ' is simply cleared.
        If IsNumeric(txtCodigo.Text) Then
            Localizar(txtCodigo.Text)
        Else
            ControlarBotoes(ADICIONAR_REGISTRO)
        End If
    End Sub

    Private Sub Pesquisar()
        Dim bDados_Salvos As Boolean = True

        ' The save prompt appears only while a record with a code is being added or edited. If the
        ' save fails, bDados_Salvos stays False and the search is not opened.
        If txtCodigo.Text <> "" AndAlso btnEditar.Enabled = False Then
            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                bDados_Salvos = Gravar()
            End If
        End If

        If bDados_Salvos Then
            frm_Nome = Me.Name
            Codigo_Pesquisado = 0
            ChamarFormularioPesquisa()

            ' The search dialog leaves the chosen code in Codigo_Pesquisado; it stays 0 when the
            ' search is closed without a choice, and the displayed record is kept.
            If Codigo_Pesquisado <> 0 Then Call Localizar(Codigo_Pesquisado)
        End If
    End Sub

    ''' <summary>
    ''' Sets field enabling and button states for the command. If the user has none of the three
    ''' rights, everything is locked whatever the command. Errors are reported and may leave the
    ''' status text at "Aguarde...".
    ''' </summary>
    Private Sub ControlarBotoes(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If Not _tbPermissoes.Fields("X_INCLUIR").Value AndAlso Not _tbPermissoes.Fields("X_EXCLUIR").Value AndAlso Not _tbPermissoes.Fields("X_ALTERAR").Value Then
                ' Mode 2 is the one used for a shown record, and mode 1 the one used for editing.
                Call Habilita_Campo(2, Me)
                btnNovo.Enabled = False
                btnSalvar.Enabled = False
                btnEditar.Enabled = False
                btnExcluir.Enabled = False
            Else

                Select Case Comando
                    Case ADICIONAR_REGISTRO
                        ' Without include rights, the cleared fields stay locked and save stays
                        ' off, so only Cancel is useful.
                        Call Habilita_Campo(IIf(_tbPermissoes.Fields("X_INCLUIR").Value, 1, 2), Me)
                        InicializaCamposPorTag(Me.Controls)

                        btnCancelar.Enabled = True
                        btnEditar.Enabled = False
                        btnExcluir.Enabled = (_tbPermissoes.Fields("X_INCLUIR").Value AndAlso _tbPermissoes.Fields("X_EXCLUIR").Value)
                        btnNovo.Enabled = False
                        btnSalvar.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value

                        frm_Principal.ErrorProvider.Clear()
                        txtNome.Focus()
                    Case ALTERAR_REGISTRO
                        ' Without alter rights, the request is ignored and every button keeps its
                        ' state.
                        If Not _tbPermissoes.Fields("X_ALTERAR").Value Then
                            Exit Select
                        End If
                        Call Habilita_Campo(1, Me)

                        btnCancelar.Enabled = True
                        btnEditar.Enabled = False
                        btnExcluir.Enabled = _tbPermissoes.Fields("X_EXCLUIR").Value
                        btnSalvar.Enabled = True
                        SetarFocoBarMenu(Me, bar_Menu)

                        txtNome.Focus()

                    Case LOCALIZAR_REGISTRO
                        Call Habilita_Campo(2, Me)

                        btnCancelar.Enabled = False
                        btnEditar.Enabled = _tbPermissoes.Fields("X_ALTERAR").Value
                        btnExcluir.Enabled = False
                        btnNovo.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                        btnSalvar.Enabled = False
                        SetarFocoBarMenu(Me, bar_Menu)

                        frm_Principal.ErrorProvider.Clear()


                        ' Each time a record is shown, the screen is read again and compared with
                        ' the previous reading to write the change history (Localizar clears that
                        ' reading when it loads a record).
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_PRATICAGEM_PORTO", txtCodigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        'Atribuindo os dados atuais à variavel do histórico, irá servir de base para compara-la com as modificações futuras. * Vai ser sobrescrito a antiga informação
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub LiberarRecursos()
        ' The recordset is closed only if it is still open, since ADO raises an error when closing
        ' an already closed recordset. It is released before Libera_Form runs.
        If _tbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then
            _tbPermissoes.Close()
        End If
        _tbPermissoes = Nothing
        Call Libera_Form(Me)
    End Sub

    ''' <summary>
    ''' Called for F5. Only txtCidade has a secondary search, so F5 elsewhere does nothing.
    ''' </summary>
    Public Sub ChamarPesquisasSecundariosDigitacao()

        If txtCidade.Focused Then
            btnCidade.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Declared without a return type and returns nothing. The chosen port code comes back to
    ''' Pesquisar through Codigo_Pesquisado, which is reset to 0 first so a closed dialog means "no
    ''' choice".
    ''' </summary>
    Public Function ChamarFormularioPesquisa()
        frm_Nome = Me.Name
        Codigo_Pesquisado = 0

        Dim parametros As New ParametrosPesquisa()

        parametros.tituloFormulario = "Pesquisa de Portos"

        parametros.AdicionarColunaGrid("Código", "CD_PRATICAGEM_PORTO", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Nome", "DS_PRATICAGEM_PORTO", True, 400, True, True, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Cidade", "DS_CIDADE", False, 250, True, True, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("UF", "DS_UF", False, 50, False, False, DataGridViewContentAlignment.NotSet)

        parametros.tabelaPesquisa = "TBL_PRATICAGEM_PORTO"
        ' The join with the cities table lets the grid show the city name and state instead of the
        ' code. Ports whose city code has no match in that table do not appear in the search.
        parametros.sqlPesquisa = "SELECT CD_PRATICAGEM_PORTO, DS_PRATICAGEM_PORTO, DS_CIDADE , DS_UF" _
                                & " FROM TBL_PRATICAGEM_PORTO" _
                                & " JOIN TBL_ENDERECO_CIDADES ON TBL_PRATICAGEM_PORTO.CD_CIDADE = TBL_ENDERECO_CIDADES.CD_CIDADE "


        Dim frmPesquisa As New frmPesquisaPadraoPraticagem(parametros, 0)
        frmPesquisa.ShowDialog()
    End Function

#End Region

End Class
