' Maintains rows of TBL_PRATICAGEM_ARMADOR, each holding a name and a country code that is checked
' against TBL_ENDERECO_PAIS. Toolbar buttons and shortcut keys all lead to Novo, Gravar, Alterar,
' Excluir, Cancelar and Pesquisar. Those methods load and store the tagged controls through shared
' helpers, then call ControlarBotoes to set the screen mode. Other methods read the enabled state
' of btnEditar, btnSalvar and btnNovo to tell which mode is active, for example to offer a save
' before closing, starting a new record or searching. Localizar, Novo, Gravar and ControlarBotoes
' share codigoAtual and the two screen snapshots, and together they decide when a change-log entry
' is written.
Imports System.ComponentModel

Public Class frmPraticagemArmador

#Region "Variaveis"

    ''' <summary>
    ''' Permission row for the current user. ControlarBotoes and Evento_FormClosing read its
    ''' X_INCLUIR, X_EXCLUIR and X_ALTERAR flags, and LiberarRecursos closes it.
    ''' </summary>
    Dim _tbPermissoes As ADODB.Recordset

    ''' <summary>
    ''' Holds the code of the record last located or saved, as the text of txtCodigo, or 0 after
    ''' Novo. Comparing it with txtCodigo avoids reloading the record already shown and lets
    ''' Localizar tell a reload apart from a different record.
    ''' </summary>
    Dim codigoAtual As Object = 0
    ''' <summary>
    ''' Snapshots of the screen taken in locate mode. When the next snapshot must not be compared
    ''' with the previous one, Vetor_Dados_Anterior is shrunk back to a single element.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    Const ADICIONAR_REGISTRO As Byte = 1

    Const ALTERAR_REGISTRO As Byte = 2

    Const LOCALIZAR_REGISTRO As Byte = 3

