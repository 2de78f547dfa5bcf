' Drives a Windows Forms data-entry screen for the TBL_PRATICAGEM_TIPO_REBOCADOR table, whose
' editable field is the propulsion text box. Shared helpers load, save, delete and search records
' by matching controls to columns through their Tag. ControlarBotoes is the only method here that
' sets button Enabled states; it moves the form between add, edit and located states according to
' the user's permission recordset. A disabled Edit button is read elsewhere as "add or edit in
' progress", which closing, Novo and Pesquisar check before discarding input. codigoAtual
' remembers the code last located or saved.
Imports ADODB

Public Class frmPraticagemTipoRebocadores
#Region "< Atributos > "
    ''' <summary>
    ''' Permission row for the current user, filled on load; its X_INCLUIR, X_ALTERAR and X_EXCLUIR
    ''' flags gate every state change in ControlarBotoes and the save prompt on closing, and it is
    ''' closed in LiberarRecursos.
    ''' </summary>
    Private _tbPermissoes As Recordset
    ''' <summary>
    ''' Code of the record last located or saved, reset to 0 by Novo; compared with txtCodigo.Text
    ''' so leaving the code box on the record already shown does not reload it.
    ''' </summary>
    Private codigoAtual As Object = 0

    'Variáveis que servem como base no controle de alterações feitas nos registros.
    Private Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Holds one element until ControlarBotoes stores a screen snapshot in it, so the audit step
    ''' writes nothing for the first located state and only compares later ones against this
    ''' baseline.
    ''' </summary>
    Private Vetor_Dados_Anterior(0) As String

    'Variáveis de controle do botões do menu.
    Private Const ADICIONAR_REGISTRO As Byte = 1
    Private Const ALTERAR_REGISTRO As Byte = 2
    Private Const LOCALIZAR_REGISTRO As Byte = 3
#End Region

