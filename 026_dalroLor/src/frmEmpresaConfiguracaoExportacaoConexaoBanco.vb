' Maintains database connection records (code, name, server, port, database, user, password)
' stored in TBL_EMPRESAS_INTEGRACAO_CONEXAO_TRIBUTARIO. Toolbar buttons and shortcut keys lead
' into Novo, Alterar, Gravar, Excluir, Cancelar, Pesquisar and Localizar, and each of these ends
' by calling ControlarBotoes to switch the form into add, edit or locate mode. The Enabled state
' of the buttons is the form's mode: a disabled btnEditar means the screen holds an unsaved entry
' or edit. Saving checks every text box and opens a test connection before the tagged controls are
' written. After each load or save attempt, a non-blank password is passed through Decifra.
Imports System.ComponentModel
Imports nMivorio.TabOrder
Imports System.Windows.Forms.FormClosingEventArgs
Imports System.Windows.Forms
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas.Criptografias
Imports Mivorio.Empresarial.DBO

Public Class frmEmpresaConfiguracaoExportacaoConexaoBanco

    ''' <summary>
    ''' Permission flags X_INCLUIR, X_ALTERAR and X_EXCLUIR, filled in Load and read by
    ''' ControlarBotoes and Evento_FormClosing, so both depend on Load having run first.
    ''' </summary>
    Private _tbPermissoes As Recordset
    ''' <summary>
    ''' Untyped code of the record on screen, 0 while a new entry is open; it is compared with
    ''' txtCodigo.Text so that leaving the code box on the same record does not reload it.
    ''' </summary>
    Private codigoAtual = 0
    ''' <summary>
    ''' Screen snapshots with one element to start, so the first locate finds Length = 1 and skips
    ''' Grava_Vetor_Dados_Tela; from the second locate on, the previous snapshot has real data and
    ''' both are passed.
    ''' </summary>
    Private Vetor_Dados_Atual() As String = New String(0) {}
    Private Vetor_Dados_Anterior() As String = New String(0) {}
    ''' <summary>
    ''' Created at the end of Load; every Decifra call in this form uses it.
    ''' </summary>
    Private _criptografiaServico As CriptografiaServico

    ''' <summary>
    ''' Mode codes passed to ControlarBotoes.
    ''' </summary>
    Const ADICIONAR_REGISTRO As Byte = 1
    Const ALTERAR_REGISTRO As Byte = 2
    Const LOCALIZAR_REGISTRO As Byte = 3


    Private Sub frmEmpresaConfiguracaoExportacaoConexaoBanco_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim tabOrdem As New TabOrderManager(Me)

        Try
            Me.ShowInTaskbar = False
            Me.MinimizeBox = False
            Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
            Me.AutoScroll = True
            Me.KeyPreview = True
            tabOrdem.SetTabOrder(TabOrderManager.TabScheme.AcrossFirst)

            ' Permissions are read before anything that reads _tbPermissoes.
            Call Get_Permissao_Usuario(_tbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Configuracoes_Formulario(Me)
            Call CarregarIconeBotoes()

            _criptografiaServico = New CriptografiaServico()


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' KeyPreview, set in Load, lets the form see shortcut keys before the focused control does.
    ''' </summary>
    Private Sub frmEmpresaConfiguracaoExportacaoConexaoBanco_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Call ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmEmpresaConfiguracaoExportacaoConexaoBanco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Call Enter_Tab(Me, e)
    End Sub

    Private Sub frmEmpresaConfiguracaoExportacaoConexaoBanco_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call LiberarRecursos()
    End Sub

    ''' <summary>
    ''' Acts only for users with X_Alterar; in that case a disabled btnEditar means unsaved data, so
    ''' the user is asked whether to save.
    ''' </summary>
    Private Sub Evento_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If _tbPermissoes.Fields("X_Alterar").Value = True Then
                If btnEditar.Enabled = False Then
                    ' AbortRetryIgnore (2) Or OkCancel (1) gives 3, the Yes/No/Cancel style, so
                    ' Yes, No and Cancel are the possible results; DefaultButton3 makes Cancel the
                    ' default.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            If Gravar() Then
                                ' The form disposes itself only when the reason is MdiFormClosing,
                                ' which the Escape handler also supplies.
                                If e.CloseReason = System.Windows.Forms.CloseReason.MdiFormClosing Then
                                    Dispose()
                                End If
                            Else
                                ' A failed save keeps the form open with the entry intact.
                                e.Cancel = True
                            End If
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = System.Windows.Forms.CloseReason.MdiFormClosing Then
                                Dispose()
                            End If
                    End Select
                Else
                    If e.CloseReason = System.Windows.Forms.CloseReason.MdiFormClosing Then
                        Dispose()
                    End If
                End If
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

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
        Call Informacao_Tabelas(Me, "TBL_EMPRESAS_INTEGRACAO_CONEXAO_TRIBUTARIO", "")
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub btnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click
        Call Pesquisar()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Clears the name error once text exists; an empty name is flagged later by
    ''' ValidarDadosInformados.
    ''' </summary>
    Private Sub txtNome_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtNome.Validating
        If txtNome.Text <> "" Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txtNome, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txtCodigo_Validating(sender As Object, e As CancelEventArgs) Handles txtCodigo.Validating
        ' Late-bound comparison: with codigoAtual 5 and the text "5" they are equal, so no reload
        ' happens.
        If txtCodigo.Text <> "" AndAlso Not txtCodigo.Text = codigoAtual Then
            Call Localizar(txtCodigo.Text)
        End If
    End Sub

    Private Sub bar_Menu_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown
        If e.KeyCode = Keys.Escape Then
            ' These args are local and no caller reads Cancel afterwards, so Escape only closes
            ' the form through the Dispose calls in Evento_FormClosing.
            Dim event_closing As New FormClosingEventArgs(System.Windows.Forms.CloseReason.MdiFormClosing, True)
            Call Evento_FormClosing(Me, event_closing)
        End If
    End Sub