#End Region
#Region "Frm_Load/KeyEvt"

    ''' <summary>
    ''' Sets the tab order across rows first, then loads the permissions, menu hints, saved form
    ''' settings and button icons. Any failure is reported through Trata_Erros together with this
    ''' method's name.
    ''' </summary>
    Private Sub frmPraticagemArmador_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim TabOrderManager As nMivorio.TabOrder.TabOrderManager
        TabOrderManager = New nMivorio.TabOrder.TabOrderManager(Me)

        Try
            TabOrderManager.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            Get_Permissao_Usuario(_tbPermissoes, Me)

            Call Dicas_BarraMenu(Me, Me.bar_Menu)

            Call Carrega_Configuracoes_Formulario(Me)

            Me.CarregarIconeBotoes()

        Catch ex As Exception

            Call Trata_Erros(String.Format("{0}{1}Natureza Do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)

        End Try
    End Sub

    Private Sub frmPraticagemArmador_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Call Me.ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmPraticagemArmador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        Call Enter_Tab(Me, e)
    End Sub

    ''' <summary>
    ''' Releases the permission recordset only after the close has really happened, so a cancelled
    ''' close leaves it usable.
    ''' </summary>
    Private Sub frmPraticagemArmador_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Call Me.LiberarRecursos()
    End Sub

    ''' <summary>
    ''' Offers to save only when the user holds X_Alterar and btnEditar is disabled, meaning a
    ''' record is being added or edited. Cancel, or Yes followed by a failed Gravar, keeps the form
    ''' open. When the close reason is MdiFormClosing, which the Escape handler also passes, the
    ''' form disposes itself.
    ''' </summary>
    Private Sub Evento_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If Me._tbPermissoes.Fields("X_Alterar").Value = True Then
                If Me.btnEditar.Enabled = False Then
                    ' OkCancel (1) plus AbortRetryIgnore (2) sum to YesNoCancel (3), so the box
                    ' shows Yes, No and Cancel, with Cancel as the default button.
                    Select Case MsgBox(Me.Text + " não salvo." + vbCr + "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                        Case MsgBoxResult.Yes
                            If Me.Gravar Then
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
                    End Select
                ElseIf e.CloseReason = CloseReason.MdiFormClosing Then
                    Me.Dispose()
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Botões Pesquisa e Informação"
    'chamar tela de pesquisa do Pais
    Private Sub btnPais_Click(sender As Object, e As EventArgs) Handles btnPais.Click
        ' The search form reads frm_Nome to learn who called it. The picked key comes back through
        ' Codigo_Pesquisado and SelecionouRegistroPesquisa, and frm_Nome is restored only when
        ' something was picked.
        frm_Nome = "frm_Pais_Pais"
        Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Pais", False, False)
        If SelecionouRegistroPesquisa = True Then
            SelecionouRegistroPesquisa = False
            Call BuscaNomePesquisaSecundaria(CStr(Codigo_Pesquisado), "TBL_ENDERECO_PAIS", Me.lblPais, Me.txtPais, "DS_PAIS", "CD_PAIS", "", True, False)
            frm_Nome = Me.Name
        End If
    End Sub

#End Region
#Region "Botões de Operação"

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
        Call Informacao_Tabelas(Me, "TBL_PRATICAGEM_ARMADOR", "")
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub btnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click
        Call Pesquisar()
    End Sub

    ''' <summary>
    ''' After a mouse click on the country search button, a Tab keystroke moves focus on to the next
    ''' control.
    ''' </summary>
    Private Sub TirarFocoBotaoPesquisa(sender As Object, e As EventArgs) Handles btnPais.MouseClick
        SendKeys.Send("{TAB}")
    End Sub
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History can be opened only for a saved record. The log window receives the table name
        ' through frm_Nome and the key through Codigo_Pesquisado.
        If IsNumeric(Me.txtCodigo.Text) Then
            frm_Nome = "TBL_PRATICAGEM_ARMADOR"
            Codigo_Pesquisado = CLng(Me.txtCodigo.Text)
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub
#End Region
#Region "Validating"

    ''' <summary>
    ''' Only clears the error icon once a name is typed. ValidarDadosInformados is what sets the
    ''' error.
    ''' </summary>
    Private Sub txtNome_Validating(sender As Object, e As CancelEventArgs) Handles txtNome.Validating
        If Me.txtNome.Text <> "" Then
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtNome, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub lbkDescricaoPais_Click(sender As Object, e As EventArgs) Handles lbkDescricaoPais.Click
        Call CentraMDIFilho_Modal(frm_Pais)
    End Sub

    ''' <summary>
    ''' Reloads only when the typed code differs from codigoAtual. For example, leaving the box at 5
    ''' while codigoAtual is "5" causes no reload and no change-log comparison.
    ''' </summary>
    Private Sub txtCodigo_Validating(sender As Object, e As CancelEventArgs) Handles txtCodigo.Validating
        If Me.txtCodigo.Text <> "" Then
            If Me.txtCodigo.Text <> codigoAtual Then
                Call Localizar(Me.txtCodigo.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refreshes lblPais from TBL_ENDERECO_PAIS every time the box is left, even when it is empty.
    ''' </summary>
    Private Sub txtPais_Validating(sender As Object, e As CancelEventArgs) Handles txtPais.Validating
        Call BuscaNomePesquisaSecundaria(Me.txtPais.Text, "TBL_ENDERECO_PAIS", Me.lblPais, Me.txtPais, "DS_PAIS", "CD_PAIS", "", True, False)
    End Sub

#End Region

    Private Sub txtPais_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPais.KeyDown
        ' Enter in the last field saves at once; Gravar itself checks whether saving is allowed in
        ' the current mode.
        If e.KeyCode = Keys.Enter Then
            Call Gravar()
        End If
    End Sub

    Private Sub bar_Menu_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown
        ' Escape runs the closing prompt directly with reason MdiFormClosing, so the form only
        ' goes away through that handler's Dispose calls. The Cancel value set here is not read
        ' afterwards, and without X_Alterar the key does nothing.
        If e.KeyCode = Keys.Escape Then
            Dim Fechstring = New FormClosingEventArgs(CloseReason.MdiFormClosing, True)
            Call Evento_FormClosing(Me, Fechstring)
        End If
    End Sub
