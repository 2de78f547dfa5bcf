' Maintains the records of TBL_CALIBRES_ARMAMENTOS on one form, keyed by the code in txtCodigo.
' Toolbar buttons and shortcut keys lead to Novo, Gravar, Alterar, Excluir, Cancelar and
' Pesquisar, and each of these ends in ControlarBotoes. ControlarBotoes switches the form between
' add, edit and browse modes according to the user's permission recordset. Values move between the
' controls and the table through the tag-driven helpers of FuncoesPraticagem. A disabled btnEditar
' means an add or edit is in progress, and closing, Novo and Pesquisar all check it before they
' discard data. codigoAtual remembers which record is on screen, so validation does not reload it.
Imports ADODB

Public Class frmCalibreArmamentos

    ''' <summary>
    ''' Permission row filled by Get_Permissao_Usuario at load; ControlarBotoes and FormClosing read
    ''' its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields every time, so it must stay open until
    ''' LiberarRecursos runs.
    ''' </summary>
    Private _tbPermissoes As Recordset

    ''' <summary>
    ''' Mode codes accepted by ControlarBotoes; any other value leaves the buttons unchanged.
    ''' </summary>
    Private Const ADICIONAR_REGISTRO As Byte = 1
    Private Const ALTERAR_REGISTRO As Byte = 2
    Private Const LOCALIZAR_REGISTRO As Byte = 3

    ''' <summary>
    ''' Holds the Integer 0 in add mode and a String code once a record is loaded or saved, which is
    ''' why comparisons against it go through CStr or late binding.
    ''' </summary>
    Private codigoAtual As Object = 0
    ''' <summary>
    ''' Both snapshots start with one element; the Length &gt; 1 test in ControlarBotoes treats that
    ''' as "no earlier snapshot yet", so the first browse after load only stores one.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    Private Sub frmCalibreArmamentos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        LiberarRecursos()

    End Sub

    ''' <summary>
    ''' Permissions must be loaded before anything that can reach ControlarBotoes; a failure in any
    ''' step is reported through Trata_Erros and the form still opens.
    ''' </summary>
    Private Sub frmCalibreArmamentos_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim tabOrderManager As New nMivorio.TabOrder.TabOrderManager(Me)

        Try

            tabOrderManager.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            Call Get_Permissao_Usuario(_tbPermissoes, Me)

            Call Dicas_BarraMenu(Me, Me.barMenu)

            Call Carrega_Configuracoes_Formulario(Me)

            Call CarregarIconeBotoes()

            cmb_ValidaCalibre.SelectedIndex = 1

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Keys are handled here at form level, so shortcuts work whichever control has focus.
    ''' </summary>
    Private Sub frmCalibreArmamentos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)

    End Sub

    Private Sub frmCalibreArmamentos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Call Enter_Tab(Me, e)

    End Sub

    Private Sub frmCalibreArmamentos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try

            ' The save prompt only appears when the user may alter; without that permission the
            ' form closes without asking and discards unsaved input.
            Select Case Me._tbPermissoes.Fields("X_Alterar").Value

                Case True

                    ' btnEditar is off in add and edit modes, so this branch means the screen may
                    ' hold unsaved data.
                    If Me.btnEditar.Enabled = False Then

                        Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)

                            Case vbCancel '2

                                e.Cancel = True
                                Exit Sub

                            Case vbYes '6

                                ' A failed save cancels the close so the user can correct the
                                ' fields flagged by validation.
                                If Gravar() Then

                                    ' Dispose is only called for MdiFormClosing, which is also the
                                    ' reason the Escape handler passes.
                                    If e.CloseReason = CloseReason.MdiFormClosing Then

                                        Me.Dispose()

                                    End If

                                Else

                                    e.Cancel = True

                                End If

                            Case vbNo '7

                                frm_Principal.ErrorProvider.Clear()

                                If e.CloseReason = CloseReason.MdiFormClosing Then

                                    Me.Dispose()

                                End If

                        End Select

                    Else

                        If e.CloseReason = CloseReason.MdiFormClosing Then

                            Me.Dispose()

                        End If

                    End If

            End Select

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine &
                                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                                    Me.Name, Nothing)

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

        Informacao_Tabelas(Me, "TBL_CALIBRES_ARMAMENTOS", "")

    End Sub

    Private Sub btnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click

        Pesquisar()

    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click

        Me.Close()

    End Sub

    Private Sub btnHistoricoAlteracoes_Click(sender As Object, e As EventArgs) Handles btnHistoricoAlteracoes.Click

        ' The history is only opened for a numeric code; the target table and the code travel to
        ' the log form through the shared frm_Nome and Codigo_Pesquisado.
        If IsNumeric(txtCodigo.Text) Then

            frm_Nome = "TBL_CALIBRES_ARMAMENTOS"
            Codigo_Pesquisado = txtCodigo.Text
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

        End If

    End Sub

    Private Sub barMenu_KeyDown(sender As Object, e As KeyEventArgs) Handles barMenu.KeyDown

        If e.KeyCode = Keys.Escape Then

            ' Escape reuses the closing prompt. No real Close is in progress, so MdiFormClosing is
            ' passed to make the Dispose calls inside that prompt actually close the form. Dispose
            ' raises no FormClosed, so its cleanup runs here.
            Dim closingArg As New FormClosingEventArgs(CloseReason.MdiFormClosing, True)
            frmCalibreArmamentos_FormClosing(Me, closingArg)
            If Me.IsDisposed Then LiberarRecursos()

        End If

    End Sub

    Private Sub txtCodigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodigo.Validating

        ' Leaving the field loads whatever code was typed, unless it is the one already shown. In
        ' add mode, for example, codigoAtual is 0, so typing "0" triggers no lookup.
        If txtCodigo.Text <> "" AndAlso Not (txtCodigo.Text = CStr(codigoAtual)) Then

            Localizar(txtCodigo.Text)

        End If

    End Sub

