' Edits single rows of TBL_PRATICAGEM_PRATICANTE, keyed by CD_PRATICAGEM_PRATICANTE, by binding
' tagged controls through FuncoesPraticagem helpers. ControlarBotoes is the state machine. It
' moves the form between add, alter and locate modes, and the permission recordset decides which
' buttons are enabled in each mode. Other routines treat a disabled btnEditar as "an entry is
' being edited". Every loaded or saved record ends in locate mode, which takes a snapshot of the
' screen for the change log. codigoAtual remembers which code is on screen, so typing the same
' code again does not reload it.
Imports System.ComponentModel
Imports dalroLor.FuncoesPraticagem

Public Class frmPraticagemPraticante
    ''' <summary>
    ''' Passed to Get_Permissao_Usuario at load and afterwards read for the X_INCLUIR, X_EXCLUIR and
    ''' X_ALTERAR flags. Every permission check here and in FormClosing depends on it being filled.
    ''' </summary>
    Private _tbPermissoes As ADODB.Recordset

    ''' <summary>
    ''' Code of the record last loaded or saved, or 0 after Novo. txtCodigo_Validating compares the
    ''' box against it to skip reloading the same record.
    ''' </summary>
    Private codigoAtual As Object = CInt(0)

    ''' <summary>
    ''' Both snapshots start with length 1. ControlarBotoes writes the change log only when the
    ''' previous snapshot is longer than that, so the first locate after opening never logs.
    ''' </summary>
    Private Vetor_Dados_Atual() As String = New String(0) {}
    Private Vetor_Dados_Anterior() As String = New String(0) {}

    ''' <summary>
    ''' Mode codes accepted by ControlarBotoes.
    ''' </summary>
    Private Const ADICIONAR_REGISTRO As Byte = 1
    Private Const ALTERAR_REGISTRO As Byte = 2
    Private Const LOCALIZAR_REGISTRO As Byte = 3

#Region "Eventos de Controles"
    Private Sub frmPraticagemPraticante_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim gerenciadorTabOrder = New nMivorio.TabOrder.TabOrderManager(Me)

        Try
            ' Errors in any setup step go to Trata_Erros together with this method's name, and the
            ' form stays open.
            gerenciadorTabOrder.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            Get_Permissao_Usuario(_tbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Configuracoes_Formulario(Me)

            CarregarIconeBotoes()
        Catch ex As Exception
            Dim msgErro As String = $"{ex.Message}{vbNewLine}Natureza Do Evento: {System.Reflection.MethodBase.GetCurrentMethod.Name}"

            Trata_Erros(msgErro, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frmPraticagemPraticante_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Every key pressed on the form is offered to the shortcut dispatcher.
        Me.ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub
    Private Sub frmPraticagemPraticante_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Enter_Tab(Me, e)
    End Sub
    Private Sub frmPraticagemPraticante_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Me.LiberarRecursos()
    End Sub

    Private Sub Evento_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            '*** Tratamento para gravar o ultimo registro Alterado 
            If _tbPermissoes.Fields("X_Alterar").Value = True Then
                ' A disabled btnEditar means an entry is still being edited, so the user is asked
                ' whether to save.
                If btnEditar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            ' Cancel keeps the form open.
                            e.Cancel = True
                        Case MsgBoxResult.Yes
                            ' If the save fails, the close is cancelled so the entered data is not
                            ' lost.
                            If Gravar() = True Then
                                ' MdiFormClosing is also the reason the Escape handler passes, so
                                ' pressing Escape disposes the form on this path.
                                If e.CloseReason = CloseReason.MdiFormClosing Then
                                    MyBase.Dispose()
                                End If
                            Else
                                e.Cancel = True
                            End If
                        Case MsgBoxResult.No
                            '*** Joga o formulário conteúdo da coleção na variavel para deleta-lo
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                            Exit Sub
                    End Select
                Else
                    '*** Joga o formulário conteúdo da coleção na variavel para deleta-lo
                    If e.CloseReason = CloseReason.MdiFormClosing Then
                        MyBase.Dispose()
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        Novo(True)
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
        Informacao_Tabelas(Me, "TBL_PRATICAGEM_PRATICANTE", "")
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    Private Sub btnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click
        Pesquisar()
    End Sub

    ''' <summary>
    ''' Allowed only for a numeric code. The shared frm_Nome and Codigo_Pesquisado are set before
    ''' the change-log search form is centred and opened.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        If IsNumeric(txtCodigo.Text) = True Then
            frm_Nome = "TBL_PRATICAGEM_PRATICANTE"
            Codigo_Pesquisado = txtCodigo.Text
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub
#End Region

