' Lets a user list, add, edit and delete classification entries for the client whose code is read
' from frm_Clientes, stored in TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA. The grid shows the
' repository's multiple classifications filtered to that client. Double-clicking a row loads it
' into the tagged controls through Localizar. Toolbar buttons and shortcut keys call the same
' Novo, Alterar, Gravar, Excluir and Cancelar routines. ControlarBotoes then sets buttons and
' fields for add (1), edit (2) or persisted (3) mode from the user's permission recordset, which
' Load must fill before any mode change reads it.
Imports nMivorio.TabOrder

Public Class frmDetalhamentoClassificacoes

#Region "Declaração variáveis"

#Region "Tabelas"
    ''' <summary>
    ''' Permission recordset filled in Load by Get_Permissao_Usuario. Its X_INCLUIR, X_EXCLUIR and
    ''' X_ALTERAR fields drive ControlarBotoes and FormClosing, and LiberarRecursos closes it.
    ''' </summary>
    Dim _tbPermissoes As ADODB.Recordset
#End Region

#Region "Codigos"
    ''' <summary>
    ''' CD_ID of the record last loaded by Localizar, or 0 after Novo. Add mode copies it back into
    ''' txtCodigo, leaving the box blank when it is 0.
    ''' </summary>
    Dim codigoAtual As Object = 0
    ''' <summary>
    ''' Client code read from frm_Clientes at load. It filters the grid rows and prefills txtCliente
    ''' in add mode.
    ''' </summary>
    Dim codigoCliente As Object = 0
#End Region

#Region "Controle auditoria Form"

    ''' <summary>
    ''' Audit snapshots of the screen values. Both start as one-element arrays, so the audit write
    ''' in mode 3 is skipped until Vetor_Dados_Anterior has been replaced by a snapshot with more
    ''' than one element.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

#End Region

    Private _entidadeRepositorio As Mivorio.Empresarial.Repositorio.Cadastros.EntidadeRepositorio

#End Region

#Region "Constantes"

    ''' <summary>
    ''' Modes accepted by ControlarBotoes. Some callers pass the literals 1, 2 and 3 with the same
    ''' meaning.
    ''' </summary>
    Private Const ADICIONAR_REGISTRO As Byte = 1
    Private Const ALTERAR_REGISTRO As Byte = 2
    Private Const LOCALIZAR_REGISTRO As Byte = 3

#End Region

#Region "Procedimentos de Inicialização..."

    ''' <summary>
    ''' Order matters: permissions must be loaded before ControlarBotoes, and the repository must
    ''' exist before CarregarGrid uses it. The grid must be bound before ControlarBotoes(1) computes
    ''' the next item number.
    ''' </summary>
    Private Sub frmDetalhamentoClassificacoes_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        Dim objTabOrder = New TabOrderManager(Me)

        Try

            objTabOrder.SetTabOrder(TabOrderManager.TabScheme.AcrossFirst)
            Get_Permissao_Usuario(_tbPermissoes, Me)
            Dicas_BarraMenu(Me, barMenu)
            Carrega_Configuracoes_Formulario(Me)
            CarregarIconeBotoes()
            ' The grid is not bound yet, so this gives 1. ControlarBotoes(1) recomputes it after
            ' CarregarGrid.
            txtItem.Text = dgv_Detalhamento.Rows.Count + 1
            dgv_Detalhamento.AutoGenerateColumns = False
            ' Must be set before CarregarGrid, whose filter compares each row's CodigoCliente with
            ' this value.
            codigoCliente = frm_Clientes.txt_Codigo.Text
            _entidadeRepositorio = New Mivorio.Empresarial.Repositorio.Cadastros.EntidadeRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
            CarregarGrid()
            ControlarBotoes(ADICIONAR_REGISTRO)

        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza Do Evento: {2}", ex.Message, Chr(13) & Chr(10), System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frmDetalhamentoClassificacoes_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Enter_Tab(Me, e)
    End Sub

    ''' <summary>
    ''' Shortcut keys go to one dispatcher, which also receives the Shift state.
    ''' </summary>
    Private Sub frmDetalhamentoClassificacoes_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

#End Region