#Region "< Métodos Gatilhos / Click > "
    ''' <summary>
    ''' Permissions are fetched here into _tbPermissoes, which ControlarBotoes and the closing
    ''' handler read later; a failure in any setup step goes to Trata_Erros instead of propagating.
    ''' </summary>
    Private Sub frmPraticagemTipoRebocadores_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim tbOrder As nMivorio.TabOrder.TabOrderManager

        tbOrder = New nMivorio.TabOrder.TabOrderManager(Me)

        Try
            tbOrder.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)
            Get_Permissao_Usuario(_tbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Configuracoes_Formulario(Me)

            CarregarIconeBotoes()
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza Do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Function-key shortcuts are routed to the same actions as the toolbar buttons.
    ''' </summary>
    Private Sub frmPraticagemTipoRebocadores_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmPraticagemTipoRebocadores_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        'Controle no Pressionamento de Teclas
        Enter_Tab(Me, e)
    End Sub

    Private Sub frmPraticagemTipoRebocadores_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        LiberarRecursos()
    End Sub

    ''' <summary>
    ''' Only users with change permission get a save prompt. Cancel keeps the form open; Yes keeps
    ''' it open when Gravar fails; No clears validation markers. Dispose is called only when the
    ''' reason is MdiFormClosing, the reason the Escape handler passes in.
    ''' </summary>
    Private Sub Evento_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If _tbPermissoes!X_Alterar = True Then
                If Not Me.btnEditar.Enabled Then
                    ' vbDefaultButton3 makes Cancel the default answer, so pressing Enter neither
                    ' saves nor discards.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbYesNoCancel + vbQuestion + vbDefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True
                        Case vbYes
                            If Gravar() Then
                                If e.CloseReason = CloseReason.MdiFormClosing Then
                                    Me.Dispose()
                                End If
                            Else
                                e.Cancel = True
                            End If
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                ElseIf e.CloseReason = CloseReason.MdiFormClosing Then
                    Me.Dispose()
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btnNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNovo.Click
        Novo(True)
    End Sub

    Private Sub btnSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalvar.Click
        Gravar()
    End Sub

    Private Sub btnEditar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditar.Click
        Alterar()
    End Sub

    Private Sub btnExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcluir.Click
        Excluir()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Cancelar()
    End Sub

    Private Sub btnInformacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInformacao.Click
        Informacao_Tabelas(Me, "TBL_PRATICAGEM_TIPO_REBOCADOR", "")
    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    Private Sub btnPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPesquisar.Click
        Pesquisar()
    End Sub

    ''' <summary>
    ''' Escape runs the closing logic directly with a built MdiFormClosing argument. For a user with
    ''' change permission, the Yes, No and not-editing paths then dispose the form without calling
    ''' Close. With Cancel, or without that permission, nothing happens because the argument is
    ''' discarded.
    ''' </summary>
    Private Sub bar_Menu_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown
        If e.KeyCode = Keys.Escape Then
            Dim closArgs As New FormClosingEventArgs(CloseReason.MdiFormClosing, True)
            Evento_FormClosing(Me, closArgs)
        End If
    End Sub

    ''' <summary>
    ''' Works only for a numeric code; the table name and code reach the change-log search through
    ''' the shared globals frm_Nome and Codigo_Pesquisado.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As System.Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(txtCodigo.Text) Then
            frm_Nome = "TBL_PRATICAGEM_TIPO_REBOCADOR"
            Codigo_Pesquisado = txtCodigo.Text
            Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If
    End Sub

    ''' <summary>
    ''' Leaving the code box with a new code loads that record; an empty box or the code already
    ''' shown does nothing.
    ''' </summary>
    Private Sub txtCodigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodigo.Validating
        If txtCodigo.Text <> "" AndAlso Not txtCodigo.Text = codigoAtual Then
            Localizar(txtCodigo.Text)
        End If
    End Sub

    Private Sub txtCodigo_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress
        ' The typed character is replaced by the character whose code Numeros returns for it.
        e.KeyChar = ChrW(Numeros(AscW(e.KeyChar)))
    End Sub

    Private Sub txtPropulsao_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtPropulsao.Validating
        ' Called without a message once the field has text, unlike ValidarDadosInformados, which
        ' passes the required-field message when it is empty.
        If txtPropulsao.Text <> "" Then Provider_Erro(frm_Principal.ErrorProvider, txtPropulsao)
    End Sub

    Private Sub txtPropulsao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPropulsao.KeyDown
        ' Enter in the propulsion box saves; Gravar checks btnSalvar.Enabled itself, so Enter has
        ' no effect outside add or edit mode.
        If e.KeyCode = Keys.Enter Then Gravar()
    End Sub
#End Region

#Region "< Métodos Privados > "
    ''' <summary>
    ''' Indexes into the main form's shared image list, so these icons depend on that list's order.
    ''' </summary>
    Private Sub CarregarIconeBotoes()
        btnAjuda.Image = frm_Principal.img_Menus.Images(7)
        btnCancelar.Image = frm_Principal.img_Menus.Images(6)
        btnEditar.Image = frm_Principal.img_Menus.Images(1)
        btnExcluir.Image = frm_Principal.img_Menus.Images(2)
        btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        Me.bar_Menu.ImageList = frm_Principal.img_Menus
        Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        btnNovo.Image = frm_Principal.img_Menus.Images(0)
        btnPesquisar.Image = frm_Principal.img_Menus.Images(3)
        btnSalvar.Image = frm_Principal.img_Menus.Images(5)
        btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
    End Sub

    ''' <summary>
    ''' On a hit, applies the located state, stores the code in codigoAtual and passes stb_Usuarios
    ''' plus a key filter to LocalizarDadosSobreCadastro; Val makes the filter numeric, e.g. "12"
    ''' gives " CD_PRATICAGEM_TIPO_REBOCADOR = 12". On a miss the code box is cleared and a new
    ''' record is started.
    ''' </summary>
    Private Sub Localizar(ByVal codigoTipoRebocador As String,
                          Optional ByVal setarFoco As Boolean = False)
        If LocalizarDadosPorTag(Me.Controls, "TBL_PRATICAGEM_TIPO_REBOCADOR", "CD_PRATICAGEM_TIPO_REBOCADOR", codigoTipoRebocador) Then
            ControlarBotoes(LOCALIZAR_REGISTRO)
            codigoAtual = txtCodigo.Text

            LocalizarDadosSobreCadastro("TBL_PRATICAGEM_TIPO_REBOCADOR", stb_Usuarios, " CD_PRATICAGEM_TIPO_REBOCADOR = " & Val(codigoTipoRebocador))
        Else
            txtCodigo.Text = ""
            If Novo(True) Then
                ' Reloads codigoAtual and returns to edit mode only when Novo left a code in the
                ' box that differs from it.
                If txtCodigo.Text <> "" AndAlso Not codigoAtual = txtCodigo.Text Then
                    Localizar(codigoAtual)
                    ControlarBotoes(ALTERAR_REGISTRO)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shortcuts act only without Shift. Alterar, Gravar and Novo check their own button's Enabled
    ''' state, so those shortcuts follow the toolbar.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As Keys,
                                        ByVal Shift As Boolean)
        If Shift = False Then
            Select Case KeyCode
                Case Cd_Cancelar
                    Cancelar()
                Case Cd_Editar
                    Alterar()
                Case Cd_Excluir
                    Excluir()
                Case Cd_InfoTab
                    Informacao_Tabelas(Me, "TBL_PRATICAGEM_TIPO_REBOCADOR", "")
                Case Cd_Novo
                    Novo(True)
                Case Cd_Pesquisar
                    Pesquisar()
                Case Cd_Sair
                    Me.Close()
                Case Cd_Salvar
                    Gravar()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Saves only when Save is enabled and validation passes. On success the code becomes
    ''' codigoAtual and the located state is applied, which also runs the audit snapshot. False
    ''' tells callers to keep the form open or stop a search.
    ''' </summary>
    Private Function Gravar() As Boolean
        If btnSalvar.Enabled AndAlso ValidarDadosInformados() Then
            If GravarDadosPorTag(Me.Controls, "TBL_PRATICAGEM_TIPO_REBOCADOR", "CD_PRATICAGEM_TIPO_REBOCADOR", txtCodigo.Text) Then
                codigoAtual = txtCodigo.Text
                ControlarBotoes(LOCALIZAR_REGISTRO)

                Return True
            End If
        End If

        Return False
    End Function

    Private Sub Alterar()
        If btnEditar.Enabled Then
            ControlarBotoes(ALTERAR_REGISTRO)
            txtPropulsao.Focus()
        End If
    End Sub

    Private Sub Excluir()
        ' With Delete enabled and a numeric code, asks and deletes; otherwise the same action
        ' offers to discard the current entry. Any answer other than No proceeds. After a delete
        ' attempt, even one that failed and was reported, Novo(False) resets the form without the
        ' save prompt.
        If btnExcluir.Enabled And IsNumeric(txtCodigo.Text) Then
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If MsgBox("Confirma Exclusão do Tipo de Rebocador de código " & txtCodigo.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) <> MsgBoxResult.No Then
                Loading_Inicia(False)

                Try
                    Deleta_RegTabela("TBL_PRATICAGEM_TIPO_REBOCADOR", "CD_PRATICAGEM_TIPO_REBOCADOR", txtCodigo.Text)
                Catch ex As Exception
                    Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
                End Try

                Novo(False)
            End If
        Else
            If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) <> MsgBoxResult.No Then
                Novo(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Marks the propulsion box when it is empty. Verifica_ErrorProvider then checks every marker
    ''' on the form, so errors set by other Validating handlers also block the save, and
    ''' Seta_Foco_Erro moves focus to a marked control.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        Application.DoEvents()

        If String.IsNullOrEmpty(txtPropulsao.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txtPropulsao, "É necessário informar a propulsão do tipo de rebocador.")

        frm_Principal.st_Status.Text = "Pronto."
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' False skips the New-button check and the save prompt; delete and discard use it. With True,
    ''' returns False when New is disabled. In add or edit mode with text typed, a Yes answer
    ''' returns the save result and leaves the saved record shown instead of clearing. Otherwise
    ''' switches to add mode with codigoAtual at 0.
    ''' </summary>
    Private Function Novo(ByVal validarRegistro As Boolean) As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        Application.DoEvents()

        If validarRegistro Then
            If Not btnNovo.Enabled Then Return False

            If Not btnEditar.Enabled AndAlso btnSalvar.Enabled Then
                If txtPropulsao.Text <> "" AndAlso MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                    If ValidarDadosInformados() Then
                        Return Gravar()
                    Else
                        Return False
                    End If
                End If
            End If
        End If

        ControlarBotoes(ADICIONAR_REGISTRO)

        codigoAtual = 0

        frm_Principal.st_Status.Text = "Pronto."
        Return True
    End Function

    Private Sub Cancelar()
        ' A numeric lblCodigo text is taken as the record to restore, so it is reloaded and
        ' unsaved edits are dropped; otherwise the form is reset for a new entry.
        If IsNumeric(lblCodigo.Text) Then
            Localizar(lblCodigo.Text)
        Else
            ControlarBotoes(ADICIONAR_REGISTRO)
        End If
    End Sub

    Private Sub Pesquisar()
        Dim CanExecute As Boolean = True

        ' Offers to save only when lblCodigo has text and the form is in add or edit mode; a
        ' failed save cancels the search.
        If lblCodigo.Text <> "" AndAlso Not btnEditar.Enabled AndAlso _
           MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
            CanExecute = Gravar()
        End If

        If CanExecute Then
            ChamarFormularioPesquisa()
            ' ShowDialog blocks, so Codigo_Pesquisado is read after the dialog closes. It stays 0
            ' when the dialog is closed without a choice, and the record shown is kept.
            If Codigo_Pesquisado <> 0 Then Localizar(Codigo_Pesquisado)
        End If
    End Sub

    ''' <summary>
    ''' Without include, delete or change permission the form is locked whatever the command. In add
    ''' mode Tag-bound fields are initialised and Habilita_Campo gets mode 1 only with include
    ''' permission. Edit mode does nothing without change permission. Located mode locks fields and
    ''' runs the audit.
    ''' </summary>
    Private Sub ControlarBotoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If Not _tbPermissoes!X_INCLUIR AndAlso _
               Not _tbPermissoes!X_EXCLUIR AndAlso _
               Not _tbPermissoes!X_ALTERAR Then
                Habilita_Campo(2, Me)
                btnNovo.Enabled = False
                btnSalvar.Enabled = False
                btnEditar.Enabled = False
                btnExcluir.Enabled = False
            Else
                Select Case Comando
                    Case ADICIONAR_REGISTRO
                        Habilita_Campo(IIf(_tbPermissoes!X_INCLUIR, 1, 2), Me)
                        InicializaCamposPorTag(Me.Controls)
                        btnCancelar.Enabled = True
                        btnEditar.Enabled = False
                        ' In add mode Delete needs both include and delete permission.
                        btnExcluir.Enabled = _tbPermissoes!X_INCLUIR AndAlso _tbPermissoes!X_EXCLUIR
                        btnNovo.Enabled = False
                        btnSalvar.Enabled = _tbPermissoes!X_INCLUIR
                        'Setar foco no primeiro campo
                        txtPropulsao.Focus()
                        frm_Principal.ErrorProvider.Clear()
                    Case ALTERAR_REGISTRO
                        If _tbPermissoes!X_ALTERAR Then
                            Habilita_Campo(1, Me)
                            btnCancelar.Enabled = True
                            btnEditar.Enabled = False
                            btnExcluir.Enabled = _tbPermissoes!X_EXCLUIR
                            btnSalvar.Enabled = True
                            'Setar foco em uma aba se ela estiver oculta
                            SetarFocoBarMenu(Me, bar_Menu)
                            'Setar foco no primeiro campo
                            txtPropulsao.Focus()
                        End If
                    Case LOCALIZAR_REGISTRO
                        Habilita_Campo(2, Me)
                        btnCancelar.Enabled = False
                        btnEditar.Enabled = _tbPermissoes!X_ALTERAR
                        btnExcluir.Enabled = False
                        btnNovo.Enabled = _tbPermissoes!X_INCLUIR
                        btnSalvar.Enabled = False
                        'Setar foco em uma aba se ela estiver oculta
                        SetarFocoBarMenu(Me, bar_Menu)

                        'Limpa Erros
                        frm_Principal.ErrorProvider.Clear()

                        'Auditar Dados
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' When an earlier snapshot exists, both snapshots go to
                        ' Grava_Vetor_Dados_Tela under the record's code; the current one then
                        ' becomes the baseline for the next locate or save.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_PRATICAGEM_TIPO_REBOCADOR", txtCodigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' State 1 is ADODB's open state, so Close is called only on an open recordset before the
    ''' reference is dropped.
    ''' </summary>
    Private Sub LiberarRecursos()
        'Liberação dos Recordset
        If _tbPermissoes.State = 1 Then _tbPermissoes.Close()
        _tbPermissoes = Nothing
        'Realiza procedimentos para liberação de recursos do form
        Libera_Form(Me)
    End Sub

    ''' <summary>
    ''' Sets frm_Nome to this form and clears Codigo_Pesquisado, then opens the shared search dialog
    ''' over the table with a code column and a propulsion column. The dialog reports the chosen
    ''' code through Codigo_Pesquisado, which Pesquisar reads.
    ''' </summary>
    Public Function ChamarFormularioPesquisa() As Object
        frm_Nome = Me.Name
        Codigo_Pesquisado = Nothing

        Dim parametrosPesq As New ParametrosPesquisa

        parametrosPesq.tituloFormulario = "Pesquisa de Tipos de Rebocadores"
        parametrosPesq.AdicionarColunaGrid("Código", "CD_PRATICAGEM_TIPO_REBOCADOR", False, 200)
        parametrosPesq.AdicionarColunaGrid("Propulsao", "DS_PROPULSAO", True, 540)
        parametrosPesq.tabelaPesquisa = "TBL_PRATICAGEM_TIPO_REBOCADOR"
        parametrosPesq.sqlPesquisa = "SELECT CD_PRATICAGEM_TIPO_REBOCADOR, DS_PROPULSAO FROM TBL_PRATICAGEM_TIPO_REBOCADOR "

        Dim pesquisa As New frmPesquisaPadraoPraticagem(parametrosPesq, 0)
        pesquisa.ShowDialog()
    End Function
#End Region

End Class