#Region "Entrada dados => pressionado ENTER"
    Private Sub txtMatricula_KeyDown(sender As Object, e As KeyEventArgs) Handles txtMatricula.KeyDown
        ' Enter in the matrícula box saves at once. Gravar still refuses when Save is disabled or
        ' validation fails.
        If e.KeyCode = Keys.Enter Then
            Gravar()
        End If
    End Sub

#End Region

#Region "Localização Rápida"
    Private Sub txtCodigo_Validating(sender As Object, e As CancelEventArgs) Handles txtCodigo.Validating
        ' Blank input, or the code already shown, does not trigger a lookup, so leaving the box
        ' without changing it costs nothing.
        If txtCodigo.Text <> "" AndAlso Not txtCodigo.Text = codigoAtual Then
            Call Localizar(txtCodigo.Text)
        End If
    End Sub

    Private Sub txtCodigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCodigo.KeyPress
        ' The character code of each typed key goes through Numeros, and the key is replaced by
        ' the character it returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
#End Region

#Region "Handles de Barra de Menu"
    Private Sub bar_Menu_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown
        ' Escape reuses the close prompt. It calls the FormClosing handler directly with
        ' CloseReason.MdiFormClosing, so the branches that call Dispose apply.
        If e.KeyCode = Keys.Escape Then
            Dim args As FormClosingEventArgs

            args = New FormClosingEventArgs(CloseReason.MdiFormClosing, True)
            Me.Evento_FormClosing(Me, args)
        End If
    End Sub
#End Region