#Region "Controles menu principal..."

    Private Sub btn_Novo_Click(sender As System.Object, e As System.EventArgs) Handles btnNovo.Click
        Call Novo(True)
    End Sub

    ''' <summary>
    ''' The grid is reloaded after every save attempt so a newly saved row appears, even when Gravar
    ''' returned False.
    ''' </summary>
    Private Sub btn_Salvar_Click(sender As System.Object, e As System.EventArgs) Handles btnSalvar.Click
        Call Gravar()
        Call CarregarGrid()
    End Sub

    Private Sub CarregarGrid()

        Try
            dgv_Detalhamento.DataSource = ObterDadosGrid()
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Fetches every multiple classification and filters them in memory by codigoCliente. On an
    ''' error it reports the error and returns Nothing, which leaves the grid with no data source.
    ''' </summary>
    Private Function ObterDadosGrid()
        Try
            Return _entidadeRepositorio.ObterMultiplasClassificacoes().Where(Function(x) x.CodigoCliente = codigoCliente).ToList

        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        Return Nothing
    End Function

    Private Sub btn_Editar_Click(sender As System.Object, e As System.EventArgs) Handles btnEditar.Click
        Call Alterar()
    End Sub

    Private Sub btn_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles btnCancelar.Click
        Call Cancelar()
    End Sub

    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btnInformacao.Click
        Call Informacao_Tabelas(Me, "TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA", "")
    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        Excluir()
    End Sub

    ''' <summary>
    ''' Indexes point into the main form's shared image list, which the menu bar also uses.
    ''' </summary>
    Private Sub CarregarIconeBotoes()

        btnAjuda.Image = frm_Principal.img_Menus.Images(7)
        btnCancelar.Image = frm_Principal.img_Menus.Images(6)
        btnEditar.Image = frm_Principal.img_Menus.Images(1)
        btnExcluir.Image = frm_Principal.img_Menus.Images(2)
        btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        barMenu.ImageList = frm_Principal.img_Menus
        btnNovo.Image = frm_Principal.img_Menus.Images(0)
        btnSalvar.Image = frm_Principal.img_Menus.Images(5)
        btnSair.Image = frm_Principal.img_Menus.Images(9)

    End Sub

#End Region

    ''' <summary>
    ''' Any shortcut pressed with Shift held is ignored. Saving by key also reloads the grid, like
    ''' the Save button.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As Keys, Shift As Boolean)

        If Shift = True Then Exit Sub
        Select Case KeyCode

            Case Cd_Cancelar
                Call Cancelar()
            Case Cd_Editar
                Call Alterar()
            Case Cd_Excluir
                Call Excluir()
            Case Cd_InfoTab
                Call Informacao_Tabelas(Me, "TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA", "")
            Case Cd_Novo
                Call Novo(True)
            Case Cd_Pesquisar
                Call Pesquisar()
            Case Cd_Sair
                Me.Close()
            Case Cd_Salvar
                Call Gravar()
                Call CarregarGrid()

        End Select

    End Sub

