' Maintains weapon registration records for the client whose code is copied from the client form.
' A grid lists that client's records, and the form fields are read from and written to
' TBL_REGISTRO_ARMAMENTO through tag-driven helper routines. ControlarBotoes switches between add,
' edit and located modes, and nearly every action (buttons, shortcut keys, closing) first checks
' which buttons are enabled, so button state doubles as the form's mode. Saving checks product and
' serial, writes the tagged fields, stores up to three scanned images, writes a before/after
' change log and refreshes the grid. Search dialogs report their choice through shared Variaveis
' fields, which each search resets before opening and reads after the dialog closes.
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.IO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio.Armamento
Imports Mivorio.Empresarial.Repositorio.Estoque

Public Class frmRegistroArmamento

#Region "Declarações"

    ''' <summary>
    ''' Permission row for the current user, filled in Load. The X_INCLUIR, X_EXCLUIR and X_ALTERAR
    ''' flags drive ControlarBotoes and the save prompt on close. It must be loaded before any of
    ''' those run, and it is closed in LiberarRecursos.
    ''' </summary>
    Private _tbPermissoes As ADODB.Recordset
    ''' <summary>
    ''' Declared without a type, so it holds whatever is assigned: 0 after Novo, then the code text
    ''' after Localizar. Localizar and txtCodigo_Validating compare it with txt_Codigo to tell
    ''' whether the typed code is already the loaded record.
    ''' </summary>
    Private _codigoAtual = 0
    ''' <summary>
    ''' Serial number as it was when the record was loaded or last saved. txtSerie_Validating and
    ''' Gravar skip the serial lookup while the field still equals this value.
    ''' </summary>
    Private _numeroSerieOriginal As String
    ''' <summary>
    ''' Screen snapshots used by GravaLog. Both start as one-element arrays (upper bound 0), and
    ''' GravaLog treats a length of 1 as "no baseline yet".
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String
    Private removeuFoto As Boolean = False
    ''' <summary>
    ''' Created in Load with the current branch and company codes. It builds the grid and search
    ''' SQL, checks serial numbers and stores the images, so it must exist before PesquisarDadosGrid
    ''' first runs.
    ''' </summary>
    Private _buscarDadosRegistroArmamento As BuscarDadosRegistroArmamento
    ''' <summary>
    ''' Used only to build the stock-by-serial query for the serial search dialog.
    ''' </summary>
    Private ReadOnly _estoqueRepositorio As EstoqueRepositorio = New EstoqueRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
    ''' <summary>
    ''' Mode codes passed to ControlarBotoes: 1 prepares a blank record, 2 unlocks the loaded record
    ''' for editing, 3 shows a loaded record read-only.
    ''' </summary>
    Private Const ADICIONAR_REGISTRO As Byte = 1 'Controle de Menu
    Private Const ALTERAR_REGISTRO As Byte = 2 'Controle de Menu
    Private Const LOCALIZAR_REGISTRO As Byte = 3 'Controle de Menu

    ''' <summary>
    ''' Name of the form that opened this one through the "CHAMOU_CADASTRO" request in Shown. It
    ''' stays empty for a normal opening, and VerificaDetalhamento does nothing while it is empty.
    ''' </summary>
    Dim _frmDetalhamento As String = ""
#End Region

    ''' <summary>
    ''' FormClosing has already run by this point, so any save prompt is finished before the
    ''' permission recordset is released.
    ''' </summary>
    Private Sub frmRegistroArmamento_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        LiberarRecursos()
    End Sub

    ''' <summary>
    ''' Closes the permission recordset only when it is open, then drops the reference and hands the
    ''' form to Libera_Form.
    ''' </summary>
    Private Sub LiberarRecursos()
        If _tbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then _tbPermissoes.Close()
        _tbPermissoes = Nothing
        Call Libera_Form(Me)
    End Sub

    ''' <summary>
    ''' Prompts only for users with edit rights and only while btnEditar is disabled.
    ''' ControlarBotoes disables that button in add and edit modes, so an unsaved entry is offered
    ''' for saving. Answering Yes and then failing the save cancels the close, as does Cancel. The
    ''' form is disposed here only when the MDI parent is closing.
    ''' </summary>
    Private Sub frmRegistroArmamento_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If _tbPermissoes.Fields("X_Alterar").Value = True Then
                If btnEditar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.DefaultButton3 Or MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            If (Gravar()) Then
                                If e.CloseReason = CloseReason.MdiFormClosing Then
                                    Me.Dispose() 'Libera Memória
                                End If
                            Else
                                e.Cancel = True
                            End If

                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose() 'Libera Memória
                            End If
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                    End Select
                Else
                    If e.CloseReason = CloseReason.MdiFormClosing Then
                        Me.Dispose() 'Libera Memória
                    End If
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine _
                                       & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Form-level shortcut keys. Each target routine checks its own button state, so a shortcut
    ''' does nothing when the matching button is disabled.
    ''' </summary>
    Private Sub frmRegistroArmamento_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    ''' <summary>
    ''' Enter_Tab is a shared helper; it receives every key press typed on the form.
    ''' </summary>
    Private Sub frmRegistroArmamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Procedures.Enter_Tab(Me, e)
    End Sub

    ''' <summary>
    ''' Order matters here. Permissions must be loaded before anything calls ControlarBotoes, the
    ''' lookup service must exist before the grid query is built, and lbl_Cliente must be filled
    ''' before PesquisarDadosGrid because the grid SQL filters by that client code.
    ''' </summary>
    Private Sub frmRegistroArmamento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim _tabOrderCmpManager = New nMivorio.TabOrder.TabOrderManager(Me)

        Try
            _tabOrderCmpManager.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)
            Get_Permissao_Usuario(_tbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Configuracoes_Formulario(Me)
            CarregarIconeBotoes()
            _buscarDadosRegistroArmamento = New BuscarDadosRegistroArmamento(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, Variaveis.Codigo_Filial, Variaveis.Codigo_Empresa)
            lbl_Cliente.Text = frm_Clientes.lbl_Cod.Text
            Call PesquisarDadosGrid()
            Call Configura_Campos(Me)
        Catch ex As Exception
            Call Trata_Erros(String.Format("{0}{1}Natureza Do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodInfo.GetCurrentMethod().Name), Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Novo(True) asks whether to save an entry still in progress before clearing the form.
    ''' </summary>
    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        Call Novo(True)
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Call Gravar()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        Call Alterar()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Call Cancelar()
    End Sub

    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        Call Informacao_Tabelas(Me, "TBL_REGISTRO_ARMAMENTO")
    End Sub

    Private Sub btnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click
        Pesquisar()
    End Sub

    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        Call Excluir()
    End Sub

