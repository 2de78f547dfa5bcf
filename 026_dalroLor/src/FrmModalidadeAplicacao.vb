' Maintains the records of TBL_MODALIDADE_APLICACAO through a form whose toolbar buttons and
' shortcut keys lead to a few actions: Novo, Alterar, Gravar, Excluir, Cancelar, Pesquisar and
' Localizar. Most of these actions end by calling ControlarBotoes with one of three mode
' constants. ControlarBotoes reads the permission recordset loaded in Load to decide which buttons
' and fields are enabled. codigoAtual holds the code of the last record loaded or saved, so
' validating the same code again does not reload it. Screen snapshots kept in the two Vetor_Dados
' arrays are handed to Grava_Vetor_Dados_Tela in before/after pairs whenever the form re-enters
' locate mode.
Imports System.ComponentModel

Public Class FrmModalidadeAplicacao

#Region "Constantes"

    ''' <summary>
    ''' Mode codes passed to ControlarBotoes: 1 prepares a blank record for entry, 2 opens the
    ''' loaded record for editing, and 3 shows a located or saved record with Cancelar, Excluir and
    ''' Salvar disabled.
    ''' </summary>
    Const ADICIONAR_REGISTRO As Byte = 1 'Constante utilizada Para configurar Menu / Acão Cadastro
    Const ALTERAR_REGISTRO As Byte = 2
    Const LOCALIZAR_REGISTRO As Byte = 3 'Constante utilizada para localizar Menu / Ação Localizar

#End Region


#Region "Variaveis"

    ''' <summary>
    ''' Filled by Get_Permissao_Usuario during Load. Its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields
    ''' decide every button state, and LiberarRecursos sets it to Nothing after the form closes.
    ''' </summary>
    Dim _tbPermissoes As ADODB.Recordset 'Objeto responsável por manusear as permissões de usuário ao formulário
    ''' <summary>
    ''' Set to 0 when no record is loaded. It is declared without a type, so it holds either 0 or
    ''' the code string and is compared late-bound with edCodigo.Text. For example, codigoAtual "5"
    ''' against a typed "5" skips the reload.
    ''' </summary>
    Dim codigoAtual = 0
    ''' <summary>
    ''' These hold the current and the previous snapshot of the screen values, both taken in locate
    ''' mode and used for the change history.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

#End Region

#Region "Propriedades KeyDown Forms"

    ''' <summary>
    ''' Maps a key code to the matching toolbar action. Any key pressed with Shift is ignored, and a
    ''' code that matches none of the Cd_ constants does nothing.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As Keys, ByVal Shift As Boolean)
        Dim codigo As Integer

        If Shift Then Return

        codigo = KeyCode
        Select Case codigo

            Case Cd_Cancelar
                Cancelar()

            Case Cd_Editar
                Alterar()

            Case Cd_Excluir
                Excluir()

            Case Cd_InfoTab
                Informacao_Tabelas(Me, "TBL_MODALIDADE_APLICACAO", "")

            Case Cd_Novo
                Novo(True)

            Case Cd_Pesquisar
                Pesquisar()

            Case Cd_Sair
                ' Close raises FormClosing, which may ask to save and can cancel the close.
                Close()

            Case Cd_Salvar
                Gravar()

        End Select

    End Sub

    Private Sub FrmModalidadeAplicacao_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub FrmModalidadeAplicacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Enter_Tab(Me, e)
    End Sub

#End Region