#Region "Procedimentos comuns sempre encontrados nos sistemas..."

    ''' <summary>
    ''' A positive numeric code means a saved record is on screen, so it is reloaded and the edits
    ''' are discarded. Otherwise the form returns to a blank add mode.
    ''' </summary>
    Private Sub Cancelar()

        If IsNumeric(txtCodigo.Text) = True AndAlso (Convert.ToInt32(txtCodigo.Text) > 0) Then
            Call Localizar(txtCodigo.Text)
        Else
            Call ControlarBotoes(1)
        End If

    End Sub

    ''' <summary>
    ''' Edit is enabled only in mode 3 with X_ALTERAR, so this does nothing while adding or already
    ''' editing.
    ''' </summary>
    Private Sub Alterar()
        If Me.btnEditar.Enabled = True Then
            Call ControlarBotoes(2)
            Me.txtClassificacao.Focus()
        End If

    End Sub

    ''' <summary>
    ''' With a numeric code this deletes that CD_ID after confirmation, reloads the grid and resets
    ''' without a save prompt. In add mode txtCodigo is blank, so the button instead asks whether to
    ''' abandon the entry.
    ''' </summary>
    Private Sub Excluir()
        If Me.btnExcluir.Enabled = True And IsNumeric(Me.txtCodigo.Text) Then
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If MsgBox(String.Format("Confirma Exclusão de código {0}?", Me.txtCodigo.Text), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            Call Loading_Inicia(False)

            Try
                Call Deleta_RegTabela("TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA", "CD_ID", Me.txtCodigo.Text)
                Call CarregarGrid()
            Catch ex As Exception
                Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, Chr(13) & Chr(10), System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
            End Try

            ' Runs even if the delete raised an error, so the form always returns to add mode
            ' after a confirmed delete.
            Novo(False)

        Else

            If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            Novo(False)

        End If

    End Sub

    ''' <summary>
    ''' With validarRegistro, it refuses when New is disabled. In edit state (Edit off, Save on) it
    ''' offers to save and returns Gravar's result without resetting the form. Otherwise it clears
    ''' codigoAtual and enters add mode.
    ''' </summary>
    Private Function Novo(validarRegistro As Boolean) As Boolean

        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        Application.DoEvents()

        If validarRegistro Then
            If Not btnNovo.Enabled Then Return False

            If btnEditar.Enabled = False AndAlso btnSalvar.Enabled Then
                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Return Gravar()
                End If
            End If
        End If

        ' With codigoAtual at 0, mode 1 leaves txtCodigo blank for a new record.
        codigoAtual = 0

        Call ControlarBotoes(1)

        frm_Principal.st_Status.Text = "Pronto."

        Return True

    End Function

    ''' <summary>
    ''' Loads the record whose code is held in the shared Codigo_Pesquisado value.
    ''' </summary>
    Private Sub Pesquisar()

        Try
            Call Localizar(Codigo_Pesquisado)
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Controls are written by their tags into the table, keyed by the CD_ID in txtCodigo. Mode 3
    ''' then locks the form and records the audit snapshot.
    ''' </summary>
    Private Function Gravar() As Boolean
        If Me.btnSalvar.Enabled = False Then Return False

        If GravarDadosPorTag(Me.Controls, "TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA", "CD_ID", txtCodigo.Text) Then
            ControlarBotoes(LOCALIZAR_REGISTRO)
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' On a hit, the form switches to mode 3, shows the record's info in stb_Usuarios, remembers
    ''' the code and refreshes both description labels. On a miss it clears the code and goes
    ''' through Novo(True).
    ''' </summary>
    Private Sub Localizar(ByVal codigo As String)

        If LocalizarDadosPorTag(Me.Controls, "TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA", "CD_ID", codigo) Then

            Call ControlarBotoes(LOCALIZAR_REGISTRO)
            Call LocalizarDadosSobreCadastro("TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA", stb_Usuarios, String.Format(" CD_ID = {0}", codigo))
            ' Remembered as text, so later comparisons with txtCodigo compare the same form.
            codigoAtual = txtCodigo.Text
            RetornarDescricaoClassificacao(txtClassificacao.Text)
            RetonaNomeCliente(txtCliente.Text)

        Else

            txtCodigo.Text = ""

            If Novo(True) Then
                ' After a plain reset, codigoAtual is 0 and mode 1 blanks txtCodigo, so
                ' IsNumeric("") fails and this reload is skipped.
                If IsNumeric(txtCodigo.Text) = True AndAlso (Convert.ToInt32(txtCodigo.Text) > 0) AndAlso Not (codigoAtual = txtCodigo.Text) Then
                    Call Localizar(codigoAtual)
                    Call ControlarBotoes(2)
                End If
            End If


        End If

    End Sub

    ''' <summary>
    ''' A user with none of the three permissions gets locked fields and disabled New, Save, Edit
    ''' and Delete whatever Comando is. Otherwise each mode sets buttons from the individual
    ''' permission fields.
    ''' </summary>
    Private Sub ControlarBotoes(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            '// GLO-13 - verificar se o user tem permissao de incluir, excluir e alterar
            If (Not _tbPermissoes.Fields("X_INCLUIR").Value) AndAlso (Not _tbPermissoes.Fields("X_EXCLUIR").Value) AndAlso (Not _tbPermissoes.Fields("X_ALTERAR").Value) Then
                Call Habilita_Campo(2, Me)
                Me.btnNovo.Enabled = False
                Me.btnSalvar.Enabled = False
                Me.btnEditar.Enabled = False
                Me.btnExcluir.Enabled = False
            Else

                Select Case Comando

                    Case 1 ' Novo

                        ' Fields are enabled only when the user may insert. Mode 2 passes 1 and
                        ' the locked cases pass 2.
                        Call Habilita_Campo(IIf(_tbPermissoes.Fields("X_INCLUIR").Value, 1, 2), Me)
                        Call InicializaCamposPorTag(Me.Controls)
                        Me.btnCancelar.Enabled = True
                        Me.btnEditar.Enabled = False
                        ' Delete needs both insert and delete permission here. In add mode it acts
                        ' as "cancel entry", because Excluir sees a blank code.
                        Me.btnExcluir.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value AndAlso _tbPermissoes.Fields("X_EXCLUIR").Value
                        Me.btnNovo.Enabled = False
                        Me.btnSalvar.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                        Call SetarFocoBarMenu(Me, barMenu)
                        frm_Principal.ErrorProvider.Clear()
                        Me.txtClassificacao.Focus()
                        ' Blank after Novo; otherwise the last loaded code is shown again.
                        txtCodigo.Text = If(codigoAtual = 0, "", codigoAtual)
                        txtCliente.Text = codigoCliente
                        ' Next item number: a grid with 3 rows gives 4. Code, item and client are
                        ' disabled so only this code fills them.
                        txtItem.Text = dgv_Detalhamento.Rows.Count + 1
                        txtCodigo.Enabled = False
                        txtItem.Enabled = False
                        txtCliente.Enabled = False

                    Case 2 ' Alterar

                        ' Without X_ALTERAR, mode 2 changes nothing and the form stays as it was.
                        If _tbPermissoes.Fields("X_ALTERAR").Value Then

                            Call Habilita_Campo(1, Me)
                            Me.btnCancelar.Enabled = True
                            Me.btnEditar.Enabled = False
                            Me.btnExcluir.Enabled = _tbPermissoes.Fields("X_EXCLUIR").Value ' GLO-13
                            Me.btnSalvar.Enabled = True
                            Call SetarFocoBarMenu(Me, barMenu)
                            Me.txtClassificacao.Focus()

                        End If

                    Case 3 ' Persistir (Gravar ou Localizar (Salvar_Localizar))

                        Call Habilita_Campo(2, Me)

                        Me.btnCancelar.Enabled = False
                        Me.btnEditar.Enabled = _tbPermissoes.Fields("X_ALTERAR").Value
                        Me.btnExcluir.Enabled = False
                        Me.btnNovo.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                        Me.btnSalvar.Enabled = False
                        Call SetarFocoBarMenu(Me, barMenu)
                        frm_Principal.ErrorProvider.Clear()

                        ' The current screen is compared with the previous snapshot and written as
                        ' audit, then kept as the baseline for the next save or load.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then _
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_CLASSIFICACAO_MULTIPLA", txtCodigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, Chr(13) & Chr(10), System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Codigo_Pesquisado is reset to 0 before the modal classification search. If the dialog sets
    ''' nothing, btnClassificacao_Click sees 0 and treats it as no choice.
    ''' </summary>
    Public Sub CarregaPesquisa()

        Try

            frm_Nome = Me.Name
            Codigo_Pesquisado = 0

            Dim parametros As New ParametrosPesquisa

            parametros.tituloFormulario = "Pesquisa de Classificações"
            parametros.AdicionarColunaGrid("Código", "CD_CLASSIFICACAO", False, 100, True, False, DataGridViewContentAlignment.NotSet)
            parametros.AdicionarColunaGrid("Classificação", "DS_CLASSIFICACAO", True, 400, True, True, DataGridViewContentAlignment.NotSet)

            'FORMAR CONSULTA DA PESQUISA NA TELA PESQUISA
            parametros.tabelaPesquisa = "TBL_ENTIDADES_CLASSIFICACAO"
            parametros.sqlPesquisa = "SELECT CD_CLASSIFICACAO, DS_CLASSIFICACAO FROM TBL_ENTIDADES_CLASSIFICACAO"

            Dim frmPesquisar = New frmPesquisaPadraoPraticagem(parametros, 0)
            frmPesquisar.ShowDialog()

        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, Chr(13) & Chr(10), System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Resources are released after the form has closed, once FormClosing has allowed it.
    ''' </summary>
    Private Sub frmDetalhamentoClassificacoes_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        LiberarRecursos()

    End Sub

    Private Sub LiberarRecursos()

        ' State 1 is ADO's adStateOpen, so only an open recordset is closed.
        If _tbPermissoes.State = 1 Then _tbPermissoes.Close()
        _tbPermissoes = Nothing
        Libera_Form(Me)

    End Sub

    ''' <summary>
    ''' The prompt appears only for users who may edit, and only while Edit is disabled, that is, in
    ''' add or edit state. A form being closed by its MDI parent is disposed here.
    ''' </summary>
    Private Sub frmDetalhamentoClassificacoes_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            If _tbPermissoes.Fields("X_Alterar").Value = True Then

                If Me.btnEditar.Enabled = False Then

                    ' OkCancel (1) plus AbortRetryIgnore (2) makes 3, the YesNoCancel button set.
                    ' DefaultButton3 makes Cancel the default.
                    Select Case MsgBox(Me.Text + " " + "não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)

                        Case MsgBoxResult.Cancel : e.Cancel = True : Exit Sub

                        ' In this single-line If both statements depend on the condition: closing
                        ' is cancelled only when the save fails.
                        Case MsgBoxResult.Yes : If Gravar() = False Then e.Cancel = True : Exit Sub
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()

                        Case MsgBoxResult.No : frm_Principal.ErrorProvider.Clear() : If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()

                    End Select

                Else
                    If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                End If

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Procedimento Classificação..."

    Private Sub btnClassificacao_Click(sender As System.Object, e As System.EventArgs) Handles btnClassificacao.Click

        Try

            Call CarregaPesquisa()

            ' A positive code means the user picked a classification. Its code goes into the box
            ' and its description is looked up.
            If Codigo_Pesquisado > 0 Then
                txtClassificacao.Text = Codigo_Pesquisado
                RetornarDescricaoClassificacao(txtClassificacao.Text)
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The description label is refreshed whenever focus leaves the code box.
    ''' </summary>
    Private Sub txtClassificacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtClassificacao.Validating
        Call RetornarDescricaoClassificacao(txtClassificacao.Text)
    End Sub

    ''' <summary>
    ''' Looks up DS_CLASSIFICACAO by CD_CLASSIFICACAO in TBL_ENTIDADES_CLASSIFICACAO and shows it in
    ''' lblClassificacao.
    ''' </summary>
    Private Sub RetornarDescricaoClassificacao(codigoClassificacao As String)

        Call BuscaNomePesquisaSecundaria(codigoClassificacao, "TBL_ENTIDADES_CLASSIFICACAO", lblClassificacao, txtClassificacao, "DS_CLASSIFICACAO", "CD_CLASSIFICACAO", "", True, False)

    End Sub

    ''' <summary>
    ''' Same lookup for the client: DS_ENTIDADE by CD_ENTIDADE into lblCliente.
    ''' </summary>
    Private Sub RetonaNomeCliente(codigoCliente As String)
        Call BuscaNomePesquisaSecundaria(codigoCliente, "TBL_ENTIDADES", lblCliente, txtCliente, "DS_ENTIDADE", "CD_ENTIDADE", "", True, False)
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick

        ' The row-count guard keeps CurrentRow from being read on an empty grid. The row's CD_ID
        ' is then loaded.
        If dgv_Detalhamento.RowCount > 0 Then
            Call Localizar(dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value)
        End If
    End Sub

    Private Sub txtClassificacao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtClassificacao.KeyPress
        ' Each typed character code passes through Numeros, and the returned code replaces the
        ' key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtClassificacao_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtClassificacao.KeyDown
        Try
            ' The search key in the classification box opens the same search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then Call btnClassificacao_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message + Chr(13) + Chr(10) + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