#Region "Funcoes Locais"
    Private Sub Alterar()
        ' Checking the button lets shortcut keys obey the same state rules as the toolbar.
        If btnEditar.Enabled = True Then
            Call ControlarBotoes(ALTERAR_REGISTRO)
            txtNome.Focus()
        End If
    End Sub

    Private Sub Cancelar()
        ' A numeric code reloads the stored record and discards edits; otherwise the form is reset
        ' to a blank entry.
        If IsNumeric(txtCodigo.Text) Then
            Call Localizar(txtCodigo.Text)
        Else
            Call ControlarBotoes(ADICIONAR_REGISTRO)
        End If
    End Sub

    Private Sub CarregarIconeBotoes()
        ' Indexes into the main form's shared image list.
        btnAjuda.Image = frm_Principal.img_Menus.Images(7)
        btnCancelar.Image = frm_Principal.img_Menus.Images(6)
        btnEditar.Image = frm_Principal.img_Menus.Images(1)
        btnExcluir.Image = frm_Principal.img_Menus.Images(2)
        btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        bar_Menu.ImageList = frm_Principal.img_Menus
        btnNovo.Image = frm_Principal.img_Menus.Images(0)
        btnPesquisar.Image = frm_Principal.img_Menus.Images(3)
        btnSalvar.Image = frm_Principal.img_Menus.Images(5)
        btn_Sair.Image = frm_Principal.img_Menus.Images(9)
    End Sub

    ''' <summary>
    ''' Sets field editability and the enabled buttons for one mode; Habilita_Campo gets 1 as in
    ''' edit mode and 2 as in locate mode.
    ''' </summary>
    Private Sub ControlarBotoes(Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user with none of the three permissions gets fields set as in locate mode and
            ' every action button disabled, whatever Comando is.
            If Not _tbPermissoes.Fields("X_INCLUIR").Value AndAlso Not _tbPermissoes.Fields("X_EXCLUIR").Value AndAlso Not _tbPermissoes.Fields("X_ALTERAR").Value Then
                Call Habilita_Campo(2, Me)

                btnNovo.Enabled = False
                btnSalvar.Enabled = False
                btnEditar.Enabled = False
                btnExcluir.Enabled = False

            Else
                Select Case Comando
                    Case ADICIONAR_REGISTRO

                        ' Without X_INCLUIR, the new entry opens as in locate mode and Salvar
                        ' stays disabled.
                        Call Habilita_Campo(IIf(CBool(_tbPermissoes.Fields("X_INCLUIR").Value) = True, 1, 2), Me)
                        btnCancelar.Enabled = True
                        btnEditar.Enabled = False
                        ' Needs both flags; because the code box is not numeric here, pressing it
                        ' leads to Excluir's "Cancelar Cadastro?" branch.
                        btnExcluir.Enabled = CBool(_tbPermissoes.Fields("X_INCLUIR").Value) AndAlso CBool(_tbPermissoes.Fields("X_EXCLUIR").Value)
                        btnNovo.Enabled = False
                        btnSalvar.Enabled = CBool(_tbPermissoes.Fields("X_INCLUIR").Value)


                        Call InicializaCamposPorTag(Me.Controls)
                        Call frm_Principal.ErrorProvider.Clear()
                        txtNome.Focus()

                    Case ALTERAR_REGISTRO

                        ' Without X_ALTERAR nothing changes, so the buttons keep their previous
                        ' state.
                        If CBool(_tbPermissoes.Fields("X_ALTERAR").Value) = True Then

                            Call Habilita_Campo(1, Me)
                            btnCancelar.Enabled = True
                            btnEditar.Enabled = False
                            btnExcluir.Enabled = CBool(_tbPermissoes.Fields("X_EXCLUIR").Value)
                            btnSalvar.Enabled = True

                            Call SetarFocoBarMenu(Me, bar_Menu)

                            txtNome.Focus()
                        End If
                    Case LOCALIZAR_REGISTRO

                        Call Habilita_Campo(2, Me)
                        btnCancelar.Enabled = False
                        btnEditar.Enabled = CBool(_tbPermissoes.Fields("X_ALTERAR").Value)
                        btnExcluir.Enabled = False
                        btnNovo.Enabled = CBool(_tbPermissoes.Fields("X_INCLUIR").Value)
                        btnSalvar.Enabled = False


                        Call SetarFocoBarMenu(Me, bar_Menu)
                        Call frm_Principal.ErrorProvider.Clear()

                        ' Takes a snapshot of the loaded screen; from the second locate on, the
                        ' old and new snapshots go to Grava_Vetor_Dados_Tela, and the new one
                        ' becomes the baseline for the next locate.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_EMPRESAS_INTEGRACAO_CONEXAO_TRIBUTARIO", txtCodigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                        txtNome.Focus()
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()
        ' Deletes only a stored record (numeric code) while the delete button is enabled;
        ' otherwise the button acts as abandoning the entry.
        If btnExcluir.Enabled = True And IsNumeric(txtCodigo.Text) Then
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' Any answer other than No confirms; DefaultButton2 makes No the default.
            If MsgBox("Confirma Exclusão da Conexão de código " + txtCodigo.Text + "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) <> MsgBoxResult.No Then
                Call Loading_Inicia(False)
                Try
                    Deleta_RegTabela("TBL_EMPRESAS_INTEGRACAO_CONEXAO_TRIBUTARIO", "CD_CONEXAO", txtCodigo.Text)
                Catch ex As System.Exception
                    Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
                End Try

                ' False skips the unsaved-data prompt, since the record is gone.
                Call Novo(False)
            End If
        Else
            If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) <> MsgBoxResult.No Then
                Call Novo(False)
            End If
        End If
    End Sub

    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As System.Windows.Forms.Keys, Shift As Boolean)
        ' Any shortcut with Shift held is ignored.
        If Not Shift Then
            Select Case KeyCode
                Case Cd_Cancelar : Call Cancelar()
                Case Cd_Editar : Call Alterar()
                Case Cd_Excluir : Call Excluir()
                Case Cd_InfoTab : Call Informacao_Tabelas(Me, "TBL_EMPRESAS_INTEGRACAO_CONEXAO_TRIBUTARIO", "")
                Case Cd_Novo : Call Novo(True)
                Case Cd_Pesquisar : Call Pesquisar()
                Case Cd_Sair : Me.Close()
                Case Cd_Salvar : Call Gravar()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Returns False without saving unless the form is in add or edit mode and validation,
    ''' including the live connection test, succeeds.
    ''' </summary>
    Private Function Gravar() As Boolean
        If Not btnSalvar.Enabled Then
            Return False
        End If

        If Not ValidarDadosInformados() Then
            Return False
        End If

        If GravarDadosPorTag(Me.Controls, "TBL_EMPRESAS_INTEGRACAO_CONEXAO_TRIBUTARIO", "CD_CONEXAO", txtCodigo.Text) Then
            ' Set before the reload so that leaving the code box does not reload the record a
            ' second time.
            codigoAtual = txtCodigo.Text
            ' Reloads the saved row onto the screen and then switches to locate mode, which also
            ' takes the change snapshot.
            Call LocalizarDadosPorTag(Me.Controls, "TBL_EMPRESAS_INTEGRACAO_CONEXAO_TRIBUTARIO", "CD_CONEXAO", txtCodigo.Text)
            Call ControlarBotoes(LOCALIZAR_REGISTRO)

            If Not String.IsNullOrWhiteSpace(txtSenha.Text) Then
                txtSenha.Text = _criptografiaServico.Decifra(txtSenha.Text)
            End If

            Return True
        Else
            ' The failure path also runs Decifra on a non-blank password.
            If Not String.IsNullOrWhiteSpace(txtSenha.Text) Then
                txtSenha.Text = _criptografiaServico.Decifra(txtSenha.Text)
            End If

            Return False
        End If

    End Function

    Private Sub Localizar(codigoConexao As String)
        ' Cleared first so that no user name from the previous record remains if the lookup fails.
        txtUsuario.Text = ""

        If LocalizarDadosPorTag(Me.Controls, "TBL_EMPRESAS_INTEGRACAO_CONEXAO_TRIBUTARIO", "CD_CONEXAO", (codigoConexao)) Then
            Call ControlarBotoes(LOCALIZAR_REGISTRO)
            ' Val then CLng turns the text into a number for the filter, so " 7" becomes 7.
            Call LocalizarDadosSobreCadastro("TBL_EMPRESAS_INTEGRACAO_CONEXAO_TRIBUTARIO", stb_Usuarios, " CD_CONEXAO = " & CLng(Val(codigoConexao)))

            codigoAtual = txtCodigo.Text
        Else
            ' The code box still holds the searched code, which must be cleared before a new entry
            ' opens.
            txtCodigo.Text = "" 'Pois ela guarda o código da pesquisa

            ' Novo returns False when adding is not allowed or a save chosen in its prompt fails;
            ' the method then exits without the password step.
            If Novo(True) Then
                ' Goes back to the record held in codigoAtual, in edit mode, only when Novo left a
                ' non-empty code that differs from it.
                If Not txtCodigo.Text = "" AndAlso Not codigoAtual = txtCodigo.Text Then
                    Call Localizar(codigoAtual)
                    Call ControlarBotoes(ALTERAR_REGISTRO)
                End If
            Else
                Exit Sub
            End If
        End If

        If Not String.IsNullOrWhiteSpace(txtSenha.Text) Then
            txtSenha.Text = _criptografiaServico.Decifra(txtSenha.Text)
        End If
    End Sub

    Private Sub LiberarRecursos()
        ' State 1 is ADO's open state, so only an open recordset is closed.
        If Not _tbPermissoes Is Nothing AndAlso _tbPermissoes.State = 1 Then
            _tbPermissoes.Close()
            _tbPermissoes = Nothing
        End If

        Call Libera_Form(Me)
    End Sub

    Private Function Novo(validarRegistro As Boolean) As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        Call Application.DoEvents()

        ' False skips both the permission check and the save prompt; Excluir uses this after a
        ' delete.
        If validarRegistro = True Then
            If Not btnNovo.Enabled Then
                Return False
            End If

            ' Unsaved means edit mode (btnEditar off, btnSalvar on) with a name typed in.
            If Not btnEditar.Enabled AndAlso btnSalvar.Enabled AndAlso Not txtNome.Text = "" Then
                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    If ValidarDadosInformados() Then
                        ' When the user saves, the result is returned and the form stays on the
                        ' saved record instead of being cleared.
                        Return Gravar()
                    Else
                        Return False
                    End If
                End If
            End If
        End If

        Call ControlarBotoes(ADICIONAR_REGISTRO)
        ' 0 marks that no stored record is on screen.
        codigoAtual = 0
        frm_Principal.st_Status.Text = "Pronto."

        Return True
    End Function

    Private Sub Pesquisar()
        Dim confirmar As Boolean = True

        ' Prompts only when a code is present in edit mode, with No as the default; a failed save
        ' cancels the search.
        If Not txtCodigo.Text = "" AndAlso Not btnEditar.Enabled AndAlso MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
            confirmar = Gravar()
        End If

        If confirmar = True Then
            frm_Nome = Me.Name
            ' Codigo_Pesquisado is shared with the search dialog; the code left there after the
            ' dialog closes, including this 0, is passed to Localizar.
            Codigo_Pesquisado = 0
            ChamarFormularioPesquisa()

            Call Localizar(Codigo_Pesquisado)
        End If
    End Sub

    Private Function ValidarConexaoBanco() As Boolean

        Dim gerenciadorFirebird As New GerenciadorFirebirdPostgreSql()
        ' The connection is built from the current field values, with the password passed through
        ' Decifra first.
        gerenciadorFirebird.DefinirConexao(txtCodigo.Text, txtUsuario.Text, _criptografiaServico.Decifra(txtSenha.Text), txtNomeBanco.Text, txtServidor.Text, txtPorta.Text, txtNome.Text)

        Dim repoBase As New RepositorioBase(gerenciadorFirebird.RetornarStringConexao, gerenciadorFirebird.ObterTipoBanco)

        ' Only the failure path shows a message; success is silent.
        If (repoBase.TestarConexao()) Then
            Return True
        Else
            MsgBox("Conexão Invalida!" & vbCrLf & "Impossível conectar.", MsgBoxStyle.Critical, "Tentativa de Conexão")
            Return False
        End If

    End Function

    Private Function ValidarDadosInformados() As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        Call Application.DoEvents()

        ' Me.Controls lists only the form's direct children, so text boxes inside containers are
        ' not checked here.
        For Each campo As TextBox In Me.Controls.OfType(Of TextBox)()
            If String.IsNullOrWhiteSpace(campo.Text) Then
                ' The code is exempt because a new entry has no code yet.
                If Not campo.Equals(txtCodigo) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, campo, "É necessário informar o campo.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Next

        frm_Principal.st_Status.Text = "Pronto."

        ' Errors already on the provider from other validators also block saving, not only the
        ' blanks flagged above.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Validados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        Else
            ' The connection test runs only after every required field has passed.
            Return ValidarConexaoBanco()
        End If
    End Function

    Function ChamarFormularioPesquisa()
        frm_Nome = Me.Name
        Codigo_Pesquisado = 0

        Dim args As New ParametrosPesquisa()
        args.tituloFormulario = "Pesquisa de Conexões"

        args.AdicionarColunaGrid("Código", "CD_CONEXAO", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        args.AdicionarColunaGrid("Nome", "DS_CONEXAO", True, 400, True, True, DataGridViewContentAlignment.NotSet)
        args.AdicionarColunaGrid("Servidor", "DS_SERVIDOR", False, 300, True, False, DataGridViewContentAlignment.NotSet)

        args.tabelaPesquisa = "TBL_EMPRESAS_INTEGRACAO_CONEXAO_TRIBUTARIO"
        args.sqlPesquisa = "SELECT * from TBL_EMPRESAS_INTEGRACAO_CONEXAO_TRIBUTARIO"

        ' Shown modally, so Pesquisar's call to Localizar runs only after the dialog closes.
        Dim pesquisa As New frmPesquisaPadraoPraticagem(args, 0)
        pesquisa.ShowDialog()
    End Function
#End Region
End Class