#Region "Methods Privado"

    Private Sub CamposNumerico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCodigo.KeyPress, txtPais.KeyPress
        ' Each key typed in the code and country boxes is replaced by what Numeros returns for its
        ' character code, so the filtering rule lives there.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Icons are taken by fixed position from the main form's image list, so these indexes must
    ''' stay in step with that list.
    ''' </summary>
    Private Sub CarregarIconeBotoes()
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
    ''' Fills the tagged controls from the matching row, refreshes the country label and switches to
    ''' locate mode. codigoAtual is updated only after the mode switch, so the check before it still
    ''' sees the previous code.
    ''' </summary>
    Private Sub Localizar(ByVal codigoArmador As String)
        If LocalizarDadosPorTag(Me.Controls, "TBL_PRATICAGEM_ARMADOR", "CD_PRATICAGEM_ARMADOR", codigoArmador) Then

            Call BuscaNomePesquisaSecundaria(Me.txtPais.Text, "TBL_ENDERECO_PAIS", Me.lblPais, Me.txtPais, "DS_PAIS", "CD_PAIS", "", True, False)

            ' Locating a different record drops the old snapshot, so ControlarBotoes does not log
            ' differences between two unrelated rows. A reload of the same code keeps the snapshot
            ' for comparison.
            If CStr(codigoAtual) <> Me.txtCodigo.Text Then ReDim Vetor_Dados_Anterior(0)

            Call ControlarBotoes(LOCALIZAR_REGISTRO)

            ' Val reads leading digits, so "12" gives 12, and text without leading digits gives 0.
            Call LocalizarDadosSobreCadastro("TBL_PRATICAGEM_ARMADOR", Me.stb_Usuarios, String.Format(" CD_PRATICAGEM_ARMADOR = {0}", Val(codigoArmador)))

            codigoAtual = Me.txtCodigo.Text

        Else
            ' When no row matches, the code is cleared and Novo(True) starts a blank record, which
            ' may first offer to save pending edits.
            Me.txtCodigo.Text = ""

            If Novo(True) Then
                ' If the code box has been filled again and differs from codigoAtual, the record
                ' held in codigoAtual is reloaded and put straight into edit mode.
                If Me.txtCodigo.Text <> "" AndAlso codigoAtual <> Me.txtCodigo.Text Then
                    Call Localizar(codigoAtual)

                    Call ControlarBotoes(ALTERAR_REGISTRO)

                End If
            End If
        End If

    End Sub

    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As System.Windows.Forms.Keys, ByVal Shift As Boolean)
        ' Shortcuts act only when Shift is not held. F5 opens the search that belongs to the
        ' focused field.
        If Shift = False Then
            Select Case KeyCode
                Case Cd_Cancelar
                    Call Cancelar()
                Case Cd_Editar
                    Call Alterar()
                Case Cd_Excluir
                    Call Excluir()
                Case Cd_InfoTab
                    Call Informacao_Tabelas(Me, "TBL_PRATICAGEM_ARMADOR", "")
                Case Cd_Novo
                    Call Novo(True)
                Case Cd_Pesquisar
                    Call Pesquisar()
                Case Cd_Sair
                    Me.Close()
                Case Cd_Salvar
                    Call Gravar()
                Case Keys.F5
                    Me.ChamarPesquisasSecundariosDigitacao()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Saves only while btnSalvar is enabled, which also guards the shortcut and Enter paths that
    ''' bypass the button. After writing, it reloads the row and enters locate mode with codigoAtual
    ''' already updated. An edited record is therefore compared with its snapshot from when it was
    ''' located, and the difference is logged. A new record, whose snapshot Novo reset, is not
    ''' logged. FormClosing, Novo and Pesquisar use the result to decide whether to go on.
    ''' </summary>
    Private Function Gravar() As Boolean
        If Me.btnSalvar.Enabled Then
            If ValidarDadosInformados() = False Then Return False

            If GravarDadosPorTag(Me.Controls, "TBL_PRATICAGEM_ARMADOR", "CD_PRATICAGEM_ARMADOR", Me.txtCodigo.Text) Then

                codigoAtual = Me.txtCodigo.Text

                LocalizarDadosPorTag(Me.Controls, "TBL_PRATICAGEM_ARMADOR", "CD_PRATICAGEM_ARMADOR", Me.txtCodigo.Text)

                Call ControlarBotoes(LOCALIZAR_REGISTRO)

                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Locate mode enables btnEditar only for users with X_ALTERAR, so editing starts only for
    ''' them.
    ''' </summary>
    Private Sub Alterar()
        If btnEditar.Enabled = True Then
            Call ControlarBotoes(ALTERAR_REGISTRO)
            Me.txtNome.Focus()
        End If
    End Sub

    ''' <summary>
    ''' With a numeric code, No is the default answer and any other answer deletes the row.
    ''' Novo(False) then resets the form even if the delete raised an error. With no numeric code,
    ''' the same button discards the entry being added after a confirmation.
    ''' </summary>
    Private Sub Excluir()
        If btnExcluir.Enabled = True And IsNumeric(Me.txtCodigo.Text) Then
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()
            If MsgBox(String.Format("Confirma Exclusão do Armador de código {0}?", Me.txtCodigo.Text), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) <> MsgBoxResult.No Then

                ' Inicia a Barra de progresso 
                Call Loading_Inicia(False)

                Try
                    Call Deleta_RegTabela("TBL_PRATICAGEM_ARMADOR", "CD_PRATICAGEM_ARMADOR", Me.txtCodigo.Text)
                Catch ex As Exception
                    Call Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
                End Try

                Call Novo(False)
                Exit Sub
            End If
        ElseIf btnExcluir.Enabled = True AndAlso MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) <> MsgBoxResult.No Then
            Call Novo(False)
        End If
    End Sub

    ''' <summary>
    ''' Marks invalid fields on the main form's shared ErrorProvider: the name must not be empty and
    ''' the country code must be numeric. The result comes from Verifica_ErrorProvider over this
    ''' form, not from these checks directly. On failure the user is warned and focus moves to the
    ''' marked field.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean
        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtPais, "É obrigatório informar o país", ErrorIconAlignment.MiddleLeft)
        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        System.Windows.Forms.Application.DoEvents()

        ' An empty name sets an error, but a filled name does not clear it here;
        ' txtNome_Validating clears it.
        If String.IsNullOrEmpty(Me.txtNome.Text) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtNome, "É necessário informar o nome do armador.", ErrorIconAlignment.MiddleLeft)
        End If

        If Not IsNumeric(Me.txtPais.Text) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtPais, "É obrigatório informar o país", ErrorIconAlignment.MiddleLeft)
        Else
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtPais, "", ErrorIconAlignment.MiddleLeft)
        End If

        frm_Principal.st_Status.Text = "Pronto."

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' With validarRegistro True, it refuses when btnNovo is disabled. In add or edit mode with a
    ''' name typed, it offers to save, and Yes returns Gravar's result while keeping the saved
    ''' record on screen. Otherwise it enters add mode, sets codigoAtual to 0 and resets the
    ''' snapshot, so the first locate of the next record is not logged. Excluir passes False to skip
    ''' the prompt.
    ''' </summary>
    Private Function Novo(ByVal validarRegistro As Boolean) As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        System.Windows.Forms.Application.DoEvents()

        If validarRegistro = True Then
            If btnNovo.Enabled = False Then Return False

            If Me.btnEditar.Enabled = False Then
                If Me.btnSalvar.Enabled = True Then
                    If Me.txtNome.Text <> "" Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            If Me.ValidarDadosInformados Then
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

        codigoAtual = 0
        ReDim Vetor_Dados_Anterior(0)

        frm_Principal.st_Status.Text = "Pronto."
        Return True
    End Function

    ''' <summary>
    ''' When the code is numeric, edits are discarded by reloading the stored row. For an unsaved
    ''' entry, the screen simply returns to blank add mode.
    ''' </summary>
    Private Sub Cancelar()
        If IsNumeric(Me.txtCodigo.Text) Then
            Call Localizar(Me.txtCodigo.Text)
        Else
            Call Me.ControlarBotoes(ADICIONAR_REGISTRO)
        End If
    End Sub

    ''' <summary>
    ''' When a code is shown and btnEditar is disabled, the user may save first, and a failed save
    ''' cancels the search. If Codigo_Pesquisado stays 0, Localizar receives "0"; when no row has
    ''' that key, a new record is started.
    ''' </summary>
    Private Sub Pesquisar()
        Dim Gravou As Boolean = True

        If Me.txtCodigo.Text <> "" Then
            If Me.btnEditar.Enabled = False Then
                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Gravou = Gravar()
                End If
            End If
        End If

        If Gravou Then

            frm_Nome = Me.Name
            Codigo_Pesquisado = 0
            Call Me.ChamarFormularioPesquisa()

            Call Me.Localizar(CStr(Codigo_Pesquisado))
        End If
    End Sub

    ''' <summary>
    ''' Sets fields and buttons for the given mode from the permission flags. A user with none of
    ''' X_INCLUIR, X_EXCLUIR and X_ALTERAR gets a read-only screen whatever the mode. Habilita_Campo
    ''' receives 1 where fields should be editable and 2 where they should not.
    ''' </summary>
    Private Sub ControlarBotoes(ByVal Comando As Byte)
        Dim tabelasPesquisa As ICollection
        Dim formPesquisa As Form
        Dim barraMenu As ToolStrip

        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            If Not _tbPermissoes.Fields("X_INCLUIR").Value AndAlso Not _tbPermissoes.Fields("X_EXCLUIR").Value AndAlso Not _tbPermissoes.Fields("X_ALTERAR").Value Then
                Call Habilita_Campo(2, Me)
                Me.btnNovo.Enabled = False
                Me.btnSalvar.Enabled = False
                Me.btnEditar.Enabled = False
                Me.btnExcluir.Enabled = False
            Else
                Select Case Comando
                    Case ADICIONAR_REGISTRO
                        Call Habilita_Campo(IIf(_tbPermissoes.Fields("X_INCLUIR").Value, 1, 2), Me)
                        Me.btnCancelar.Enabled = True
                        Me.btnEditar.Enabled = False
                        ' In add mode btnExcluir abandons the entry, so it needs both insert and
                        ' delete rights.
                        Me.btnExcluir.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value AndAlso _tbPermissoes.Fields("X_EXCLUIR").Value
                        Me.btnNovo.Enabled = False
                        Me.btnSalvar.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                        tabelasPesquisa = Me.Controls
                        Call InicializaCamposPorTag(tabelasPesquisa)
                        frm_Principal.ErrorProvider.Clear()
                        Me.txtNome.Focus()
                    Case ALTERAR_REGISTRO
                        ' Without X_ALTERAR, the request is ignored and the screen keeps its
                        ' current mode.
                        If _tbPermissoes.Fields("X_ALTERAR").Value Then
                            Call Habilita_Campo(1, Me)
                            Me.btnCancelar.Enabled = True
                            Me.btnEditar.Enabled = False
                            Me.btnExcluir.Enabled = _tbPermissoes.Fields("X_EXCLUIR").Value
                            Me.btnSalvar.Enabled = True
                            formPesquisa = Me
                            barraMenu = Me.bar_Menu

                            Call SetarFocoBarMenu(formPesquisa, barraMenu)

                            Me.bar_Menu = barraMenu
                            Me.txtNome.Focus()
                        End If
                    Case LOCALIZAR_REGISTRO
                        Call Habilita_Campo(2, Me)
                        Me.btnCancelar.Enabled = False
                        Me.btnEditar.Enabled = _tbPermissoes.Fields("X_ALTERAR").Value
                        Me.btnExcluir.Enabled = False
                        Me.btnNovo.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                        Me.btnSalvar.Enabled = False
                        formPesquisa = Me
                        barraMenu = Me.bar_Menu

                        Call SetarFocoBarMenu(formPesquisa, barraMenu)

                        Me.bar_Menu = barraMenu
                        Call frm_Principal.ErrorProvider.Clear()
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' Vetor_Dados_Anterior starts as a one-element array, so no change-log
                        ' entry is written until a record has been located once. After that, each
                        ' locate of the same record compares the new screen snapshot with the previous one.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_PRATICAGEM_ARMADOR", Me.txtCodigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                        Me.txtNome.Focus()
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the permission recordset only when it is still open, then passes the form to
    ''' Libera_Form.
    ''' </summary>
    Private Sub LiberarRecursos()
        If _tbPermissoes IsNot Nothing Then
            If _tbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then
                _tbPermissoes.Close()
                _tbPermissoes = Nothing
            End If
        End If

        Call Libera_Form(Me)
    End Sub

    ''' <summary>
    ''' Only the country box has a secondary search, and F5 opens it as if its button had been
    ''' clicked.
    ''' </summary>
    Private Sub ChamarPesquisasSecundariosDigitacao()

        If Me.txtPais.Focused Then
            btnPais_Click(btnPais, Nothing)
        End If

    End Sub