#Region "Eventos"

    Private Sub FrmModalidadeAplicacao_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim tabOrdemEntradaCompra As New nMivorio.TabOrder.TabOrderManager(Me)

        ' Any failure during setup goes to Trata_Erros, and the form stays open with whatever was
        ' configured before the exception.
        Try
            'Definir a ordem de TAB para o formulário inteiro
            tabOrdemEntradaCompra.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            'Pega Dados Usuário para Configurar Menus
            Get_Permissao_Usuario(_tbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Configuracoes_Formulario(Me)

            ' Carrega Ícones No Botões
            CarregarIconeBotoes()

            ' Index 1 is the default for cmbAtivo, and Novo sets the same index again after
            ' clearing the fields.
            cmbAtivo.SelectedIndex = 1
        Catch ex As Exception
            Call Trata_Erros(String.Format("{0}{1}Natureza Do Evento: {2}", ex.Message, vbCrLf, _
                    System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Only users with X_Alterar permission get the unsaved-record prompt. A disabled btnEditar, as
    ''' in add and edit modes, marks the record as possibly unsaved. Cancel keeps the form open, and
    ''' a failed Gravar also cancels the close. When the parent MDI form is closing, the form
    ''' disposes itself.
    ''' </summary>
    Private Sub FrmModalidadeAplicacao_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try
            If _tbPermissoes.Fields("X_Alterar").Value = True Then
                If btnEditar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", vbQuestion + vbAbortRetryIgnore + vbOKCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Return
                        Case MsgBoxResult.Yes
                            If Not Gravar() Then
                                e.Cancel = True
                            ElseIf e.CloseReason = CloseReason.MdiFormClosing Then
                                Dispose()
                            End If
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Dispose()
                            End If
                    End Select
                Else
                    If e.CloseReason = CloseReason.MdiFormClosing Then
                        Dispose()
                    End If
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub FrmModalidadeAplicacao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        LiberarRecursos()
    End Sub

    ''' <summary>
    ''' Escape on the toolbar runs the closing logic directly with an MdiFormClosing reason, so the
    ''' form ends only through the Dispose calls inside that logic.
    ''' </summary>
    Private Sub bar_Menu_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown
        If e.KeyCode = Keys.Escape Then
            Dim e2 As FormClosingEventArgs = New FormClosingEventArgs(CloseReason.MdiFormClosing, True)
            FrmModalidadeAplicacao_FormClosing(Me, e2)
        End If
    End Sub

    Private Sub edCodigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles edCodigo.KeyPress
        ' Each typed character is passed to Numeros by its character code and replaced by the code
        ' it returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub edCodigo_Validating(sender As Object, e As CancelEventArgs) Handles edCodigo.Validating
        ' The typed code is looked up only when it differs from codigoAtual, so leaving the field
        ' unchanged neither reloads the record nor resets the mode.
        If (edCodigo.Text <> "") AndAlso Not (edCodigo.Text = codigoAtual) Then Localizar(edCodigo.Text)
    End Sub

    Private Sub edModalidade_Validating(sender As Object, e As CancelEventArgs) Handles edModalidade.Validating
        ' Once the description is filled, this calls Provider_Erro with an empty message. The
        ' empty case is flagged in ValidarDadosInformados.
        If Not edModalidade.Text.Equals("") Then
            Provider_Erro(frm_Principal.ErrorProvider, edModalidade, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

#End Region

#Region "Custom Function"

    ''' <summary>
    ''' Edit mode is entered only when btnEditar is enabled, and ControlarBotoes enables it only in
    ''' locate mode and only from X_ALTERAR.
    ''' </summary>
    Private Sub Alterar()
        If Me.btnEditar.Enabled Then
            ControlarBotoes(ALTERAR_REGISTRO)
            edModalidade.Focus()
        End If
    End Sub

    ''' <summary>
    ''' With a numeric code, the record is reloaded from the table and the edits on screen are
    ''' dropped. Otherwise the form resets to a blank new record.
    ''' </summary>
    Private Sub Cancelar()
        If IsNumeric(edCodigo.Text) Then
            Me.Localizar(edCodigo.Text)
        Else
            ControlarBotoes(ADICIONAR_REGISTRO)
        End If
    End Sub

    Private Sub Excluir()

        ' Deleting needs both an enabled button and a numeric code. In any other case the user is
        ' asked whether to cancel the entry, and a Yes starts a blank record.
        If btnExcluir.Enabled And IsNumeric(edCodigo.Text) Then
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' Any answer other than No goes ahead, which in a Yes/No box means Yes.
            If MsgBox(String.Format("Confirma Exclusão da modalidade de código {0}?", edCodigo.Text), _
                vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) <> MsgBoxResult.No Then
                Call Loading_Inicia(False)
                Try
                    Call Deleta_RegTabela("TBL_MODALIDADE_APLICACAO", "CD_ID", edCodigo.Text)
                Catch ex As Exception
                    Call Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbCrLf, _
                        System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
                End Try
                ' The form resets to a blank record whether or not the delete raised an error.
                ' validarRegistro is False, so no save prompt appears.
                Call Me.Novo(False)
            End If
        Else
            If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) <> MsgBoxResult.No Then
                Call Me.Novo(False)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Saves only when Salvar is enabled and validation passes. It then passes the form's controls,
    ''' the table, the key column CD_ID and the code to GravarDadosPorTag. On success codigoAtual
    ''' takes the code from edCodigo, and the form goes back to locate mode, which also takes a
    ''' change snapshot.
    ''' </summary>
    Private Function Gravar() As Boolean
        If Not btnSalvar.Enabled OrElse Not Me.ValidarDadosInformados() Then
            Return False
        End If

        If GravarDadosPorTag(Me.Controls, "TBL_MODALIDADE_APLICACAO", "CD_ID", Me.edCodigo.Text) Then
            Me.codigoAtual = Me.edCodigo.Text
            Me.ControlarBotoes(LOCALIZAR_REGISTRO)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' With validarRegistro True, a filled description in add or edit mode prompts for a save. A
    ''' Yes returns the result of the save and keeps the fields. A No, or validarRegistro False,
    ''' resets the form to add mode with codigoAtual set to 0.
    ''' </summary>
    Private Function Novo(ByVal validarRegistro As Boolean) As Boolean

        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        Application.DoEvents()

        If validarRegistro Then
            If Not btnNovo.Enabled Then Return False

            If (btnEditar.Enabled = False) AndAlso btnSalvar.Enabled AndAlso (edModalidade.Text <> "") Then
                If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    If (Me.ValidarDadosInformados()) Then
                        Return Me.Gravar()
                    Else
                        Return False
                    End If
                End If
            End If
        End If

        ControlarBotoes(ADICIONAR_REGISTRO)
        codigoAtual = 0

        cmbAtivo.SelectedIndex = 1
        frm_Principal.st_Status.Text = "Pronto."

        Return True
    End Function

    ''' <summary>
    ''' A filled description with btnEditar disabled counts as unsaved. Declining the save still
    ''' opens the search, but a failed save stops it.
    ''' </summary>
    Private Sub Pesquisar()
        Dim gravou = True

        If (edModalidade.Text <> "") Then
            If btnEditar.Enabled = False Then
                If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    gravou = Gravar()
                End If
            End If
        End If

        If gravou Then
            ChamarFormularioPesquisa()
            ' ChamarFormularioPesquisa resets Codigo_Pesquisado to 0 before the modal dialog. A
            ' search closed without a choice therefore leaves the current record as it is.
            If Codigo_Pesquisado <> 0 Then Localizar(Codigo_Pesquisado)
        End If
    End Sub

    ''' <summary>
    ''' When LocalizarDadosPorTag reports success, the form enters locate mode, codigoAtual takes
    ''' the loaded code, and stb_Usuarios is updated through LocalizarDadosSobreCadastro for the
    ''' same CD_ID.
    ''' </summary>
    Private Sub Localizar(ByVal codigoModalidade As String)
        If LocalizarDadosPorTag(Me.Controls, "TBL_MODALIDADE_APLICACAO", "CD_ID", codigoModalidade) Then
            ' Resetting the array to one element makes the next ControlarBotoes call treat this
            ' load as a new baseline and not as a change.
            ReDim Vetor_Dados_Anterior(0)
            ControlarBotoes(LOCALIZAR_REGISTRO)
            codigoAtual = Me.edCodigo.Text
            LocalizarDadosSobreCadastro("TBL_MODALIDADE_APLICACAO", Me.stb_Usuarios, String.Format(" CD_ID = {0}", codigoModalidade))
        Else
            ' When no record matches, the code box is cleared and Novo(True) runs, which may ask
            ' to save the pending entry.
            If edCodigo.Enabled Then
                edCodigo.Focus()
            End If
            edCodigo.Text = ""
            ' The previous record is reloaded and put into edit mode only when, after Novo, the
            ' code box holds a value again and that value differs from codigoAtual.
            If (Novo(True)) AndAlso edCodigo.Text <> "" AndAlso Not (codigoAtual = edCodigo.Text) Then
                Localizar(codigoAtual)
                ControlarBotoes(ALTERAR_REGISTRO)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the field and button states for the given mode from the permission recordset. A user
    ''' with no include, delete or alter permission gets everything disabled, whatever the mode.
    ''' </summary>
    Private Sub ControlarBotoes(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            'Caso o usuario não tenha permissao para manusear o registro desativamos todos os campos
            If (Not _tbPermissoes.Fields("X_INCLUIR").Value) AndAlso _
                    (Not _tbPermissoes.Fields("X_EXCLUIR").Value) AndAlso _
                    (Not _tbPermissoes.Fields("X_ALTERAR").Value) Then

                Call Habilita_Campo(2, Me)
                btnNovo.Enabled = False
                btnSalvar.Enabled = False
                btnEditar.Enabled = False
                btnExcluir.Enabled = False
            Else
                Select Case Comando
                    Case ADICIONAR_REGISTRO 'Cliclou no botao adicionar
                        ' Habilita_Campo receives 1 when the user may include and 2 otherwise.
                        ' Edit mode passes 1 and locate mode passes 2.
                        Call Habilita_Campo(IIf(_tbPermissoes.Fields("X_INCLUIR").Value, 1, 2), Me)

                        btnCancelar.Enabled = True
                        btnEditar.Enabled = False
                        ' In add mode, Excluir needs both include and delete permission. With a
                        ' non-numeric code, Excluir shows its cancel-entry prompt instead of
                        ' deleting.
                        btnExcluir.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value AndAlso _tbPermissoes.Fields("X_EXCLUIR").Value
                        btnNovo.Enabled = False
                        btnSalvar.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value

                        InicializaCamposPorTag(Me.Controls)

                        'Limpa todos os erros
                        frm_Principal.ErrorProvider.Clear()

                        edCodigo.Focus()

                    Case ALTERAR_REGISTRO 'Clicou Botao Editar

                        ' Without X_ALTERAR, an edit request leaves every state as it was.
                        If _tbPermissoes.Fields("X_ALTERAR").Value Then

                            Call Habilita_Campo(1, Me)

                            btnCancelar.Enabled = True
                            btnEditar.Enabled = False
                            btnExcluir.Enabled = _tbPermissoes.Fields("X_EXCLUIR").Value
                            btnSalvar.Enabled = True

                            SetarFocoBarMenu(Me, bar_Menu)

                            edModalidade.Focus()
                        End If

                    Case LOCALIZAR_REGISTRO
                        Call Habilita_Campo(2, Me)

                        btnCancelar.Enabled = False
                        btnEditar.Enabled = _tbPermissoes.Fields("X_ALTERAR").Value
                        btnExcluir.Enabled = False
                        btnNovo.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                        btnSalvar.Enabled = False

                        SetarFocoBarMenu(Me, bar_Menu)

                        'Limpa todos os erros
                        frm_Principal.ErrorProvider.Clear()

                        ' A snapshot is taken each time locate mode is entered, which happens
                        ' after a successful load or save.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' Vetor_Dados_Anterior starts with one element, and Localizar resets it
                        ' to one, so the first snapshot after opening or loading a record only
                        ' sets the baseline. A before/after pair goes to
                        ' Grava_Vetor_Dados_Tela only once an earlier snapshot with more than one
                        ' element exists.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_MODALIDADE_APLICACAO", edCodigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' Array assignment shares the same array object, so the snapshot just
                        ' taken becomes the baseline for the next save.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbCrLf, _
                        System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Icons are taken by fixed index from the main form's image list. The list must hold at least
    ''' 97 images for index 96, and an error here ends up in Load's handler.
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
        btnSalvar.Image = frm_Principal.img_Menus.Images(5)
        btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
    End Sub

    ''' <summary>
    ''' State 1 is the ADO open state, so the recordset is closed only when it is open. It is then
    ''' released before Libera_Form runs.
    ''' </summary>
    Private Sub LiberarRecursos()
        If _tbPermissoes.State = 1 Then _tbPermissoes.Close()
        _tbPermissoes = Nothing

        Libera_Form(Me)
    End Sub

    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        Me.Novo(True)
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        Me.Alterar()
    End Sub

    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        Me.Excluir()
    End Sub

    Private Sub btnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click
        Me.Pesquisar()
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Gravar()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Cancelar()
    End Sub

    Private Sub btnAjuda_Click(sender As Object, e As EventArgs) Handles btnAjuda.Click
    End Sub

    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        Call Informacao_Tabelas(Me, "TBL_MODALIDADE_APLICACAO", "")
    End Sub

    ''' <summary>
    ''' Opens the change-history search for the current numeric code. The table name and the code
    ''' are passed through the shared frm_Nome and Codigo_Pesquisado values.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If (IsNumeric(edCodigo.Text)) Then
            frm_Nome = "TBL_MODALIDADE_APLICACAO"
            Codigo_Pesquisado = edCodigo.Text
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Close()
    End Sub

    ''' <summary>
    ''' Only the description is checked here. The result depends on Verifica_ErrorProvider across
    ''' the whole form, so an error icon left on any other control also blocks the save and triggers
    ''' Seta_Foco_Erro.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean

        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        Application.DoEvents()

        If String.IsNullOrEmpty(edModalidade.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, edModalidade, "É necessário informar a descrição da modalidade.", ErrorIconAlignment.MiddleLeft)
        End If

        frm_Principal.st_Status.Text = "Pronto."

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)
            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Builds the columns and the query for the search dialog over every modality row and shows the
    ''' dialog modally. The chosen code comes back through Codigo_Pesquisado.
    ''' </summary>
    Public Function ChamarFormularioPesquisa()

        frm_Nome = Me.Name
        Codigo_Pesquisado = 0

        Dim p As New ParametrosPesquisa()
        p.tituloFormulario = "Pesquisa de Modalidade de Aplicação"
        p.AdicionarColunaGrid("Código", "CD_ID", False, 80, True, False, System.Windows.Forms.DataGridViewContentAlignment.NotSet)
        p.AdicionarColunaGrid("Modalidade", "DS_MODALIDADE", True, 200, True, True, System.Windows.Forms.DataGridViewContentAlignment.NotSet)
        p.AdicionarColunaGrid("Instrução", "DS_INSTRUCAO", False, 300, True, False, System.Windows.Forms.DataGridViewContentAlignment.NotSet)
        p.AdicionarColunaGrid("Observações", "DS_OBSERVACOES", False, 300, False, False, System.Windows.Forms.DataGridViewContentAlignment.NotSet)
        p.AdicionarColunaGrid("Ativo", "X_ATIVO", True, 50, False, False, System.Windows.Forms.DataGridViewContentAlignment.NotSet)
        p.tabelaPesquisa = "TBL_MODALIDADE_APLICACAO"
        Dim sql As New System.Text.StringBuilder
        sql.AppendLine("SELECT CD_ID")
        sql.AppendLine(vbTab & " , DS_MODALIDADE" & vbTab)
        sql.AppendLine(vbTab & " , DS_INSTRUCAO")
        sql.AppendLine(vbTab & " , DS_OBSERVACOES")
        ' X_ATIVO is shown in the grid as 'SIM' or 'NÃO'. Any other value gives NULL, because the
        ' CASE has no ELSE.
        sql.AppendLine(vbTab & " , CASE X_ATIVO")
        sql.AppendLine(vbTab & vbTab & "When 0 Then 'NÃO' ")
        sql.AppendLine(vbTab & vbTab & "When 1 Then 'SIM' ")
        sql.AppendLine(vbTab & "   END AS X_ATIVO")
        sql.AppendLine("FROM TBL_MODALIDADE_APLICACAO")
        p.sqlPesquisa = sql.ToString
        Dim frm As New frmPesquisaPadraoPraticagem(p, 0)
        frm.ShowDialog()
        ' Dispose is called explicitly because a form shown with ShowDialog is not disposed when
        ' it closes.
        frm.Dispose()

    End Function

#End Region
End Class