#Region "Rotinas"

    Private Sub CarregarIconeBotoes()

        ' Indexes into the main form's shared image list; the list must hold at least 97 images
        ' because index 96 is used.
        Me.btnAjuda.Image = frm_Principal.img_Menus.Images(7)
        Me.btnCancelar.Image = frm_Principal.img_Menus.Images(6)
        Me.btnEditar.Image = frm_Principal.img_Menus.Images(1)
        Me.btnExcluir.Image = frm_Principal.img_Menus.Images(2)
        Me.btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        Me.barMenu.ImageList = frm_Principal.img_Menus
        Me.btnNovo.Image = frm_Principal.img_Menus.Images(0)
        Me.btnPesquisar.Image = frm_Principal.img_Menus.Images(3)
        Me.btnSalvar.Image = frm_Principal.img_Menus.Images(5)
        Me.btnSair.Image = frm_Principal.img_Menus.Images(9)
        Me.btnHistoricoAlteracoes.Image = frm_Principal.img_Menus.Images(96)

    End Sub

    Private Sub Localizar(codigo As String)

        ' On a hit the form enters browse mode and codigoAtual takes the loaded code; Val makes a
        ' non-numeric code become 0 in the audit filter.
        If FuncoesPraticagem.LocalizarDadosPorTag(Me.Controls, "TBL_CALIBRES_ARMAMENTOS", "CD_CODIGO", codigo) Then

            Call ControlarBotoes(LOCALIZAR_REGISTRO)

            codigoAtual = txtCodigo.Text

            FuncoesPraticagem.LocalizarDadosSobreCadastro("TBL_CALIBRES_ARMAMENTOS", Me.stb_Usuarios, " CD_CODIGO = " & Val(codigo))

        Else

            ' An unknown code clears the field and goes to add mode through Novo(True), which may
            ' first offer to save pending input. Gravar calls Localizar again, so the two recurse.
            txtCodigo.Text = ""

            If Novo(True) Then

                ' When Novo leaves a code on screen that differs from codigoAtual, the remembered
                ' record is reloaded and opened in edit mode instead.
                If txtCodigo.Text <> "" AndAlso Not (codigoAtual = txtCodigo.Text) Then

                    Localizar(codigoAtual)
                    ControlarBotoes(ALTERAR_REGISTRO)

                End If

            End If

        End If

    End Sub

    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As Keys, Shift As Boolean)

        ' Shift disables every shortcut. Gravar, Alterar and Novo(True) check their own buttons,
        ' so those shortcuts obey the current mode.
        If Shift = False Then

            Select Case KeyCode

                Case Cd_Cancelar
                    Call Cancelar()

                Case Cd_Editar
                    Call Alterar()

                Case Cd_Excluir
                    Call Excluir()

                Case Cd_InfoTab
                    Call Informacao_Tabelas(Me, "TBL_CALIBRES_ARMAMENTOS", "")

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

    Private Function Gravar() As Boolean

        ' Nothing is written unless the form is in a mode that allows saving and the description
        ' passes validation.
        If Not btnSalvar.Enabled OrElse Not ValidarDadosInformados() Then

            Return False

        Else

            ' The key comes from txtCodigo. After a successful write, Localizar reloads the record
            ' so the screen shows the stored values and a new audit snapshot is taken.
            If FuncoesPraticagem.GravarDadosPorTag(Me.Controls, "TBL_CALIBRES_ARMAMENTOS", "CD_CODIGO", txtCodigo.Text) Then

                codigoAtual = txtCodigo.Text
                ControlarBotoes(LOCALIZAR_REGISTRO)
                Localizar(codigoAtual)
                Return True

            Else

                Return False

            End If

        End If

    End Function

    Private Sub Alterar()

        ' Edit mode can only be entered from browse mode, where btnEditar reflects X_ALTERAR.
        If btnEditar.Enabled Then

            Call ControlarBotoes(ALTERAR_REGISTRO)

            txtDescricao.Focus()

        End If

    End Sub

    Private Sub Excluir()

        ' Deleting needs both an enabled button and a numeric code. Otherwise the Else branch
        ' below acts as "cancel entry" and asks whether to discard the input.
        If btnExcluir.Enabled And IsNumeric(txtCodigo.Text) Then

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."

            Call Application.DoEvents()

            If MsgBox(Prompt:="Confirma Exclusão da bandeira de código " & txtCodigo.Text & "?",
                        Buttons:=vbQuestion + vbYesNo + vbDefaultButton2,
                        Title:=My.Application.Info.Title) <> vbNo Then

                Call Loading_Inicia(False)

                Try

                    ' A failed delete is reported, but Novo(False) below still clears the screen
                    ' without any further prompt.
                    Call Deleta_RegTabela("TBL_CALIBRES_ARMAMENTOS", "CD_CODIGO", txtCodigo.Text)

                Catch ex As Exception

                    Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
                                    System.Reflection.MethodBase.GetCurrentMethod().Name,
                                    Me.Name, Nothing)

                End Try

                Call Novo(False)

            End If

        ElseIf MsgBox(Prompt:="Cancelar Cadastro?",
                        Buttons:=vbQuestion + vbYesNo + vbDefaultButton2,
                        Title:=My.Application.Info.Title) <> vbNo Then

            Call Novo(False)

        End If

    End Sub

    Private Function ValidarDadosInformados() As Boolean

        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."

        Call Application.DoEvents()

        ' The description is the only field checked here. The error is placed in the main form's
        ' shared ErrorProvider.
        If String.IsNullOrEmpty(txtDescricao.Text) Then

            Call Provider_Erro(frm_Principal.ErrorProvider, txtDescricao, "É necessário informar a descricao.",
                               ErrorIconAlignment.MiddleLeft)

        End If

        frm_Principal.st_Status.Text = "Pronto."

        ' Verifica_ErrorProvider looks at every error set on this form's controls, so a flag left
        ' by any other control also blocks the save.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then

            Call MsgBox(Prompt:="Existem Campos que ainda não Foram Válidados. Favor Corrigir!",
                        Buttons:=vbExclamation,
                        Title:=My.Application.Info.Title)

            Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

            Return False

        Else

            Return True

        End If

    End Function

    Private Function Novo(validarRegistro As Boolean) As Boolean

        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."

        Call Application.DoEvents()

        ' Passing False skips the permission check and the save prompt; Excluir uses this after a
        ' delete or a confirmed cancel.
        If validarRegistro Then

            If Me.btnNovo.Enabled = False Then

                Return False

            End If

            ' Only an add or edit in progress with a description and saving enabled asks to save.
            ' Answering No, or having nothing to save, falls through and clears the form.
            If Me.btnEditar.Enabled = False Then

                If Me.btnSalvar.Enabled AndAlso Me.txtDescricao.Text <> "" Then

                    If (MsgBox("Salvar Registro?", MsgBoxStyle.YesNo Or vbQuestion, My.Application.Info.Title) = MsgBoxResult.Yes) Then

                        If ValidarDadosInformados() Then

                            ' A Yes returns the save result without entering add mode: a
                            ' successful Gravar leaves the saved record in browse mode, and a
                            ' failure keeps the input for correction.
                            Return Gravar()

                        Else

                            Return False

                        End If

                    End If

                End If

            End If

        End If

        Call ControlarBotoes(ADICIONAR_REGISTRO)

        ' The fields were just cleared, so the caliber flag goes back to its default.
        cmb_ValidaCalibre.SelectedIndex = 1

        codigoAtual = 0

        frm_Principal.st_Status.Text = "Pronto."

        Return True

    End Function

    Private Sub Cancelar()

        ' A numeric code means a stored record, so cancelling reloads it and throws away edits;
        ' otherwise the form resets to an empty add screen.
        If IsNumeric(txtCodigo.Text) Then

            Call Localizar(txtCodigo.Text)

        Else

            Call ControlarBotoes(ADICIONAR_REGISTRO)

        End If

    End Sub

    Private Sub Pesquisar()

        Dim salvouDadosComSucesso As Boolean = True

        ' The save offer only appears while editing with a description; No defaults and lets the
        ' search go on. A failed save stops the search so the input is not lost.
        If Me.txtDescricao.Text <> "" Then

            If Me.btnEditar.Enabled = False Then

                If (MsgBox("Salvar Registro?", MsgBoxStyle.YesNo Or vbDefaultButton2 Or vbQuestion, My.Application.Info.Title) = MsgBoxResult.Yes) Then

                    salvouDadosComSucesso = Gravar()

                End If

            End If

        End If

        If salvouDadosComSucesso Then

            ' The search dialog is modal, and the chosen code comes back in the shared
            ' Codigo_Pesquisado, which Localizar loads right away.
            Call ChamarFormularioPesquisa()
            Call Localizar(Codigo_Pesquisado)

        End If

    End Sub

    Private Sub ControlarBotoes(Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."

            Call Application.DoEvents()

            ' Without any of the three permissions, every field is locked and all editing buttons
            ' are disabled, whatever Comando asked for.
            If Not Me._tbPermissoes.Fields("X_INCLUIR").Value _
                AndAlso Not Me._tbPermissoes.Fields("X_EXCLUIR").Value _
                AndAlso Not Me._tbPermissoes.Fields("X_ALTERAR").Value Then

                Call Habilita_Campo(2, Me)

                Me.btnNovo.Enabled = False
                Me.btnSalvar.Enabled = False
                Me.btnEditar.Enabled = False
                Me.btnExcluir.Enabled = False

            Else

                Select Case Comando

                    Case ADICIONAR_REGISTRO

                        ' Fields become editable only with include permission. Excluir stays
                        ' enabled only when the user may both include and delete, where it works
                        ' as "cancel entry".
                        Call Habilita_Campo(IIf(Me._tbPermissoes.Fields("X_INCLUIR").Value, 1, 2), Me)

                        Me.btnCancelar.Enabled = True
                        Me.btnEditar.Enabled = False
                        Me.btnExcluir.Enabled = Me._tbPermissoes.Fields("X_INCLUIR").Value AndAlso Me._tbPermissoes.Fields("X_EXCLUIR").Value
                        Me.btnNovo.Enabled = False
                        Me.btnSalvar.Enabled = Me._tbPermissoes.Fields("X_INCLUIR").Value

                        FuncoesPraticagem.InicializaCamposPorTag(Me.Controls)

                        frm_Principal.ErrorProvider.Clear()

                        txtDescricao.Focus()

                    Case ALTERAR_REGISTRO
                        ' Without alter permission the call changes nothing and the form stays in
                        ' its previous mode.
                        If Me._tbPermissoes.Fields("X_ALTERAR").Value Then

                            Call Habilita_Campo(1, Me)

                            Me.btnCancelar.Enabled = True
                            Me.btnEditar.Enabled = False
                            Me.btnExcluir.Enabled = Me._tbPermissoes.Fields("X_EXCLUIR").Value
                            Me.btnSalvar.Enabled = True

                            FuncoesPraticagem.SetarFocoBarMenu(Me, Me.barMenu)

                            ' The key field is locked while editing, so Gravar writes back to the
                            ' same code that was loaded.
                            Me.txtCodigo.Enabled = False

                            Call txtDescricao.Focus()

                        End If

                    Case LOCALIZAR_REGISTRO

                        Call Habilita_Campo(2, Me)

                        Me.btnCancelar.Enabled = False
                        Me.btnEditar.Enabled = Me._tbPermissoes.Fields("X_ALTERAR").Value
                        Me.btnExcluir.Enabled = False
                        Me.btnNovo.Enabled = Me._tbPermissoes.Fields("X_INCLUIR").Value
                        Me.btnSalvar.Enabled = False

                        FuncoesPraticagem.SetarFocoBarMenu(Me, Me.barMenu)

                        frm_Principal.ErrorProvider.Clear()

                        ' The screen values are captured each time the form enters browse mode.
                        ' When an earlier snapshot exists, both are handed to
                        ' Grava_Vetor_Dados_Tela with the code, and then the current one becomes
                        ' the earlier one.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then Grava_Vetor_Dados_Tela(Me, "TBL_CALIBRES_ARMAMENTOS", txtCodigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        Vetor_Dados_Anterior = Vetor_Dados_Atual


                End Select

            End If

            ' Inside the Try, so if an error happens the status text stays on "Configurando Menu".
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)

        End Try

    End Sub

    Private Sub LiberarRecursos()

        ' In ADO, a State of 1 means the recordset is open; closing it before dropping the
        ' reference frees the connection-side cursor.
        If Me._tbPermissoes.State = 1 Then

            Me._tbPermissoes.Close()

        End If

        Me._tbPermissoes = Nothing

        Call Libera_Form(Me)

    End Sub

    ''' <summary>
    ''' The search parameters are shown modally and the dialog is disposed at once. Only globals
    ''' survive: frm_Nome identifies the caller, and Codigo_Pesquisado is reset to 0 so a code from
    ''' an earlier search is not reused if nothing is picked.
    ''' </summary>
    Public Function ChamarFormularioPesquisa()

        frm_Nome = Me.Name
        Codigo_Pesquisado = 0

        Dim pesquisaPadrao As New ParametrosPesquisa
        Dim frmPesquisa As frmPesquisaPadraoPraticagem

        pesquisaPadrao.tituloFormulario = "Pesquisa de Bandeiras"

        ' Two grid columns are mapped to CD_CODIGO and DS_DESCRICAO, the same columns the base SQL
        ' selects.
        pesquisaPadrao.AdicionarColunaGrid("Código", "CD_CODIGO", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        pesquisaPadrao.AdicionarColunaGrid("Descrição", "DS_DESCRICAO", True, 400, True, True, DataGridViewContentAlignment.NotSet)

        pesquisaPadrao.tabelaPesquisa = "TBL_CALIBRES_ARMAMENTOS"
        pesquisaPadrao.sqlPesquisa = "SELECT CD_CODIGO, DS_DESCRICAO FROM TBL_CALIBRES_ARMAMENTOS "

        frmPesquisa = New frmPesquisaPadraoPraticagem(pesquisaPadrao, 0)

        frmPesquisa.ShowDialog()
        frmPesquisa.Dispose()

    End Function

#End Region

End Class