#Region "Rotinas de Controle do FormMenu"

    ''' <summary>
    ''' Button icons are taken by index from the main form's shared image list. The menu bar is
    ''' pointed at the same list.
    ''' </summary>
    Private Sub CarregarIconeBotoes()
        btnAjuda.Image = frm_Principal.img_Menus.Images(7)
        btnCancelar.Image = frm_Principal.img_Menus.Images(6)
        btnEditar.Image = frm_Principal.img_Menus.Images(1)
        btnExcluir.Image = frm_Principal.img_Menus.Images(2)
        btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        btnHistoricoAlteracoes.Image = frm_Principal.img_Menus.Images(96)

        bar_Menu.ImageList = frm_Principal.img_Menus

        btnNovo.Image = frm_Principal.img_Menus.Images(0)
        btnPesquisar.Image = frm_Principal.img_Menus.Images(3)
        btnSalvar.Image = frm_Principal.img_Menus.Images(5)
    End Sub

    ''' <summary>
    ''' Runs only when Shift is not held; the key codes are configured in Variaveis.
    ''' Informacao_Tabelas is called directly, so it is the only shortcut with no button-state
    ''' check.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As Keys, Shift As Boolean)
        If Shift = False Then
            Select Case KeyCode
                Case Variaveis.Cd_Cancelar
                    Cancelar()
                Case Variaveis.Cd_Editar
                    Alterar()
                Case Variaveis.Cd_Excluir
                    Excluir()
                Case Variaveis.Cd_InfoTab
                    Call Informacao_Tabelas(Me, "TBL_REGISTRO_ARMAMENTO")
                Case Variaveis.Cd_Novo
                    Novo(True)
                Case Variaveis.Cd_Pesquisar
                    Pesquisar()
                Case Variaveis.Cd_Salvar
                    Gravar()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' With a saved code on screen, Cancelar reloads that record from the database and discards
    ''' unsaved edits. With no code it resets the form to a blank new entry.
    ''' </summary>
    Private Sub Cancelar()
        If IsNumeric(txt_Codigo.Text) Then
            Localizar(txt_Codigo.Text)
        Else
            ControlarBotoes(ADICIONAR_REGISTRO)
        End If
    End Sub

    ''' <summary>
    ''' GravaLog runs before the fields are unlocked so the untouched record becomes the baseline
    ''' that Gravar later compares against.
    ''' </summary>
    Private Sub Alterar()
        If btnEditar.Enabled = False Then Exit Sub
        GravaLog()
        ControlarBotoes(ALTERAR_REGISTRO)
        txt_Produto.Focus()
    End Sub

    ''' <summary>
    ''' First call after the form opens only stores a baseline, because the initial array has length
    ''' 1. Later calls write Atual against Anterior. For example, Alterar stores the loaded screen
    ''' as Anterior; after the save, Gravar reads the edited screen as Atual, writes the differences
    ''' for this code, and makes Atual the new baseline.
    ''' </summary>
    Private Sub GravaLog()
        Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)
        If Vetor_Dados_Anterior.Length > 1 Then Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_REGISTRO_ARMAMENTO", txt_Codigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
        Vetor_Dados_Anterior = Vetor_Dados_Atual
    End Sub

    ''' <summary>
    ''' Deletes only when the button is enabled and a numeric code is loaded. ControlarBotoes
    ''' enables btnExcluir only in edit mode (with delete rights) or in add mode, and in add mode
    ''' the code is not numeric, so that case takes the cancel branch.
    ''' </summary>
    Private Sub Excluir()
        If (btnExcluir.Enabled = True And IsNumeric(txt_Codigo.Text)) Then
            ' The status text is set before the confirmation box so it is visible while the user
            ' decides; DoEvents repaints it.
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If MsgBox(String.Format("Confirma Exclusão tipo de armamento código {0}?", txt_Codigo.Text), MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            Call Loading_Inicia(False)
            Try
                Call Deleta_RegTabela("TBL_REGISTRO_ARMAMENTO", "CD_CODIGO", txt_Codigo.Text)
                Call PesquisarDadosGrid()
            Catch ex As Exception
                Call Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodInfo.GetCurrentMethod().Name), Me.Name)
            End Try
            ' Novo(False) skips the save prompt, since the record just deleted has nothing left to
            ' save.
            Call Novo(False)
        Else
            ' Reached for a blank entry or when called through a shortcut while the button is
            ' disabled. It asks only whether to drop the current entry.
            If MsgBox("Cancelar Cadastro?", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            Call Novo(False)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Returns False when it refuses to start a new entry. With validarRegistro set, the Novo
    ''' button must be enabled. If an entry is being edited (btnEditar off, btnSalvar on) and the
    ''' user chooses to save, the result of Gravar is returned and the form stays on the saved
    ''' record instead of being cleared. Answering No falls through and clears the form.
    ''' </summary>
    Private Function Novo(validarRegistro As Boolean) As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        Application.DoEvents()
        If validarRegistro Then
            If Not btnNovo.Enabled Then Return False
            If btnEditar.Enabled = False Then
                If btnSalvar.Enabled = True Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Return Gravar()
                    End If
                End If
            End If
        End If
        ControlarBotoes(ADICIONAR_REGISTRO)
        lbl_Cliente.Text = frm_Clientes.lbl_Cod.Text
        ' Resetting to 0 makes any code typed next count as different from the loaded one in
        ' txtCodigo_Validating.
        _codigoAtual = 0
        frm_Principal.st_Status.Text = "Pronto."
        Return True
    End Function

    ''' <summary>
    ''' If a save is offered and fails, the search dialog is not opened, so the entry stays on
    ''' screen for correction.
    ''' </summary>
    Private Sub Pesquisar()
        Dim continuar = True
        If (txt_Codigo.Text <> "" AndAlso btnEditar.Enabled = False) Then
            If MsgBox("Salvar Registro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then continuar = Gravar()
        End If
        If continuar Then
            Variaveis.frm_Nome = Me.Name
            ' Reset before the dialog so that closing it without a choice leaves 0 and nothing is
            ' loaded.
            Variaveis.Codigo_Pesquisado = 0
            ChamarFormularioPesquisa()
            If Variaveis.Codigo_Pesquisado > 0 Then Localizar(Variaveis.Codigo_Pesquisado)
        End If
    End Sub

    ''' <summary>
    ''' Returns True only after the full save path. The Validating handlers are called directly here
    ''' because clicking a menu button may not move focus off the fields. txtSerie_Validating can
    ''' clear an unknown serial, which then stops the save at the empty-serial check.
    ''' </summary>
    Private Function Gravar() As Boolean

        If Not btnSalvar.Enabled Then
            Return False
        End If

        txtProduto_Validating(New Object(), New CancelEventArgs())
        txtSerie_Validating(New Object(), New CancelEventArgs())

        'Validação antes de gravar
        If (Not String.IsNullOrEmpty(txt_Serie.Text)) Then

            'Rotina de Gravação Padrão
            If GravarDadosPorTag(Me.Controls, "TBL_REGISTRO_ARMAMENTO", "CD_CODIGO", txt_Codigo.Text) Then

                ' This serial check runs after GravarDadosPorTag has already written the tagged
                ' fields. Images, log, grid refresh and the hand-back to a caller happen only when
                ' the serial is unchanged or the lookup for product, serial and client returns
                ' Nothing.
                If (txt_Serie.Text = _numeroSerieOriginal OrElse IsNothing(_buscarDadosRegistroArmamento.BuscarNumeroSerie(CInt(txt_Produto.Text), txt_Serie.Text, lbl_Cliente.Text))) Then
                    GravarImagens(lblCaminhoCopiaRegistro.Text, lblCaminhoCopiaIdentificacao.Text, lblCaminhoCopiaIdentificacaoSecundario.Text)
                    ' The path labels are cleared after upload so the next save takes images from
                    ' the picture boxes instead of reading the same files again.
                    lblCaminhoCopiaRegistro.Text = ""
                    lblCaminhoCopiaIdentificacao.Text = ""
                    lblCaminhoCopiaIdentificacaoSecundario.Text = ""

                    Call GravaLog()
                    Call ControlarBotoes(LOCALIZAR_REGISTRO)
                    Call LocalizarDadosSobreCadastro("TBL_REGISTRO_ARMAMENTO", stb_Usuarios, String.Format(" CD_CODIGO = {0}", txt_Codigo.Text))
                    Call PesquisarDadosGrid()

                    ' The saved serial becomes the new reference, so later validations skip the
                    ' lookup until the user changes it.
                    _numeroSerieOriginal = txt_Serie.Text

                    VerificaDetalhamento()

                    Return True
                End If
            End If
        End If

        Return False

    End Function

    ''' <summary>
    ''' Runs only when another form opened this one. For the invoice-item form it copies the product
    ''' code into that form's weapon field. It also publishes the saved code in Codigo_Pesquisado
    ''' and closes this form, so the caller can pick up the result.
    ''' </summary>
    Private Sub VerificaDetalhamento()
        If Not String.IsNullOrEmpty(_frmDetalhamento) Then
            Select Case _frmDetalhamento
                Case "frm_Notas_Faturamento_Itens"
                    frm_Notas_Faturamento_Itens.txtArmamento.Text = txt_Produto.Text
            End Select

            Variaveis.Codigo_Pesquisado = txt_Codigo.Text
            Variaveis.txt_DescCampo = ""

            Call Localizar(txt_Codigo.Text)
            Me.Close()
        End If
    End Sub


    ''' <summary>
    ''' Images picked from disk carry a path in their label and are sent by path in one call. The
    ''' path overload receives all three paths, some possibly empty. A box that shows an image with
    ''' no path (loaded from the record) is saved from the image object to its named column. A box
    ''' cleared by RemoverFoto has neither and is skipped by both branches.
    ''' </summary>
    Private Sub GravarImagens(caminhoRegistro As String, caminhoIdentificacao As String, caminhoIdentificacaoSecundario As String)
        If caminhoIdentificacao <> "" Or caminhoRegistro <> "" Or caminhoIdentificacaoSecundario <> "" Then
            _buscarDadosRegistroArmamento.GravarImagens(caminhoRegistro, caminhoIdentificacao, caminhoIdentificacaoSecundario, CInt(txt_Codigo.Text))
        End If

        If Not IsNothing(img_FotoRegistro.Image) AndAlso caminhoRegistro = "" Then
            _buscarDadosRegistroArmamento.GravarImagens(img_FotoRegistro.Image, CInt(txt_Codigo.Text), "IM_COPIA_REGISTRO")
        End If

        If Not IsNothing(img_Identificacao.Image) AndAlso caminhoIdentificacao = "" Then
            _buscarDadosRegistroArmamento.GravarImagens(img_Identificacao.Image, CInt(txt_Codigo.Text), "IM_COPIA_DOCUMENTO_IDENTIFICACAO")
        End If

        If Not IsNothing(img_Identificacao_Secundario.Image) AndAlso caminhoIdentificacaoSecundario = "" Then
            _buscarDadosRegistroArmamento.GravarImagens(img_Identificacao_Secundario.Image, CInt(txt_Codigo.Text), "IM_COPIA_DOCUMENTO_IDENTIFICACAO_SECUNDARIO")
        End If
    End Sub

    ''' <summary>
    ''' Clears the image boxes and descriptive labels, then reads the tagged fields for the code.
    ''' When the code is not found, the code box is blanked and Novo(True) runs; if Novo refuses,
    ''' the method stops before the serial snapshot and image scaling.
    ''' </summary>
    Private Sub Localizar(codigoTipoArmamento As String)
        Call LimparCampos()
        If LocalizarDadosPorTag(Me.Controls, "TBL_REGISTRO_ARMAMENTO", "CD_CODIGO", codigoTipoArmamento) Then
            Call ControlarBotoes(LOCALIZAR_REGISTRO)
            Call LocalizarDadosSobreCadastro("TBL_REGISTRO_ARMAMENTO", stb_Usuarios, String.Format(" CD_CODIGO = {0}", codigoTipoArmamento))
            Call RetornarDescricaoLabels()
            _codigoAtual = txt_Codigo.Text
        Else
            txt_Codigo.Text = ""
            If Novo(True) = False Then Exit Sub
            ' After Novo, a code still present and different from _codigoAtual sends the form back
            ' to the previously loaded record, in edit mode.
            If txt_Codigo.Text <> "" AndAlso Not _codigoAtual = txt_Codigo.Text Then
                Call Localizar(_codigoAtual)
                Call ControlarBotoes(ALTERAR_REGISTRO)
            End If
        End If

        ' Taken on every path that gets here, so serial validation compares against what was just
        ' loaded or cleared.
        _numeroSerieOriginal = txt_Serie.Text

        ' Loaded images are passed through the same size rules as images picked from disk; an
        ' empty box stays Nothing.
        img_FotoRegistro.Image = ObterEscalaImagem(img_FotoRegistro.Image)
        img_Identificacao.Image = ObterEscalaImagem(img_Identificacao.Image)
        img_Identificacao_Secundario.Image = ObterEscalaImagem(img_Identificacao_Secundario.Image)
    End Sub

    ''' <summary>
    ''' Fills the description labels for product and invoice from their codes. The invoice label
    ''' uses the same "Documento: " text that PesquisarOutrasNotas builds, so it looks alike whether
    ''' loaded or picked.
    ''' </summary>
    Private Sub RetornarDescricaoLabels()
        RetornarPesquisaTextBox(lbl_Produto, txt_Produto, "TBL_MATERIAIS", "DS_MATERIAL", "CD_MATERIAL")
        RetornarPesquisaTextBox(lbl_NotaFiscal, txt_NotaFiscal, "TBL_NOTAS_EMITIDAS", "CONCAT('Documento: ', NR_DOCUMENTO)", "CD_NOTA")
    End Sub

    ''' <summary>
    ''' Only a positive whole number triggers the lookup. An empty, zero, negative or non-numeric
    ''' value clears both the code and its label. A numeric value too large for Int32 throws in
    ''' Convert.ToInt32 and is reported through Trata_Erros.
    ''' </summary>
    Private Sub RetornarPesquisaTextBox(labelTexto As Label, campoTexto As TextBox, tabela As String, descricao As String, codigo As String)
        Try
            Dim valor As String = campoTexto.Text
            If IsNumeric(valor) AndAlso Convert.ToInt32(valor) > 0 Then
                BuscaNomePesquisaSecundaria(valor, tabela, labelTexto, campoTexto, descricao, codigo, "", True, False)
            Else
                campoTexto.Text = ""
                labelTexto.Text = ""
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine _
                                       & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' With none of the three rights the form is forced read-only whatever mode was asked.
    ''' Otherwise the mode sets which buttons are usable. Add mode enables Salvar only with include
    ''' rights, and Excluir only with both include and delete rights (there it acts as "cancel
    ''' entry"). Edit mode changes nothing without edit rights. Located mode turns Salvar, Cancelar
    ''' and Excluir off and enables Editar and Novo according to rights.
    ''' </summary>
    Private Sub ControlarBotoes(Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            If Not _tbPermissoes.Fields("X_INCLUIR").Value AndAlso
                Not _tbPermissoes.Fields("X_EXCLUIR").Value AndAlso
                Not _tbPermissoes.Fields("X_ALTERAR").Value Then
                Call Habilita_Campo(2, Me)
                btnNovo.Enabled = False
                btnSalvar.Enabled = False
                btnEditar.Enabled = False
                btnExcluir.Enabled = False
            Else
                Select Case Comando
                    Case ADICIONAR_REGISTRO
                        Call Habilita_Campo(IIf(_tbPermissoes.Fields("X_INCLUIR").Value, 1, 2), Me)
                        ' LimparCampos runs later in this branch, after the focus moves, so
                        ' images, labels and the negotiation-type combo end up cleared whatever
                        ' InicializaCamposPorTag leaves in them.
                        Call InicializaCamposPorTag(Me.Controls)

                        btnCancelar.Enabled = True
                        btnEditar.Enabled = False
                        btnExcluir.Enabled = (_tbPermissoes.Fields("X_INCLUIR").Value AndAlso _tbPermissoes.Fields("X_EXCLUIR").Value)
                        btnNovo.Enabled = False
                        txt_Codigo.Enabled = False
                        btnSalvar.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                        Call SetarFocoBarMenu(Me, bar_Menu)
                        frm_Principal.ErrorProvider.Clear()
                        txt_Produto.Focus()
                        Call LimparCampos()
                        Call Configura_Campos(Me)
                    Case ALTERAR_REGISTRO
                        ' Exit Select leaves the buttons as they were, but execution still reaches
                        ' the "Pronto." status line below.
                        If Not CBool(_tbPermissoes.Fields("X_ALTERAR").Value) Then Exit Select
                        Call Habilita_Campo(1, Me)

                        btnCancelar.Enabled = True
                        btnEditar.Enabled = False
                        btnExcluir.Enabled = _tbPermissoes.Fields("X_EXCLUIR").Value
                        btnSalvar.Enabled = True
                        Call SetarFocoBarMenu(Me, bar_Menu)
                        txt_Produto.Focus()

                    Case LOCALIZAR_REGISTRO
                        Call Habilita_Campo(2, Me)

                        btnCancelar.Enabled = False
                        btnEditar.Enabled = _tbPermissoes.Fields("X_ALTERAR").Value
                        btnExcluir.Enabled = False
                        btnNovo.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                        btnSalvar.Enabled = False
                        Call SetarFocoBarMenu(Me, bar_Menu)
                        frm_Principal.ErrorProvider.Clear()
                        Me.dgvRegistroArmamento.Enabled = True
                        Call Configura_Campos(Me)

                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodInfo.GetCurrentMethod().Name), Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Clears images, dates, registration number, invoice, labels and the negotiation type (index
    ''' 0). The code, product and serial text boxes are not cleared here.
    ''' </summary>
    Private Sub LimparCampos()
        'Imagens
        img_FotoRegistro.Image = Nothing
        img_Identificacao.Image = Nothing
        img_Identificacao_Secundario.Image = Nothing

        txt_DataBaixaArmamento.Text = Nothing
        txt_DataValidadeRegistro.Text = Nothing
        txt_NumeroRegistro.Text = Nothing
        txt_NotaFiscal.Text = Nothing
        cmbTipoNegociacao.SelectedIndex = 0

        lbl_NotaFiscal.Text = Nothing
        lbl_Produto.Text = Nothing
        lbl_Serie.Text = Nothing
    End Sub

    Private Sub btnProduto_Click(sender As Object, e As EventArgs) Handles btnProduto.Click
        PesquisarProduto()
    End Sub

    ''' <summary>
    ''' Lists only materials whose CD_CONTROLE_ARMAMENTO is non-zero, the same filter
    ''' txtProduto_Validating applies to a typed code. A chosen code fills both the product box and
    ''' its label.
    ''' </summary>
    Sub PesquisarProduto()
        Try
            'Nome do formulário de pesquisa e limpa a váriavel publica
            'não utilizar a variável publica "Codigo_Pesquisado" entre telas de cadastro
            Variaveis.frm_Nome = Me.Name 'Nome do Formulário
            ' The dialog writes the chosen code into this shared field; 0 after the dialog means
            ' nothing was chosen.
            Variaveis.Codigo_Pesquisado = 0 'Limpa a variável de captura do Pesquisado

            'Passa o Cabeçalho do Grid/Titulo para a form de pesquisa
            Dim parametrosPesquisa As New ParametrosPesquisa
            parametrosPesquisa.tituloFormulario = "Pesquisa de Produto"

            'Adiciona as colunas que serão exibidas no Grid
            Call parametrosPesquisa.AdicionarColunaGrid("Código", "CD_MATERIAL", False, 300, True)
            Call parametrosPesquisa.AdicionarColunaGrid("Descrição", "DS_MATERIAL", True, 800, True, True)

            'Tabela que será utilizada para fazer a pesquisa
            parametrosPesquisa.tabelaPesquisa = "TBL_MATERIAIS"
            parametrosPesquisa.sqlPesquisa = "SELECT CD_MATERIAL, DS_MATERIAL FROM TBL_MATERIAIS WHERE CD_CONTROLE_ARMAMENTO <> 0"

            'Cria a instância e chama a FORM de pesquisa
            Dim frm As New frmPesquisaPadraoPraticagem(parametrosPesquisa, 0)
            frm.ShowDialog()

            'Testa a váriavel de Retorno
            If Variaveis.Codigo_Pesquisado > 0 Then
                'Localiza o Cadastro Passado no formulário
                BuscaNomePesquisaSecundaria(Variaveis.Codigo_Pesquisado, "TBL_MATERIAIS", lbl_Produto, txt_Produto, "DS_MATERIAL", "CD_MATERIAL", "", True, False)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine _
            & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btnNotaFiscal_Click(sender As Object, e As EventArgs) Handles btnNotaFiscal.Click
        PesquisarOutrasNotas()
    End Sub

    ''' <summary>
    ''' The dialog returns two values: Codigo_Pesquisado is the invoice key stored in the field, and
    ''' CodigoPesquisadoLabel is the document number shown in the label.
    ''' </summary>
    Private Sub PesquisarOutrasNotas()
        Try
            'Nome do formulário de pesquisa e limpa a váriavel publica
            'não utilizar a variável publica "Codigo_Pesquisado" entre telas de cadastro
            Variaveis.frm_Nome = Me.Name 'Nome do Formulário
            Variaveis.Codigo_Pesquisado = 0 'Limpa a variável de captura do Pesquisado

            Dim parametrosPesquisa As New ParametrosPesquisa
            parametrosPesquisa.tituloFormulario = "Pesquisa de Outras Notas"
            'Adiciona as colunas que serão exibidas no Grid
            Call parametrosPesquisa.AdicionarColunaGrid("Lançamento", "CD_NOTA", False, 80, True)
            Call parametrosPesquisa.AdicionarColunaGrid("Documento", "NR_DOCUMENTO", False, 80, True)
            Call parametrosPesquisa.AdicionarColunaGrid("Filial", "CD_FILIAL", False, 50, True)
            Call parametrosPesquisa.AdicionarColunaGrid("Série", "CD_SERIE_NF", False, 50, True)
            Call parametrosPesquisa.AdicionarColunaGrid("Status", "CD_STATUS", False, 50, True)
            Call parametrosPesquisa.AdicionarColunaGrid("Emissão", "DT_EMISSAO", False, 100, True, True)
            Call parametrosPesquisa.AdicionarColunaGrid("Entidade", "DS_ENTIDADE", True, 250, True, True)
            Call parametrosPesquisa.AdicionarColunaGrid("Fantasma", "DS_FANTASIA", True, 250, True, True)
            Call parametrosPesquisa.AdicionarColunaGrid("CNPJ", "NR_CPFCNPJ", False, 100, True, True)
            Call parametrosPesquisa.AdicionarColunaGrid("Cidade", "DS_CIDADE", False, 90, True, True)
            Call parametrosPesquisa.AdicionarColunaGrid("UF", "DS_UF", False, 50, True, True)
            Call parametrosPesquisa.AdicionarColunaGrid("Vl. Total Nota", "VL_TOTAL", False, 80, True, True)

            'Tabela que será utilizada para fazer a pesquisa
            parametrosPesquisa.tabelaPesquisa = "TBL_NOTAS_EMITIDAS"
            ' The query text comes from the lookup service, so the columns listed here must match
            ' the names it selects.
            parametrosPesquisa.sqlPesquisa = _buscarDadosRegistroArmamento.ObterSqlConsultaOutrasNotas()

            'Cria a instância e chama a FORM de pesquisa
            Dim frm As New frmPesquisaPadraoPraticagem(parametrosPesquisa, 1)
            frm.ShowDialog()

            'Testa a váriavel de Retorno
            If Variaveis.Codigo_Pesquisado > 0 Then
                txt_NotaFiscal.Text = Variaveis.Codigo_Pesquisado
                lbl_NotaFiscal.Text = String.Format("Documento: {0}", Variaveis.CodigoPesquisadoLabel)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine _
                                       & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Lists only the current client's records, because the SQL is built from lbl_Cliente. The
    ''' caller, Pesquisar, reads Codigo_Pesquisado after this returns.
    ''' </summary>
    Public Function ChamarFormularioPesquisa()
        'Nome do formulário de pesquisa e limpa a váriavel publica
        'não utilizar a variável publica "Codigo_Pesquisado" entre telas de cadastro
        Variaveis.frm_Nome = Me.Name 'Nome do Formulário
        Variaveis.Codigo_Pesquisado = 0 'Limpa a variável de captura do Pesquisado

        'Passa o Cabeçalho do Grid/Titulo para a form de pesquisa
        Dim parametrosPesquisa As New ParametrosPesquisa
        parametrosPesquisa.tituloFormulario = "Pesquisa de Registro de Armamento"

        'Adiciona as colunas que serão exibidas no Grid
        Call parametrosPesquisa.AdicionarColunaGrid("Código", "CD_CODIGO", False, 100, True)
        Call parametrosPesquisa.AdicionarColunaGrid("Material", "DS_MATERIAL", True, 0, True, True)
        Call parametrosPesquisa.AdicionarColunaGrid("Série", "NR_SERIE", True, 250, True, True)
        Call parametrosPesquisa.AdicionarColunaGrid("Data Validade Registro", "DT_VALIDADE_REGISTRO", True, 100)
        Call parametrosPesquisa.AdicionarColunaGrid("Data Baixa Armamento", "DT_BAIXA_ARMAMENTO", True, 100)
        Call parametrosPesquisa.AdicionarColunaGrid("Lançamento", "CD_NOTA", True, 100)
        'Tabela que será utilizada para fazer a pesquisa
        parametrosPesquisa.tabelaPesquisa = "TBL_REGISTRO_ARMAMENTO"
        parametrosPesquisa.sqlPesquisa = _buscarDadosRegistroArmamento.ObterSqlRegistroArmamento(lbl_Cliente.Text)

        'Cria a instância e chama a FORM de pesquisa
        Dim frm As New frmPesquisaPadraoPraticagem(parametrosPesquisa, 0)
        frm.ShowDialog()
    End Function

    ''' <summary>
    ''' A serial search needs a numeric product code because the stock query is filtered by product.
    ''' Without one, the product fields are cleared and flagged.
    ''' </summary>
    Private Sub btnSerie_Click(sender As Object, e As EventArgs) Handles btnSerie.Click
        If Not IsNumeric(txt_Produto.Text) Then
            lbl_Produto.Text = ""
            txt_Produto.Text = ""
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Campo produto deve ser preenchido")
        Else
            PesquisarNumeroSerie()
        End If
    End Sub

    ''' <summary>
    ''' Both return fields are reset because the dialog may report the serial as a number or as
    ''' text.
    ''' </summary>
    Private Sub PesquisarNumeroSerie()
        Try
            'Nome do formulário de pesquisa e limpa a váriavel publica
            'não utilizar a variável publica "Codigo_Pesquisado" entre telas de cadastro
            Variaveis.frm_Nome = Me.Name
            Variaveis.Codigo_Pesquisado = 0 'Limpa a variável de captura do Pesquisado
            Variaveis.CodigoPesquisado = "" 'Limpa a variável de captura do Pesquisado com texto

            'Passa o Cabeçalho do Grid/Titulo para a form de pesquisa
            Dim parametrosPesquisa As New ParametrosPesquisa
            parametrosPesquisa.tituloFormulario = "Pesquisa de Número de Série"

            'Adiciona as colunas que serão exibidas no Grid
            Call parametrosPesquisa.AdicionarColunaGrid("Número Série", "NR_SERIE", False, 250, True, True)
            Call parametrosPesquisa.AdicionarColunaGrid("Filial", "CD_FILIAL", False, 100, True)
            Call parametrosPesquisa.AdicionarColunaGrid("Cód. Material", "CD_MATERIAL", False, 100, True)
            Call parametrosPesquisa.AdicionarColunaGrid("Material", "DS_MATERIAL", True, 100, True)
            Call parametrosPesquisa.AdicionarColunaGrid("Unidade", "DS_UNIDADE", False, 100, True)
            Call parametrosPesquisa.AdicionarColunaGrid("Total", "NR_QUANTIDADE", False, 100, True)

            'Tabela que será utilizada para fazer a pesquisa
            parametrosPesquisa.tabelaPesquisa = "TBL_NOTAS_EMITIDAS"
            ' CInt on the client label means a non-numeric client code throws here and goes to the
            ' error handler.
            parametrosPesquisa.sqlPesquisa = _estoqueRepositorio.ObterEstoqueNumeroSerie(CInt(txt_Produto.Text), Variaveis.Codigo_Filial, CInt(lbl_Cliente.Text))

            'Cria a instância e chama a FORM de pesquisa
            Dim frm As New frmPesquisaPadraoPraticagem(parametrosPesquisa, 0)
            frm.ShowDialog()

            'Testa a váriavel de Retorno
            Dim data As Object = If(Variaveis.Codigo_Pesquisado > 0, Variaveis.Codigo_Pesquisado, Variaveis.CodigoPesquisado)

            If (IsNumeric(data) OrElse data <> "") Then
                txt_Serie.Text = data
                lbl_Serie.Text = data
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine _
                                       & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Each typed character is passed through Funcoes.Numeros by its code and replaced by the
    ''' character it returns. The same filter is used on the invoice and date fields.
    ''' </summary>
    Private Sub txtProduto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtNotaFiscal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NotaFiscal.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub btnApagarCopiaRegistro_Click(sender As Object, e As EventArgs) Handles btnApagarCopiaRegistro.Click
        RemoverFoto(img_FotoRegistro, lblCaminhoCopiaRegistro)
    End Sub

    ''' <summary>
    ''' Does nothing when the box is already empty or the user declines. Clearing the path label as
    ''' well keeps GravarImagens from uploading the removed file on the next save.
    ''' </summary>
    Private Sub RemoverFoto(campo As PictureBox, label As Label)
        If IsNothing(campo.Image) OrElse MsgBox("Confirma Exclusão da Imagem?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
            Exit Sub
        End If
        removeuFoto = True
        campo.Image = Nothing
        label.Text = Nothing
    End Sub

    Private Sub btnLocalizarCopiaRegistro_Click(sender As Object, e As EventArgs) Handles btnLocalizarCopiaRegistro.Click
        CarregarFoto(img_FotoRegistro, lblCaminhoCopiaRegistro)
    End Sub

    ''' <summary>
    ''' The chosen file's full path is kept in the description label, and Gravar later passes that
    ''' label to GravarImagens as the upload source. Cancelling the dialog leaves the current image
    ''' and path untouched.
    ''' </summary>
    Private Sub CarregarFoto(campo As PictureBox, descricao As Label)

        Dim caminho As String = ""
        Try
            Dim openFile As OpenFileDialog = New OpenFileDialog()
            openFile.Filter = "All Bitmap files|*.jpg"
            Dim extensao As String = openFile.Filter
            openFile.Title = "Abrir Arq. Jpeg"

            If openFile.ShowDialog() = DialogResult.OK Then
                caminho = openFile.FileName
                descricao.Text = caminho
            Else
                Exit Sub
            End If

            ' Image.FromFile keeps the file open while that Image object is alive, so it is
            ' released once the scaled copy shown is made.
            Dim original As Image = Image.FromFile(caminho)
            campo.Image = ObterEscalaImagem(original)
            original.Dispose()


        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine _
                                       & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Returns a resized copy, never the original object. A square image stays at its size below
    ''' 1024 and becomes 1024x1024 otherwise (2000x2000 becomes 1024x1024). A non-square image over
    ''' 1800 on either side becomes 1800x945 if wider or 945x1800 if taller, whatever its
    ''' proportions (4000x3000 becomes 1800x945). Anything else keeps its size (800x600 stays
    ''' 800x600).
    ''' </summary>
    Private Function ObterEscalaImagem(image As Image) As Image

        If IsNothing(image) Then
            Return Nothing
        End If

        If image.Width = image.Height Then
            Return If(image.Width < 1024, ConverterImagem(image, image.Width, image.Height), ConverterImagem(image, 1024, 1024))
        ElseIf image.Width > 1800 Or image.Height > 1800 Then
            Return If(image.Width > image.Height, ConverterImagem(image, 1800, 945), ConverterImagem(image, 945, 1800))
        Else
            Return ConverterImagem(image, image.Width, image.Height)
        End If
    End Function

    ''' <summary>
    ''' Draws a copy of the source into a new bitmap of the requested size, stretching as needed.
    ''' The target rectangle is one pixel larger than the bitmap on each axis, so the extra row and
    ''' column fall outside it. The temporary copy and the Graphics object are disposed here; the
    ''' caller owns the returned bitmap.
    ''' </summary>
    Private Function ConverterImagem(image As Image, width As Integer, height As Integer)
        Dim bmp As Bitmap = New Bitmap(image)
        Dim redu As Bitmap = New Bitmap(width, height)
        Dim graf As Graphics = Graphics.FromImage(redu)

        graf.DrawImage(bmp, 0, 0, redu.Width + 1, redu.Height + 1)
        graf.Dispose()
        bmp.Dispose()
        Return redu
    End Function

    Private Sub btnApagarCopiaIdentificacao_Click(sender As Object, e As EventArgs) Handles btnApagarCopiaIdentificacao.Click
        RemoverFoto(img_Identificacao, lblCaminhoCopiaIdentificacao)
    End Sub

    Private Sub btnLocalizarCopiaIdentificacao_Click(sender As Object, e As EventArgs) Handles btnLocalizarCopiaIdentificacao.Click
        CarregarFoto(img_Identificacao, lblCaminhoCopiaIdentificacao)
    End Sub

    Private Sub btnApagarCopiaIdentificacaoSecundario_Click(sender As Object, e As EventArgs) Handles btnApagarCopiaIdentificacaoSecundario.Click
        RemoverFoto(img_Identificacao_Secundario, lblCaminhoCopiaIdentificacaoSecundario)
    End Sub

    Private Sub btnLocalizarCopiaIdentificacaoSecundario_Click(sender As Object, e As EventArgs) Handles btnLocalizarCopiaIdentificacaoSecundario.Click
        CarregarFoto(img_Identificacao_Secundario, lblCaminhoCopiaIdentificacaoSecundario)
    End Sub

    ''' <summary>
    ''' The configured search key opens the product search, as the button does.
    ''' </summary>
    Private Sub txtProduto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btnProduto_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine _
                             & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
    Private Sub txtSerie_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Serie.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btnSerie_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine _
                             & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Letras is a shared helper; its result replaces each typed character of the serial.
    ''' </summary>
    Private Sub txtSerie_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Serie.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    ''' <summary>
    ''' Also called directly by Gravar. The lookup is limited to materials with a non-zero
    ''' CD_CONTROLE_ARMAMENTO; when it returns True, the error mark on the field is cleared.
    ''' </summary>
    Private Sub txtProduto_Validating(sender As Object, e As CancelEventArgs) Handles txt_Produto.Validating
        If BuscaNomePesquisaSecundaria(txt_Produto.Text, "TBL_MATERIAIS", lbl_Produto, txt_Produto, "DS_MATERIAL", "CD_MATERIAL", "CD_CONTROLE_ARMAMENTO <> 0", True, False) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "")
        End If
    End Sub

    ''' <summary>
    ''' Skipped when the serial is unchanged, so a loaded record is not looked up again. An empty
    ''' serial or a missing product code clears the serial and flags it. Otherwise the text is
    ''' replaced by the serial as the lookup returns it, or cleared and flagged when the lookup
    ''' finds nothing.
    ''' </summary>
    Private Sub txtSerie_Validating(sender As Object, e As CancelEventArgs) Handles txt_Serie.Validating
        If (txt_Serie.Text <> _numeroSerieOriginal) Then
            If (txt_Serie.Text <> "" AndAlso IsNumeric(txt_Produto.Text)) Then
                Dim result As Object = _buscarDadosRegistroArmamento.BuscarNumeroSerie(CInt(txt_Produto.Text), txt_Serie.Text, lbl_Cliente.Text)
                lbl_Serie.Enabled = True

                ' The result is late-bound; a Nothing result and a result whose DS_NR_SERIE is
                ' Nothing are both treated as not found.
                If IsNothing(If(result IsNot Nothing, result.DS_NR_SERIE, Nothing)) Then
                    txt_Serie.Text = ""
                    lbl_Serie.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "Número Série Inexistente!")
                Else
                    txt_Serie.Text = result.DS_NR_SERIE
                    lbl_Serie.Text = result.DS_NR_SERIE
                End If
            Else
                lbl_Serie.Text = ""
                txt_Serie.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "Número Série Inexistente!")
            End If
        End If
    End Sub

    Private Sub txtDataValidadeRegistro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DataValidadeRegistro.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtDataBaixaArmamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DataBaixaArmamento.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtDataBaixaArmamento_Validating(sender As Object, e As CancelEventArgs) Handles txt_DataBaixaArmamento.Validating
        ValidarCampoData(txt_DataBaixaArmamento)
    End Sub

    ''' <summary>
    ''' An empty date is allowed and only clears the error mark; any text is passed to Format_Data.
    ''' </summary>
    Private Sub ValidarCampoData(campo As TextBox)
        Try
            If Trim(campo.Text) <> "" Then
                Format_Data(campo, campo.Text)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, campo, "")
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine _
                                       & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txtDataValidadeRegistro_Validating(sender As Object, e As CancelEventArgs) Handles txt_DataValidadeRegistro.Validating
        ValidarCampoData(txt_DataValidadeRegistro)
    End Sub

    ''' <summary>
    ''' Unlike the product check, no extra filter is applied, and the label text matches the one
    ''' built in RetornarDescricaoLabels.
    ''' </summary>
    Private Sub txtNotaFiscal_Validating(sender As Object, e As CancelEventArgs) Handles txt_NotaFiscal.Validating
        If BuscaNomePesquisaSecundaria(txt_NotaFiscal.Text, "TBL_NOTAS_EMITIDAS", lbl_NotaFiscal, txt_NotaFiscal, "CONCAT('Documento: ', NR_DOCUMENTO)", "CD_NOTA", "", False, False) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NotaFiscal, "")
        End If
    End Sub

    ''' <summary>
    ''' A code typed into the code box that differs from the record on screen loads that record. If
    ''' it does not exist, Localizar falls back to a new entry.
    ''' </summary>
    Private Sub txtCodigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating
        If txt_Codigo.Text <> "" AndAlso Not txt_Codigo.Text = _codigoAtual Then
            Call Localizar(txt_Codigo.Text)
        End If
    End Sub

    ''' <summary>
    ''' Rebinds the grid with the current client's records, sorted by the user's saved settings. It
    ''' returns True when the grid ends up empty.
    ''' </summary>
    Private Function PesquisarDadosGrid() As Boolean
        Dim _data As System.Data.DataSet = New System.Data.DataSet
        Dim _bs As System.Windows.Forms.BindingSource = New System.Windows.Forms.BindingSource
        Set_Data_Pesquisa(_buscarDadosRegistroArmamento.ObterSqlGrid(lbl_Cliente.Text), _data, "TBL_REGISTRO_ARMAMENTO", 0)
        _bs = New System.Windows.Forms.BindingSource With {
            .DataSource = _data,
            .DataMember = "TBL_REGISTRO_ARMAMENTO"
        }

        Ordenar_Dados_Configuracao_Usuario(_bs)

        dgvRegistroArmamento.DataSource = _bs

        Return _bs.Count = 0
    End Function

    ''' <summary>
    ''' Loads the record in the selected row, through Localizar, with the same unsaved-work handling
    ''' as any other load.
    ''' </summary>
    Private Sub dgvRegistroArmamento_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvRegistroArmamento.CellMouseDoubleClick
        If (dgvRegistroArmamento.RowCount > 0) Then
            Localizar(dgvRegistroArmamento.CurrentRow.Cells("CD_CODIGO").Value)
        End If
    End Sub

    ''' <summary>
    ''' Enter in the invoice field saves the record, and the search key opens the invoice search.
    ''' </summary>
    Private Sub txtNotaFiscal_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NotaFiscal.KeyDown
        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btnNotaFiscal_Click(sender, e)
            End If

            If e.KeyCode = Keys.Enter Then Call Gravar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine _
                                       & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btnVisualizarCopiaRegistro_Click(sender As Object, e As EventArgs) Handles btnVisualizarCopiaRegistro.Click
        If (Not IsNothing(Me.img_FotoRegistro.Image)) Then
            VisualizarImagem(Me.img_FotoRegistro.Image)
        End If
    End Sub

    Private Sub btnVisualizarCopiaDocumentoIdentificacao_Click(sender As Object, e As EventArgs) Handles btnVisualizarCopiaDocumentoIdentificacao.Click
        If (Not IsNothing(Me.img_Identificacao.Image)) Then
            VisualizarImagem(Me.img_Identificacao.Image)
        End If
    End Sub

    Private Sub btnVisualizarCopiaDocumentoIdentificacaoSecundario_Click(sender As Object, e As EventArgs) Handles btnVisualizarCopiaDocumentoIdentificacaoSecundario.Click
        If (Not IsNothing(Me.img_Identificacao_Secundario.Image)) Then
            VisualizarImagem(Me.img_Identificacao_Secundario.Image)
        End If
    End Sub

    ''' <summary>
    ''' Writes the image as a JPEG under the application's Arquivos folder, named by the current
    ''' second, and opens it with the program Windows associates with .jpg. The folder must already
    ''' exist for Save to succeed.
    ''' </summary>
    Private Sub VisualizarImagem(imagemVisualizar As Image)
        Dim path = String.Format("{0}\Arquivos\{1}.jpg", My.Application.Info.DirectoryPath, DateTime.Now.ToString("yyyyMMdd_HHmmss"))
        imagemVisualizar.Save(path, ImageFormat.Jpeg)
        If (System.IO.File.Exists(path)) Then
            Process.Start(path)
        End If
    End Sub

    ''' <summary>
    ''' Change history exists only for a saved record, so nothing opens without a numeric code.
    ''' frm_Nome tells the history form which screen is asking.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btnHistoricoAlteracoes.Click
        If IsNumeric(txt_Codigo.Text) Then
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If
    End Sub

    ''' <summary>
    ''' Shown runs after Load, so permissions, grid and lookup service are ready. When another form
    ''' opens this one with the "CHAMOU_CADASTRO" request, the caller's name is kept for
    ''' VerificaDetalhamento and any pre-selected code is loaded.
    ''' </summary>
    Private Sub frmRegistroArmamento_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        Try
            'Verifica se existe alguma ordem
            Select Case Variaveis.frm_Nome
                Case "CHAMOU_CADASTRO"
                    _frmDetalhamento = Variaveis.frm_Chamou
                    ' Ordem de pesquisa
                    If Variaveis.Codigo_Pesquisado > 0 Then
                        Call Localizar(Variaveis.Codigo_Pesquisado)
                    End If
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & ControlChars.NewLine _
                             & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub
End Class