#End Region
#Region "ChamarFormularioPesquisa"
    ''' <summary>
    ''' Builds the search grid over an inner join with TBL_ENDERECO_PAIS, so an armador whose
    ''' CD_PAIS has no country row is not listed. The dialog is modal and is disposed when it
    ''' returns. The caller reads the pick from Codigo_Pesquisado, which is zeroed first so that 0
    ''' remains unless the dialog sets a key.
    ''' </summary>
    Public Function ChamarFormularioPesquisa()
        frm_Nome = Me.Name
        Codigo_Pesquisado = 0

        Dim configuracaoPesquisa = New ParametrosPesquisa()
        configuracaoPesquisa.tituloFormulario = "Pesquisa de Armadores"

        configuracaoPesquisa.AdicionarColunaGrid("Código", "CD_PRATICAGEM_ARMADOR", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        configuracaoPesquisa.AdicionarColunaGrid("Nome", "DS_PRATICAGEM_ARMADOR", True, 400, True, True, DataGridViewContentAlignment.NotSet)
        configuracaoPesquisa.AdicionarColunaGrid("País", "DS_PAIS", False, 200, False, False, DataGridViewContentAlignment.NotSet)
        configuracaoPesquisa.tabelaPesquisa = "TBL_PRATICAGEM_ARMADOR"
        configuracaoPesquisa.sqlPesquisa = "SELECT TBL_PRATICAGEM_ARMADOR.*,DS_PAIS FROM TBL_PRATICAGEM_ARMADOR JOIN TBL_ENDERECO_PAIS ON TBL_PRATICAGEM_ARMADOR.CD_PAIS = TBL_ENDERECO_PAIS.CD_PAIS"

        Dim formPesquisa = New frmPesquisaPadraoPraticagem(configuracaoPesquisa, 0)
        formPesquisa.ShowDialog()
        formPesquisa.Dispose()
    End Function
#End Region

End Class
