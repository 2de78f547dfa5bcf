''' <summary>
''' Adds, edits, deletes and searches rows of TBL_PRATICAGEM_BANDEIRA through a data-entry form
''' whose toolbar buttons and shortcut keys route to Novo, Alterar, Gravar, Excluir, Cancelar,
''' Pesquisar and Localizar. Each of these ends in ControlarBotoes, which switches the form between
''' add, edit and located modes by enabling fields and buttons according to the permission
''' recordset. The enabled state of btnEditar and btnSalvar doubles as the form's state: a disabled
''' Editar button means a record is being added or edited and may be unsaved. On each locate or save
''' the screen values are snapshotted into two arrays so that a save can write a change history. The
''' permission recordset is passed to Get_Permissao_Usuario in Load and closed in LiberarRecursos
''' when the form closes.
''' </summary>
Public Class frmPraticagemBandeiras

    ''' <summary>
    ''' Every read of X_INCLUIR, X_ALTERAR and X_EXCLUIR goes through this recordset, so it has to
    ''' be populated before any button handling or closing logic runs.
    ''' </summary>
    Private _tbPermissoes As ADODB.Recordset
    ''' <summary>
    ''' Code of the record last located or saved, and 0 after Novo; being an Object it holds an
    ''' Integer after Novo and a String afterwards, so comparisons with txtCodigo.Text are
    ''' late-bound.
    ''' </summary>
    Private codigoAtual As Object = 0
    ''' <summary>
    ''' Both snapshot arrays start with one element, and ControlarBotoes treats a length of 1 as no
    ''' snapshot at all.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' The three constants are the only Comando values ControlarBotoes acts on.
    ''' </summary>
    Private Const ADICIONAR_REGISTRO As Byte = 1
    Private Const ALTERAR_REGISTRO As Byte = 2
    Private Const LOCALIZAR_REGISTRO As Byte = 3

    ''' <summary>
    ''' Any exception in these setup steps skips the remaining ones and is reported through
    ''' Trata_Erros; ControlarBotoes is not run here, so buttons keep their designer state until the
    ''' first action.
    ''' </summary>
    Private Sub frmPraticagemBandeiras_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim gerenciadorTab As New nMivorio.TabOrder.TabOrderManager(Me)

        Try
            gerenciadorTab.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)
            Get_Permissao_Usuario(_tbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Configuracoes_Formulario(Me)
            CarregarIconeBotoes()

        Catch ex As Exception
            ' The message gets the method name appended, e.g. "msg" becomes "msg" + newline +
            ' "Natureza Do Evento: frmPraticagemBandeiras_Load".
            Trata_Erros(String.Format("{0}{1}Natureza Do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shortcuts typed in child controls reach this form-level handler only when the form's
    ''' KeyPreview is set.
    ''' </summary>
    Private Sub frmPraticagemBandeiras_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyClass.KeyDown
        Call ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmPraticagemBandeiras_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyClass.KeyPress
        Enter_Tab(Me, e)
    End Sub

    Private Sub frmPraticagemBandeiras_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call LiberarRecursos()
    End Sub

    Private Sub Evento_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' The save prompt is offered only to users with X_Alterar; without it the close goes
            ' ahead with no prompt and no Dispose call.
            If _tbPermissoes.Fields("X_Alterar").Value = True Then
                If btnEditar.Enabled = False Then
                    ' The style values add up as AbortRetryIgnore (2) + OkCancel (1) = 3, the
                    ' YesNoCancel button set, plus a question icon and the third button, Cancel,
                    ' as default.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbAbortRetryIgnore + vbQuestion + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                        Case MsgBoxResult.Yes
                            ' A failed save cancels the close so the user can correct the fields
                            ' instead of losing them.
                            If Gravar() Then
                                ' Dispose is called only for MdiFormClosing, which is also the
                                ' reason the Escape handler passes in; other close reasons finish
                                ' the close normally.
                                If e.CloseReason = CloseReason.MdiFormClosing Then
                                    [Dispose]()
                                End If
                            Else
                                e.Cancel = True
                            End If
                        Case MsgBoxResult.No
                            ' Error icons live on the main form's shared ErrorProvider, so
                            ' discarding the record must clear them or they would stay visible.
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                [Dispose]()
                            End If
                    End Select
                Else
                    ' Editar enabled means the located, unedited mode, so there is nothing to
                    ' save.
                    If e.CloseReason = CloseReason.MdiFormClosing Then
                        [Dispose]()
                    End If
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name(), Me.Name, Nothing)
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
        Call Informacao_Tabelas(Me, "TBL_PRATICAGEM_BANDEIRA", "")
    End Sub

    Private Sub btnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click
        Call Pesquisar()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Call Me.Close()
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Only a numeric code can be looked up; the plural table name here matches the one given
        ' to Grava_Vetor_Dados_Tela, not the singular data table name.
        If IsNumeric(txtCodigo.Text) Then
            frm_Nome = "TBL_PRATICAGEM_BANDEIRAS"
            Codigo_Pesquisado = CLng(txtCodigo.Text)
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txtBandeira_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtBandeira.Validating
        ' The error is only cleared here, never set; an empty name is flagged by
        ' ValidarDadosInformados at save time.
        If txtBandeira.Text <> "" Then
            Provider_Erro(frm_Principal.ErrorProvider, txtBandeira, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txtCodigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodigo.Validating
        ' Leaving the field with the same code does not reload, so tabbing through an edited
        ' record keeps its unsaved changes.
        If txtCodigo.Text <> "" AndAlso Not txtCodigo.Text = codigoAtual Then
            Call Localizar(txtCodigo.Text)
        End If
    End Sub

    Private Sub cmbTipoBandeira_KeyDown(ByVal sender As Object,
                                        ByVal e As System.Windows.Forms.KeyEventArgs) _
                                        Handles cmbTipoBandeira.KeyDown
        ' Gravar checks btnSalvar.Enabled itself, so Enter here does nothing in located mode.
        If e.KeyCode = Keys.Enter Then
            Call Gravar()
        End If
    End Sub

    Private Sub txtCodigo_KeyPress(ByVal sender As Object,
                                   ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                   Handles txtCodigo.KeyPress
        ' The typed character is replaced by the code Numeros returns for it, so whatever key
        ' filtering this field has lives there.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub bar_Menu_PreviewKeyDown(sender As Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown
        If e.KeyCode = Keys.Escape Then
            ' Runs the closing logic directly with Cancel preset to True and reason
            ' MdiFormClosing: choosing Cancel or a failed save leaves the form open, while a
            ' successful save, No, or the located mode disposes the form.
            Dim formClosingArgs As New FormClosingEventArgs(CloseReason.MdiFormClosing, True)
            Evento_FormClosing(Me, formClosingArgs)
        End If
    End Sub

    Private Sub CarregarIconeBotoes()
        ' Icons are fixed positions in the main form's img_Menus list, so reordering that list
        ' changes these buttons; index 96 needs at least 97 images.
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
        btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
    End Sub

    ''' <summary>
    ''' On success the prior snapshot is emptied so the locate takes a fresh snapshot without
    ''' writing history; on failure the form falls back to a new record.
    ''' </summary>
    Private Sub Localizar(codigoBandeira As String)
        If LocalizarDadosPorTag(Me.Controls,
                                "TBL_PRATICAGEM_BANDEIRA",
                                "CD_PRATICAGEM_BANDEIRA",
                                codigoBandeira) Then
            ReDim Vetor_Dados_Anterior(0)
            Call ControlarBotoes(LOCALIZAR_REGISTRO)
            codigoAtual = txtCodigo.Text

            ' The filter uses Val, so a code of "12" gives " CD_PRATICAGEM_BANDEIRA = 12", and
            ' leading digits such as "12a" also give 12.
            LocalizarDadosSobreCadastro("TBL_PRATICAGEM_BANDEIRA",
                                        stb_Usuarios,
                                        String.Format(" CD_PRATICAGEM_BANDEIRA = {0}", Val(codigoBandeira)))
        Else
            ' The code box is cleared before Novo so the unknown code is not kept in the new
            ' record; Novo(True) can still prompt to save pending changes.
            txtCodigo.Text = ""
            If Novo(True) Then
                ' The reload branch runs only when, after Novo returns, the code box holds a value
                ' that differs from codigoAtual.
                If txtCodigo.Text <> "" AndAlso Not codigoAtual = txtCodigo.Text Then
                    Localizar(codigoAtual)
                    Call ControlarBotoes(ALTERAR_REGISTRO)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any shortcut pressed together with Shift is ignored; otherwise the first Cd_ value matching
    ''' the key decides the action.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As Keys, Shift As Boolean)

        If Shift = False Then
            Select Case KeyCode
                Case Cd_Cancelar
                    Call Cancelar()
                Case Cd_Editar
                    Call Alterar()
                Case Cd_Excluir
                    Call Excluir()
                Case Cd_InfoTab
                    Call Informacao_Tabelas(Me, "TBL_PRATICAGEM_BANDEIRA", "")
                Case Cd_Novo
                    Call Novo(True)
                Case Cd_Pesquisar
                    Call Pesquisar()
                Case Cd_Sair
                    Call Me.Close()
                Case Cd_Salvar
                    Call Gravar()
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Returns False without saving when Salvar is disabled (located mode or no include permission)
    ''' or validation fails; FormClosing, Novo and Pesquisar depend on this result to decide whether
    ''' to continue.
    ''' </summary>
    Private Function Gravar() As Boolean
        If Not btnSalvar.Enabled Then
            Return False
        End If

        If Not ValidarDadosInformados() Then
            Return False
        End If

        If GravarDadosPorTag(Me.Controls,
                             "TBL_PRATICAGEM_BANDEIRA",
                             "CD_PRATICAGEM_BANDEIRA",
                             txtCodigo.Text) Then
            ' codigoAtual is read from the code box after the save, so whatever code the save
            ' leaves there becomes the current one; the located mode then snapshots the screen and
            ' writes history.
            codigoAtual = txtCodigo.Text
            Call ControlarBotoes(LOCALIZAR_REGISTRO)
            Return True
        End If

        Return False
    End Function

    Private Sub Alterar()
        ' btnEditar is enabled only in located mode with X_ALTERAR, so a shortcut key cannot start
        ' an edit without that permission.
        If Not btnEditar.Enabled Then
            Exit Sub
        End If

        Call ControlarBotoes(ALTERAR_REGISTRO)
        txtBandeira.Focus()
    End Sub

    Private Sub Excluir()
        Dim Result As Integer

        ' With a numeric code and Excluir enabled the row is deleted; otherwise the button acts as
        ' a discard of the unsaved record.
        If (btnExcluir.Enabled) And (IsNumeric(txtCodigo.Text)) Then
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()
            ' vbDefaultButton2 makes No the default, so pressing Enter declines the deletion.
            Result = MsgBox(String.Format("Confirma Exclusão da bandeira de código {0}?", txtCodigo.Text),
                            vbQuestion + vbYesNo + vbDefaultButton2,
                            My.Application.Info.Title)
            If Result = vbNo Then
                Exit Sub
            Else
                Call Loading_Inicia(False)
                Try
                    Deleta_RegTabela(("TBL_PRATICAGEM_BANDEIRA"), ("CD_PRATICAGEM_BANDEIRA"), txtCodigo.Text)
                Catch ex As Exception
                    Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}",
                                              ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod.Name),
                                              Me.Name, Nothing)
                End Try

                ' Novo(False) runs even when the delete raised an error, and it skips the save
                ' prompt because the record is being thrown away.
                Call Novo(False)
            End If
        Else
            Result = MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title)
            If Result = vbNo Then
                Exit Sub
            Else
                Call Novo(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Errors accumulate on the shared ErrorProvider rather than being returned, so the result
    ''' rests on Verifica_ErrorProvider; the name error set here is cleared by
    ''' txtBandeira_Validating once text is entered, or by the ErrorProvider.Clear calls in
    ''' ControlarBotoes and FormClosing.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        System.Windows.Forms.Application.DoEvents()

        If String.IsNullOrEmpty(txtBandeira.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider,
                          txtBandeira,
                          "É necessário informar o nome da Bandeira.",
                          ErrorIconAlignment.MiddleLeft)
        End If

        frm_Principal.st_Status.Text = "Pronto."

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!",
                   MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' With validarRegistro False every check and prompt is skipped; with True it stops when Novo
    ''' is disabled and, if an add or edit has a name typed, offers to save first.
    ''' </summary>
    Private Function Novo(ByVal validarRegistro As Boolean) As Boolean
        Dim result As Integer
        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        System.Windows.Forms.Application.DoEvents()

        If validarRegistro Then
            If btnNovo.Enabled = False Then
                Return False
            End If

            If btnEditar.Enabled = False Then
                If btnSalvar.Enabled Then
                    If txtBandeira.Text <> "" Then
                        result = MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title)
                        If result = vbYes Then
                            If ValidarDadosInformados() Then
                                ' Answering Yes returns the save result without switching to add
                                ' mode, so the user stays on the saved record; answering No falls
                                ' through and blanks the form.
                                Return Gravar()
                            Else
                                Return False
                            End If
                        End If
                    End If
                End If
            End If
        End If

        Call ControlarBotoes(ADICIONAR_REGISTRO)
        ' Resetting to 0 makes any code typed next differ from codigoAtual, so
        ' txtCodigo_Validating will locate it.
        codigoAtual = 0

        frm_Principal.st_Status.Text = "Pronto."

        Return True
    End Function

    Private Sub Cancelar()
        'Verifica se o Objeto esta preenchido com um numero
        If IsNumeric(txtCodigo.Text) Then
            ' Reloading from the database discards unsaved edits and returns to located mode; a
            ' non-numeric code instead gives a blank new record.
            Call Localizar(txtCodigo.Text)
        Else
            Call ControlarBotoes(ADICIONAR_REGISTRO)
        End If
    End Sub

    Private Sub Pesquisar()
        ' Starts True, so the search opens unless the user chose to save and the save failed.
        Dim salvar As Boolean = True

        If txtBandeira.Text <> "" Then
            If btnEditar.Enabled = False Then
                If MsgBox("Salvar Registro?",
                          vbQuestion + vbYesNo + vbDefaultButton2,
                          My.Application.Info.Title) = vbYes Then
                    salvar = Gravar()
                End If
            End If
        End If

        If salvar Then
            ChamarFormularioPesquisa()
            ' Codigo_Pesquisado is reset to 0 before the dialog opens, so it stays 0 unless the
            ' dialog stores a picked code; closing without a pick keeps the record shown.
            If Codigo_Pesquisado <> 0 Then
                Localizar(Codigo_Pesquisado)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A user with none of the three permissions gets locked fields and disabled buttons whatever
    ''' the Comando, and no snapshot or history is taken.
    ''' </summary>
    Private Sub ControlarBotoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            'Se Tiver Permissão de Somente Consultar os Dados, Então
            If (Not _tbPermissoes.Fields("X_INCLUIR").Value) _
            AndAlso (Not _tbPermissoes.Fields("X_EXCLUIR").Value) _
            AndAlso (Not _tbPermissoes.Fields("X_ALTERAR").Value) Then
                Call Habilita_Campo(2, Me)
                btnNovo.Enabled = False
                btnSalvar.Enabled = False
                btnEditar.Enabled = False
                btnExcluir.Enabled = False
            Else

                Select Case Comando
                    Case ADICIONAR_REGISTRO
                        ' Habilita_Campo receives 1 in edit mode and in add mode with include
                        ' permission, and 2 otherwise; e.g. a user with only X_ALTERAR gets 2 here
                        ' and Salvar disabled.
                        Call Habilita_Campo(IIf(_tbPermissoes.Fields("X_INCLUIR").Value, 1, 2), Me)
                        btnCancelar.Enabled = True
                        btnEditar.Enabled = False
                        ' In add mode Excluir needs both include and delete permission, and there
                        ' it reaches the discard prompt because the code is not numeric.
                        btnExcluir.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value AndAlso _tbPermissoes.Fields("X_EXCLUIR").Value
                        btnNovo.Enabled = False
                        btnSalvar.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value

                        'Inicializa os Campos do Formulário com a Propriedade Tag
                        InicializaCamposPorTag(Controls)

                        frm_Principal.ErrorProvider.Clear()

                        txtBandeira.Focus()
                    Case ALTERAR_REGISTRO
                        ' Without X_ALTERAR this mode changes nothing and the form stays in its
                        ' current mode.
                        If _tbPermissoes.Fields("X_ALTERAR").Value Then
                            Call Habilita_Campo(1, Me)
                            btnCancelar.Enabled = True
                            btnEditar.Enabled = False
                            btnExcluir.Enabled = _tbPermissoes.Fields("X_EXCLUIR").Value
                            btnSalvar.Enabled = True
                            SetarFocoBarMenu(Me, bar_Menu)

                            txtBandeira.Focus()
                        End If
                    Case LOCALIZAR_REGISTRO
                        Call Habilita_Campo(2, Me)
                        btnCancelar.Enabled = False
                        btnEditar.Enabled = _tbPermissoes.Fields("X_ALTERAR").Value
                        btnExcluir.Enabled = False
                        btnNovo.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                        btnSalvar.Enabled = False
                        SetarFocoBarMenu(Me, bar_Menu)

                        frm_Principal.ErrorProvider.Clear()

                        ' The screen is snapshotted on every locate or save. Localizar empties the
                        ' prior snapshot first, so only a save hands both to Grava_Vetor_Dados_Tela
                        ' for the change history.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' Length > 1 is the test for an emptied snapshot, since ReDim(0) and the
                        ' field initializers leave one element.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me,
                                                        "TBL_PRATICAGEM_BANDEIRAS",
                                                        txtCodigo.Text,
                                                        Vetor_Dados_Atual,
                                                        Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}",
                                      ex.Message, vbNewLine,
                                      System.Reflection.MethodBase.GetCurrentMethod.Name),
                                      Me.Name, Nothing)
        End Try
    End Sub

    Private Sub LiberarRecursos()
        ' The recordset is closed only if still open, then released before Libera_Form is called.
        If _tbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then
            _tbPermissoes.Close()
        End If
        _tbPermissoes = Nothing
        Libera_Form(Me)
    End Sub

    ''' <summary>
    ''' Declared without a return type, so it returns Nothing; callers use it only for its side
    ''' effects on frm_Nome and Codigo_Pesquisado.
    ''' </summary>
    Function ChamarFormularioPesquisa() 'Chamar formulario de pesquisa
        frm_Nome = Me.Name
        Codigo_Pesquisado = 0

        Dim parametros As New ParametrosPesquisa
        parametros.tituloFormulario = "Pesquisa de Bandeiras"
        ' The field names given to these three columns match the three columns returned by the
        ' query below, including the DS_TIPO_BANDEIRA alias.
        parametros.AdicionarColunaGrid("Código",
                                       "CD_PRATICAGEM_BANDEIRA",
                                       False,
                                       160,
                                       True,
                                       False,
                                       DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Nome",
                                       "DS_PRATICAGEM_BANDEIRA",
                                       True,
                                       400,
                                       True,
                                       True,
                                       DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Tipo Bandeira",
                                       "DS_TIPO_BANDEIRA",
                                       False,
                                       200,
                                       False,
                                       False,
                                       DataGridViewContentAlignment.NotSet)
        parametros.tabelaPesquisa = "TBL_PRATICAGEM_BANDEIRA"
        ' The CASE has no ELSE, so an X_TIPO_BANDEIRA other than 0 or 1 shows as NULL in the type
        ' column.
        parametros.sqlPesquisa = "SELECT CD_PRATICAGEM_BANDEIRA, DS_PRATICAGEM_BANDEIRA,  CASE X_TIPO_BANDEIRA when 0 then 'NACIONAL' when 1 then 'INTERNACIONAL' end as DS_TIPO_BANDEIRA FROM TBL_PRATICAGEM_BANDEIRA "

        ' ShowDialog blocks until the search form closes, so Pesquisar reads Codigo_Pesquisado
        ' only after the user has picked or cancelled.
        Dim frm = New frmPesquisaPadraoPraticagem(parametros, 0)
        frm.ShowDialog()
    End Function

End Class