#Region "Métodos"
    Private Sub CarregarIconeBotoes()
        ' Icons are taken by position from the shared img_Menus list, so reordering that list
        ' changes these buttons.
        Me.btnAjuda.Image = frm_Principal.img_Menus.Images(7)
        Me.btnCancelar.Image = frm_Principal.img_Menus.Images(6)
        Me.btnEditar.Image = frm_Principal.img_Menus.Images(1)
        Me.btnExcluir.Image = frm_Principal.img_Menus.Images(2)
        Me.btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        Me.bar_Menu.ImageList = frm_Principal.img_Menus
        Me.btnNovo.Image = frm_Principal.img_Menus.Images(0)
        Me.btnPesquisar.Image = frm_Principal.img_Menus.Images(3)
        Me.btnSalvar.Image = frm_Principal.img_Menus.Images(5)
        Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
    End Sub

    ''' <summary>
    ''' Loads a record by code into the tagged controls. If the code is missing, it falls back to
    ''' starting a new record.
    ''' </summary>
    Private Sub Localizar(codigoPraticante As String, Optional setarFoco As Boolean = False)
        If FuncoesPraticagem.LocalizarDadosPorTag(Controls,
                                                  "TBL_PRATICAGEM_PRATICANTE",
                                                  "CD_PRATICAGEM_PRATICANTE",
                                                  codigoPraticante) Then

            ' Locate mode makes the fields read-only and records the change-log snapshot, so
            ' codigoAtual is updated only after a successful load.
            ControlarBotoes(LOCALIZAR_REGISTRO)
            codigoAtual = txtCodigo.Text

            ' Val turns the text into a number for the filter, for example "12" becomes 12.
            FuncoesPraticagem.LocalizarDadosSobreCadastro("TBL_PRATICAGEM_PRATICANTE",
                                                          stb_Usuarios,
                                                          $" CD_PRATICAGEM_PRATICANTE = {Val(codigoPraticante)}")
        Else
            'O codigo não existe pede para cadastrar
            txtCodigo.Text = ""
            ' Novo refuses when New is disabled or a pending save fails. In that case the code box
            ' is left cleared.
            If Novo(True) = False Then
                Exit Sub
            End If
            ' After Novo, codigoAtual is 0. The earlier record is reloaded only if the code box is
            ' non-empty and differs from it.
            If txtCodigo.Text <> "" AndAlso Not codigoAtual = txtCodigo.Text Then
                Localizar(codigoAtual)
                ControlarBotoes(ALTERAR_REGISTRO)
            End If
        End If
    End Sub

    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As Keys, Shift As Boolean)
        ' Shortcuts are ignored while Shift is held. Gravar, Alterar, Novo and Excluir each check
        ' their own button state, so a shortcut cannot do what the toolbar would not allow.
        If Shift = False Then
            Select Case KeyCode
                Case Cd_Cancelar
                    Call Cancelar()
                Case Cd_Editar
                    Call Alterar()
                Case Cd_Excluir
                    Call Excluir()
                Case Cd_InfoTab
                    Call Informacao_Tabelas(Me, "TBL_PRATICAGEM_PRATICANTE", "")
                Case Cd_Novo
                    Call Novo(True)
                Case Cd_Pesquisar
                    Call Pesquisar()
                Case Cd_Sair
                    Me.Close()
                Case Cd_Salvar
                    Call Gravar()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when saving was allowed, the data passed validation and GravarDadosPorTag
    ''' succeeded. Callers such as Novo, Pesquisar and FormClosing use the result to abort their own
    ''' flow.
    ''' </summary>
    Private Function Gravar() As Boolean
        If btnSalvar.Enabled = False OrElse Not ValidarDadosInformados() Then
            Return False
        Else
            If FuncoesPraticagem.GravarDadosPorTag(Controls,
                                                   "TBL_PRATICAGEM_PRATICANTE",
                                                   "CD_PRATICAGEM_PRATICANTE",
                                                   txtCodigo.Text) Then

                ' After the save, the form goes to locate mode, which also compares the new
                ' snapshot with the previous one for the change log.
                codigoAtual = txtCodigo.Text
                ControlarBotoes(LOCALIZAR_REGISTRO)
                Return True
            Else
                Return False
            End If
        End If
    End Function

    Private Sub Alterar()
        ' Only allowed from locate mode with the alter permission, which is when btnEditar is
        ' enabled.
        If Not btnEditar.Enabled Then
            Exit Sub
        End If

        ControlarBotoes(ALTERAR_REGISTRO)
        txtNome.Focus()
    End Sub

    Private Sub Excluir()
        ' There are two meanings. With Delete enabled and a numeric code, the stored row is
        ' deleted after confirmation. Otherwise, the user is only asked whether to discard the
        ' entry being typed.
        If btnExcluir.Enabled = True And IsNumeric(txtCodigo.Text) Then
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' Answering No leaves the screen unchanged, because Novo at the end is skipped.
            If MsgBox($"Confirma Exclusão do Praticante de código {txtCodigo.Text}?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If
            Loading_Inicia(False)
            Try
                Deleta_RegTabela("TBL_PRATICAGEM_PRATICANTE",
                                 "CD_PRATICAGEM_PRATICANTE",
                                 txtCodigo.Text)
            Catch ex As Exception
                Dim msgErro As String = $"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod.Name}"

                Trata_Erros(msgErro, Me.Name, Nothing)
            End Try
        Else
            If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        ' Novo(False) resets to add mode without its enabled check or save prompt. This runs both
        ' after a deletion and after a discarded entry.
        Novo(False)
    End Sub

    ''' <summary>
    ''' The only required field is the name. The result comes from Verifica_ErrorProvider over the
    ''' shared ErrorProvider, so errors set on this form's controls from elsewhere also block
    ''' saving.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        Application.DoEvents()

        If String.IsNullOrEmpty(txtNome.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider,
                          txtNome,
                          "É necessário informar o nome do praticante.",
                          ErrorIconAlignment.MiddleLeft)
        End If

        frm_Principal.st_Status.Text = "Pronto."

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            ' Moves focus to the first control carrying an error, so the user can correct it right
            ' away.
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' With validarRegistro True, a new record is refused while New is disabled. An unsaved entry
    ''' that has a name prompts for saving, and if that save fails, the reset is aborted.
    ''' </summary>
    Private Function Novo(validarRegistro As Boolean) As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        Application.DoEvents()

        If validarRegistro Then
            If btnNovo.Enabled = False Then
                Return False
            ElseIf btnEditar.Enabled = False AndAlso btnSalvar.Enabled AndAlso txtNome.Text <> "" AndAlso MsgBox("Salvar Registro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                If ValidarDadosInformados() Then
                    If Not Gravar() Then Return False
                Else
                    Return False
                End If
            End If
        End If

        '*** Chama função que configura o menu
        ControlarBotoes(ADICIONAR_REGISTRO)

        ' Resetting to 0 means the next code typed or found always counts as different.
        codigoAtual = CInt(0)

        frm_Principal.st_Status.Text = "Pronto."
        Return True
    End Function

    Private Sub Cancelar()
        ' A numeric code is reloaded from the database, which discards edits. Without one, the
        ' form simply returns to a blank add mode.
        If IsNumeric(txtCodigo.Text) Then
            Localizar(txtCodigo.Text)
        Else
            ControlarBotoes(ADICIONAR_REGISTRO)
        End If
    End Sub

    Private Sub Pesquisar()
        Dim validacao = True

        ' Offers to save only while an entry is being edited. A failed save stops the search from
        ' opening.
        If Not lblCodigo.Text = "" AndAlso Not btnEditar.Enabled Then
            If MsgBox("Salvar Registro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                validacao = Gravar()
            End If
        End If

        If validacao Then
            ChamarFormularioPesquisa()
            ' ChamarFormularioPesquisa zeroes Codigo_Pesquisado first. A value that is still 0 or
            ' blank after the dialog (Val gives 0) means nothing was picked.
            If Val(Codigo_Pesquisado) <> 0 Then Localizar(Codigo_Pesquisado, True)

        End If
    End Sub

    Private Sub ControlarBotoes(Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            '*** Se Usuário não tiver Permissão para Incluir esse Menu Desabilita tudo...
            If Not _tbPermissoes.Fields("X_INCLUIR").Value AndAlso Not _tbPermissoes.Fields("X_EXCLUIR").Value AndAlso Not _tbPermissoes.Fields("X_ALTERAR").Value Then
                Habilita_Campo(2, Me)
                btnNovo.Enabled = False
                btnSalvar.Enabled = False
                btnEditar.Enabled = False
                btnExcluir.Enabled = False
            Else
                Select Case Comando
                    Case ADICIONAR_REGISTRO
                        ' IIf passes 1 when the include permission is set, otherwise 2.
                        Habilita_Campo(IIf(_tbPermissoes.Fields("X_INCLUIR").Value, 1, 2), Me)
                        InicializaCamposPorTag(Controls)

                        btnCancelar.Enabled = True
                        btnEditar.Enabled = False
                        ' Excluir here acts as "discard entry", so it needs both the include and
                        ' delete permissions.
                        btnExcluir.Enabled = (_tbPermissoes.Fields("X_INCLUIR").Value AndAlso _tbPermissoes.Fields("X_EXCLUIR").Value)
                        btnNovo.Enabled = False
                        btnSalvar.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value

                        frm_Principal.ErrorProvider.Clear()
                        txtNome.Focus()
                    Case ALTERAR_REGISTRO
                        '*** Registro já exite...
                        If _tbPermissoes.Fields("X_ALTERAR").Value Then
                            Habilita_Campo(1, Me)
                            btnCancelar.Enabled = True
                            btnEditar.Enabled = False
                            btnExcluir.Enabled = _tbPermissoes.Fields("X_EXCLUIR").Value
                            btnSalvar.Enabled = True
                            'Atribui foco ao Menu
                            bar_Menu.Focus()
                            ' Focus goes to the menu bar first and then to the name box, so
                            ' editing starts on the name.
                            SetarFocoBarMenu(Me, bar_Menu)
                            'Atribui o foco na caixa de edição
                            txtNome.Focus()
                        End If
                    Case LOCALIZAR_REGISTRO
                        Habilita_Campo(2, Me)
                        btnCancelar.Enabled = False
                        btnEditar.Enabled = _tbPermissoes.Fields("X_ALTERAR").Value
                        btnExcluir.Enabled = False
                        btnNovo.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                        btnSalvar.Enabled = False

                        'Atribui foco ao Menu
                        bar_Menu.Focus()
                        SetarFocoBarMenu(Me, bar_Menu)
                        frm_Principal.ErrorProvider.Clear()

                        '*** Carrega Vetor para Controle de Alterações
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        '*** Grava Log de Alterações 
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_PRATICAGEM_PRATICANTE", txtCodigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        '*** Carrega VetorAnterior com Valor Atual para Nova Consulta.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            ' On an exception, the status bar keeps the "Configurando Menu" message, and the error
            ' goes to Trata_Erros.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Dim msgErro As String = $"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod.Name}"

            Trata_Erros(msgErro, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub LiberarRecursos()
        ' In ADO a State of 1 means open. The recordset is closed only in that case, then released
        ' before the form itself.
        If _tbPermissoes.State = 1 Then _tbPermissoes.Close()
        _tbPermissoes = Nothing
        Libera_Form(Me)
    End Sub


    ''' <summary>
    ''' Opens the standard search dialog modally, listing code, name and matrícula from the whole
    ''' table. Before showing it, frm_Nome is set to this form's name and Codigo_Pesquisado is reset
    ''' to 0, so a stale choice is never reused.
    ''' </summary>
    Public Function ChamarFormularioPesquisa() As Object
        frm_Nome = Me.Name
        Codigo_Pesquisado = 0
        Dim FiltroAdicional = Nothing

        Dim parametros = New ParametrosPesquisa()

        parametros.tituloFormulario = "Pesquisa de Praticantes"

        parametros.AdicionarColunaGrid(
            "Código",
            "CD_PRATICAGEM_PRATICANTE",
            False,
            160,
            True,
            False,
            DataGridViewContentAlignment.NotSet)

        parametros.AdicionarColunaGrid(
            "Nome",
            "DS_PRATICAGEM_PRATICANTE",
            True,
            400,
            True,
            True,
            DataGridViewContentAlignment.NotSet)

        parametros.AdicionarColunaGrid(
            "Matrícula",
            "DS_MATRICULA",
            False,
            200,
            True,
            True,
            DataGridViewContentAlignment.NotSet)

        parametros.tabelaPesquisa = "TBL_PRATICAGEM_PRATICANTE"
        parametros.sqlPesquisa = "SELECT CD_PRATICAGEM_PRATICANTE, " &
                                        "DS_PRATICAGEM_PRATICANTE, " &
                                        "DS_MATRICULA " &
                                 "FROM TBL_PRATICAGEM_PRATICANTE "

        Dim frmPesquisa = New frmPesquisaPadraoPraticagem(parametros, 0)
        frmPesquisa.ShowDialog()


        ' FiltroAdicional is never assigned, so this always returns Nothing.
        Return FiltroAdicional
    End Function
#End Region

End Class
