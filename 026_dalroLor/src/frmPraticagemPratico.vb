' Maintains records of TBL_PRATICAGEM_PRATICO, keyed by CD_PRATICAGEM_PRATICO, through a
' toolbar-driven form. Tag-based helpers read, write and clear the screen fields. ControlarBotoes
' switches between three states (new, editing, loaded) and gates the buttons on the permission
' recordset loaded at startup. Toolbar clicks and shortcut keys lead to the same methods:
' Localizar loads a code, Gravar validates and saves, Novo clears the screen, Excluir deletes and
' Pesquisar opens a search dialog. Each time a record reaches the loaded state, a snapshot of the
' screen is compared with the previous one to write a change log, and codigoAtual holds the code
' last loaded or saved.
Imports System.ComponentModel
Imports ADODB
Imports nMivorio.TabOrder
Imports dalroLor.FuncoesPraticagem
Imports dalroLor.My

Public Class frmPraticagemPratico
    ''' <summary>
    ''' Permission recordset filled at load. Its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields decide
    ''' which buttons ControlarBotoes enables. It is closed and set to Nothing on FormClosed, so
    ''' nothing may read it after that.
    ''' </summary>
    Private _tbPermissoes As Recordset
    ''' <summary>
    ''' Code of the record last loaded or saved, and 0 after Novo. txtCodigo_Validating compares
    ''' against it to avoid reloading the shown record, and Localizar compares its Val to decide
    ''' whether the change-log baseline is reset.
    ''' </summary>
    Private codigoAtual As Object = 0
    ''' <summary>
    ''' Both snapshots start with one element. While Vetor_Dados_Anterior has that size, the check
    ''' in ControlarBotoes skips the change log. Loading another record and starting a new one
    ''' reset it, so such a record only becomes the baseline.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Command values for ControlarBotoes, whose Select Case matches the literals 1, 2 and 3, so
    ''' these must keep those values.
    ''' </summary>
    Const ADICIONAR_REGISTRO As Byte = 1
    Const ALTERAR_REGISTRO As Byte = 2
    Const LOCALIZAR_REGISTRO As Byte = 3

    ''' <summary>
    ''' Permissions are loaded before the toolbar hints and icons. Any failure goes to Trata_Erros
    ''' and the form still opens.
    ''' </summary>
    Private Sub frmPraticagemPratico_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim tbOrder As New TabOrderManager(Me)
        Try
            tbOrder.SetTabOrder(TabOrderManager.TabScheme.AcrossFirst)
            Get_Permissao_Usuario(_tbPermissoes, Me)
            Dicas_BarraMenu(Me, Me.bar_Menu)
            Carrega_Configuracoes_Formulario(Me)
            Me.CarregarIconeBotoes()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#Region "Eventos do Form"
    Private Sub frmPraticagemPratico_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Me.ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmPraticagemPratico_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles MyBase.KeyPress
        Enter_Tab(Me, e)
    End Sub

    Private Sub frmPraticagemPratico_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Me.LiberarRecursos()
    End Sub


    ''' <summary>
    ''' The save prompt appears only for users with X_Alterar and only while btnEditar is disabled,
    ''' which ControlarBotoes does in the new and editing states. Without that permission, or with
    ''' nothing pending, the close proceeds with no prompt.
    ''' </summary>
    Private Sub Evento_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If _tbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btnEditar.Enabled Then
                    ' OkCancel (1) Or AbortRetryIgnore (2) gives style 3, the Yes/No/Cancel set
                    ' matched below, and DefaultButton3 makes Cancel the default.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", _
                                       MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton3 Or MsgBoxStyle.Question Or MsgBoxStyle.AbortRetryIgnore, _
                                       My.Application.Info.Title)
                        Case MsgBoxResult.Cancel : e.Cancel = True : Exit Sub
                        ' Me.Dispose is only reached for the MdiFormClosing reason. If Gravar
                        ' fails, the form stays open.
                        Case MsgBoxResult.Yes : If Not Me.Gravar() Then e.Cancel = True : Exit Sub
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                        Case MsgBoxResult.No
                            ' Discarding also removes the unsaved record's error marks from the
                            ' main form's shared ErrorProvider.
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                Else
                    If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                End If
            End If
        Catch Err As Exception
            Trata_Erros(Err.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Eventos do Controles"
    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        Me.Novo(True)
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Me.Gravar()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        Me.Alterar()
    End Sub

    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        Me.Excluir()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Cancelar()
    End Sub

    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        Informacao_Tabelas(Me, "TBL_PRATICAGEM_PRATICO", "")
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    Private Sub btnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click
        Me.Pesquisar()
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The log viewer reads the table and code from the shared Variaveis fields, so both are
        ' set before it opens. A blank or non-numeric code opens nothing.
        If IsNumeric(txtCodigo.Text) Then
            Variaveis.frm_Nome = "TBL_PRATICAGEM_PRATICO"
            Variaveis.Codigo_Pesquisado = CLng(txtCodigo.Text)
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txtMatricula_KeyDown(sender As Object, e As KeyEventArgs) Handles txtMatricula.KeyDown
        ' Gravar checks btnSalvar itself, so Enter here saves only in the new or editing state.
        If e.KeyCode = Keys.Enter Then
            Me.Gravar()
        End If
    End Sub

    Private Sub txtCodigo_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtCodigo.Validating
        ' Leaving the code box loads the typed code unless it is empty or matches the record
        ' already shown. An unknown code falls into Localizar's new-record path.
        If txtCodigo.Text <> "" AndAlso Not txtCodigo.Text = codigoAtual Then Localizar(txtCodigo.Text)
    End Sub

    Private Sub txtCodigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCodigo.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtNome_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtNome.Validating
        ' Once a name is typed, the name box's error text is set to an empty message, the
        ' counterpart of the message ValidarDadosInformados sets when the name is empty.
        If txtNome.Text <> "" Then Provider_Erro(frm_Principal.ErrorProvider, txtNome, "", ErrorIconAlignment.MiddleLeft)
    End Sub

    Private Sub bar_Menu_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown
        If e.KeyCode = Keys.Escape Then
            ' A real close runs Evento_FormClosing and then FormClosed, which releases resources.
            Me.Close()
        End If
    End Sub
#End Region

#Region "Métodos"
    ''' <summary>
    ''' Icons are picked by index from the main form's shared image list, so that list must hold at
    ''' least 97 images for Images(96) to exist.
    ''' </summary>
    Private Sub CarregarIconeBotoes()
        ' Configuração de Imagens e Ícones da BarraMenu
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
    ''' On a hit, the baseline is dropped only for a code with a different numeric value. Reloading
    ''' "007" over 7 therefore keeps it, and ControlarBotoes(3) can log edits against it.
    ''' codigoAtual is updated only after that call.
    ''' </summary>
    Private Sub Localizar(ByVal codigoPratico As String)
        If LocalizarDadosPorTag(Me.Controls, "TBL_PRATICAGEM_PRATICO", "CD_PRATICAGEM_PRATICO", codigoPratico) Then
            If Val(codigoPratico) <> Val(codigoAtual) Then ReDim Vetor_Dados_Anterior(0)
            ControlarBotoes(LOCALIZAR_REGISTRO)
            codigoAtual = txtCodigo.Text
            ' Fills stb_Usuarios with the record's registration details, filtering by the numeric
            ' value of the code.
            LocalizarDadosSobreCadastro("TBL_PRATICAGEM_PRATICO", stb_Usuarios, $" CD_PRATICAGEM_PRATICO = {Val(codigoPratico)}")
        Else
            ' For an unknown code the box is cleared and Novo(True) runs, which may offer to save
            ' pending changes. From the loaded state it simply clears into new mode. From the new
            ' state btnNovo is disabled, so it returns False and nothing else happens.
            txtCodigo.Text = ""
            If Novo(True) Then
                ' codigoAtual is reloaded and reopened for editing only when Novo left a code in
                ' txtCodigo that differs from codigoAtual.
                If txtCodigo.Text <> "" AndAlso Not codigoAtual = txtCodigo.Text Then
                    Localizar(codigoAtual)
                    ControlarBotoes(ALTERAR_REGISTRO)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shortcut keys come from Variaveis, and holding Shift runs no action. Gravar, Alterar and
    ''' Novo check their own buttons' Enabled state, so their keys do nothing while those buttons
    ''' are disabled.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As Keys, ByVal Shift As Boolean)
        If Not Shift Then
            Select Case KeyCode
                Case Variaveis.Cd_Cancelar : Me.Cancelar()
                Case Variaveis.Cd_Editar : Me.Alterar()
                Case Variaveis.Cd_Excluir : Me.Excluir()
                Case Variaveis.Cd_InfoTab : Informacao_Tabelas(Me, "TBL_PRATICAGEM_PRATICO", "")
                Case Variaveis.Cd_Novo : Me.Novo(True)
                Case Variaveis.Cd_Pesquisar : Me.Pesquisar()
                Case Variaveis.Cd_Sair : Me.Close()
                Case Variaveis.Cd_Salvar : Me.Gravar()
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Returns True only after GravarDadosPorTag succeeds. A disabled Save button (loaded state) or
    ''' failed validation falls through to the default False with no message. On success the loaded
    ''' state is entered, which writes the change log against the snapshot taken at the last load.
    ''' </summary>
    Private Function Gravar() As Boolean
        If btnSalvar.Enabled AndAlso ValidarDadosInformados() Then
            If GravarDadosPorTag(Me.Controls, "TBL_PRATICAGEM_PRATICO", "CD_PRATICAGEM_PRATICO", txtCodigo.Text) Then
                codigoAtual = txtCodigo.Text
                ControlarBotoes(LOCALIZAR_REGISTRO)
                Return True
            Else
                Return False
            End If
        End If
    End Function
    ''' <summary>
    ''' btnEditar is enabled only in the loaded state and only with X_ALTERAR, so this moves a
    ''' viewed record into editing.
    ''' </summary>
    Private Sub Alterar()
        If btnEditar.Enabled Then
            ControlarBotoes(ALTERAR_REGISTRO)
            txtNome.Focus()
        End If
    End Sub
    ''' <summary>
    ''' With Delete enabled and a numeric code, the record is deleted after a confirmation that
    ''' defaults to No. Otherwise the button works as a discard and asks whether to cancel the
    ''' entry. Unless the user answers No, Novo(False) then clears the screen without a save prompt,
    ''' even after a delete error reported by Trata_Erros.
    ''' </summary>
    Private Sub Excluir()
        If (btnExcluir.Enabled And IsNumeric(txtCodigo.Text)) Then
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If (MsgBox($"Confirma Exclusão do Pratico de código {txtCodigo.Text}?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo) Then Exit Sub

            Call Loading_Inicia(False)
            Try
                Call Deleta_RegTabela("TBL_PRATICAGEM_PRATICO", "CD_PRATICAGEM_PRATICO", txtCodigo.Text)
            Catch ex As Exception
                Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod().Name}", Me.Name)
            End Try
        Else
            If (MsgBox($"Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo) Then Exit Sub
        End If
        Call Novo(False)
    End Sub
    ''' <summary>
    ''' Only the name is checked here, but Verifica_ErrorProvider looks at the whole form. An error
    ''' left on any other control also makes this return False and moves focus through
    ''' Seta_Foco_Erro.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        Application.DoEvents()

        If String.IsNullOrEmpty(txtNome.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txtNome, "É necessário informar o nome do pratico.", ErrorIconAlignment.MiddleLeft)

        frm_Principal.st_Status.Text = "Pronto."

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", _
                   vbExclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False

        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' validarRegistro True (toolbar, shortcut, unknown code) honours btnNovo and offers to save a
    ''' pending new or edited record. False (after delete or discard) skips both checks.
    ''' </summary>
    Private Function Novo(ByVal validarRegistro As Boolean) As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        Application.DoEvents()

        If validarRegistro Then
            If Not btnNovo.Enabled Then Return False

            If Not btnEditar.Enabled AndAlso btnSalvar.Enabled AndAlso txtNome.Text <> "" Then
                ' Yes returns Gravar's result without clearing, so a successful save leaves the
                ' saved record on screen in the loaded state. No falls through and drops the
                ' changes.
                If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                    If ValidarDadosInformados() Then
                        Return Gravar()
                    Else
                        Return False
                    End If
                End If
            End If
        End If


        ' Clearing resets the baseline and sets codigoAtual to 0, so the first save of this new
        ' record only takes a snapshot instead of logging changes.
        Call ControlarBotoes(ADICIONAR_REGISTRO)
        ReDim Vetor_Dados_Anterior(0)
        codigoAtual = 0
        frm_Principal.st_Status.Text = "Pronto."
        Return True
    End Function
    ''' <summary>
    ''' A numeric code is reloaded from the table, which discards edits. Because its Val matches
    ''' codigoAtual, the baseline is kept. With no code, the screen goes straight back to a blank
    ''' new record with no prompt.
    ''' </summary>
    Private Sub Cancelar()
        If IsNumeric(txtCodigo.Text) Then
            Localizar(txtCodigo.Text)
        Else
            ControlarBotoes(1)
        End If
    End Sub
    Private Sub Pesquisar()
        Dim salvou As Boolean = True

        ' The save question is asked only while btnEditar is disabled, as in the new and editing
        ' states, and it defaults to No. A failed save keeps the search from opening.
        If lblCodigo.Text <> "" AndAlso Not btnEditar.Enabled AndAlso
           MsgBox("Salvar Registro?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
            salvou = Gravar()
        End If

        If salvou Then
            ChamarFormularioPesquisa()
            ' ChamarFormularioPesquisa sets Codigo_Pesquisado to 0 before opening the dialog, so
            ' it stays 0 when the dialog is closed without a choice, and the record shown is kept.
            If Variaveis.Codigo_Pesquisado <> 0 Then Localizar(Variaveis.Codigo_Pesquisado)
        End If
    End Sub
    ''' <summary>
    ''' Commands 1 (new), 2 (edit) and 3 (loaded) set field access and buttons. A user with none of
    ''' include, delete or alter is forced read-only whatever the command, and the Cancel, Search
    ''' and Exit buttons are left as they are.
    ''' </summary>
    Private Sub ControlarBotoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If Not _tbPermissoes.Fields("X_INCLUIR").Value AndAlso
                Not _tbPermissoes.Fields("X_EXCLUIR").Value AndAlso
                Not _tbPermissoes.Fields("X_ALTERAR").Value Then
                Habilita_Campo(2, Me)

                btnNovo.Enabled = False
                btnSalvar.Enabled = False
                btnEditar.Enabled = False
                btnExcluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'Novo
                        ' Fields get mode 1, as in editing, only with X_INCLUIR, and otherwise
                        ' mode 2, as for a loaded record. Delete needs both include and delete
                        ' rights and acts here as the discard handled by Excluir's else branch.
                        Habilita_Campo(IIf(_tbPermissoes.Fields("X_INCLUIR").Value, 1, 2), Me)
                        InicializaCamposPorTag(Me.Controls)

                        btnCancelar.Enabled = True
                        btnEditar.Enabled = False
                        btnExcluir.Enabled = (_tbPermissoes.Fields("X_INCLUIR").Value AndAlso _tbPermissoes.Fields("X_EXCLUIR").Value)
                        btnNovo.Enabled = False
                        btnSalvar.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value

                        txtNome.Focus()

                        frm_Principal.ErrorProvider.Clear()

                    Case 2 ' Alterar
                        ' Without X_ALTERAR nothing changes, and btnNovo always keeps the value
                        ' the loaded state gave it.
                        If _tbPermissoes.Fields("X_ALTERAR").Value Then
                            Habilita_Campo(1, Me)

                            btnCancelar.Enabled = True
                            btnEditar.Enabled = False
                            btnExcluir.Enabled = _tbPermissoes.Fields("X_EXCLUIR").Value
                            btnSalvar.Enabled = True

                            SetarFocoBarMenu(Me, Me.bar_Menu)

                            txtNome.Focus()
                        End If

                    Case 3 'Localizar
                        Habilita_Campo(2, Me)

                        btnCancelar.Enabled = False
                        btnEditar.Enabled = _tbPermissoes.Fields("X_ALTERAR").Value
                        btnExcluir.Enabled = False
                        btnNovo.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                        btnSalvar.Enabled = False

                        SetarFocoBarMenu(Me, Me.bar_Menu)

                        frm_Principal.ErrorProvider.Clear()

                        ' Worked case: loading record 5 leaves the baseline at one element, so
                        ' only a snapshot is taken. After editing and saving, the baseline is that
                        ' snapshot, and Grava_Vetor_Dados_Tela receives both arrays for code 5.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_PRATICAGEM_PRATICO", txtCodigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch Err As Exception
            Trata_Erros($"{Err.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod().Name}", Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' State 1 is ADO's open state, and the recordset is closed only then before being dropped.
    ''' ControlarBotoes must not run after this.
    ''' </summary>
    Private Sub LiberarRecursos()
        If _tbPermissoes.State = 1 Then
            _tbPermissoes.Close()
        End If
        _tbPermissoes = Nothing
        Libera_Form(Me)
    End Sub
    ''' <summary>
    ''' Resets the shared search result to 0, describes the grid columns and query, and shows the
    ''' search dialog modally. The picked code is read back from Variaveis.Codigo_Pesquisado, not
    ''' from the return value.
    ''' </summary>
    Public Function ChamarFormularioPesquisa()
        Variaveis.frm_Nome = Me.Name
        Variaveis.Codigo_Pesquisado = 0

        Dim resultado As Object
        Dim parametros As New ParametrosPesquisa()
        parametros.tituloFormulario = "Pesquisa de Praticos"
        parametros.AdicionarColunaGrid("Código", "CD_PRATICAGEM_PRATICO", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Nome", "DS_PRATICAGEM_PRATICO", True, 400, True, True, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Faturamento", "DS_PRATICAGEM_PRATICO_FATURAMENTO", False, 100, False, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Matrícula", "DS_MATRICULA", False, 200, True, False, DataGridViewContentAlignment.NotSet)
        parametros.tabelaPesquisa = "TBL_PRATICAGEM_PRATICO"
        ' The CASE turns X_FATURAMENTO 0 into 'Sim' and 1 into 'Não'. With no ELSE, any other
        ' value shows as NULL.
        parametros.sqlPesquisa = "SELECT CD_PRATICAGEM_PRATICO, DS_PRATICAGEM_PRATICO, DS_MATRICULA, Case X_FATURAMENTO when 0 then 'Sim' when 1 then 'Não' end as DS_PRATICAGEM_PRATICO_FATURAMENTO FROM TBL_PRATICAGEM_PRATICO "


        Dim frm As New frmPesquisaPadraoPraticagem(parametros, 0)
        frm.ShowDialog()

        ChamarFormularioPesquisa = resultado
    End Function
#End Region
End Class
