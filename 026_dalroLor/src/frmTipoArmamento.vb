' Maintains rows of TBL_TIPO_ARMAMENTO through one form: it loads a record by code, edits it,
' saves it, deletes it, or opens a search dialog to pick one. Button clicks and shortcut keys both
' lead into Novo, Alterar, Gravar, Cancelar, Excluir, Pesquisar and Localizar, and each of these
' ends in ControlarBotoes. ControlarBotoes sets field and button state from the permission
' recordset read at Load. The fields codigoAtual and the two snapshot arrays carry state between
' calls: they decide whether returning to view mode writes change history. Field values move
' between controls and the table through the tag-based helpers.
Imports System.Text
Imports ADODB
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.Utilitarios.Funcoes
Imports Mivorio.Empresarial.Utilitarios.Instanciador

Public Class frmTipoArmamento

    ''' <summary>
    ''' Passed to Get_Permissao_Usuario on Load. ControlarBotoes and FormClosing then read its
    ''' X_INCLUIR, X_EXCLUIR and X_ALTERAR fields, and LiberarRecursos closes it.
    ''' </summary>
    Private _tbPermissoes As Recordset
    ''' <summary>
    ''' Declared without a type, so it is an Object holding either 0 or the text of txtCodigo, and
    ''' comparisons with txtCodigo.Text are late-bound. It is the code last loaded or saved, and
    ''' Novo resets it to 0.
    ''' </summary>
    Private codigoAtual = 0
    ''' <summary>
    ''' Both arrays start with one element. The history check further down writes only when the
    ''' previous snapshot has more than one element and is of the record on screen (codigoAtual), so
    ''' the first record loaded after opening writes no history and only becomes the baseline.
    ''' </summary>
    Private Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Mode codes for ControlarBotoes. The ADICIONAR_REGISTRO and ALTERAR_REGISTRO values are also
    ''' passed on to Habilita_Campo in add mode.
    ''' </summary>
    Private Const ADICIONAR_REGISTRO As Byte = 1
    Private Const ALTERAR_REGISTRO As Byte = 2
    Private Const LOCALIZAR_REGISTRO As Byte = 3

#Region "Formulario"
    Private Sub frmTipoArmamento_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim gerenciadorTabOrder As TabOrderManager = New TabOrderManager(Me)
        Try
            gerenciadorTabOrder.SetTabOrder(TabOrderManager.TabScheme.AcrossFirst)
            ' _tbPermissoes is passed here and read later by ControlarBotoes and FormClosing. A
            ' failure anywhere in this block is reported through Trata_Erros rather than thrown.
            Procedures.Get_Permissao_Usuario(_tbPermissoes, Me)
            Procedures.Dicas_BarraMenu(Me, bar_Menu)
            Procedures.Carrega_Configuracoes_Formulario(Me)
            CarregarIconeBotoes()
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                   "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frmTipoArmamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Procedures.Enter_Tab(Me, e)
    End Sub

    Private Sub frmTipoArmamento_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Shortcut keys are forwarded together with the Shift state. A key held with Shift does
        ' nothing.
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

#End Region

#Region "Botoes"
    Private Sub btnNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNovo.Click
        Novo(True)
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Gravar()
    End Sub

    Private Sub btnEditar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditar.Click
        Alterar()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Cancelar()
    End Sub

    Private Sub btnInformacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInformacao.Click
        Procedures.Informacao_Tabelas(Me, "TBL_TIPO_ARMAMENTO", "")
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub

    Private Sub btnPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPesquisar.Click
        Pesquisar()
    End Sub

    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        Excluir()
    End Sub

#End Region

#Region "Metodos"

    ''' <summary>
    ''' Icons are taken by fixed index from the main form's image list, so reordering that list
    ''' changes which icon each button shows.
    ''' </summary>
    Private Sub CarregarIconeBotoes()
        btnAjuda.Image = frm_Principal.img_Menus.Images.Item(7)
        btnCancelar.Image = frm_Principal.img_Menus.Images.Item(6)
        btnEditar.Image = frm_Principal.img_Menus.Images.Item(1)
        btnExcluir.Image = frm_Principal.img_Menus.Images.Item(2)
        btnInformacao.Image = frm_Principal.img_Menus.Images.Item(8)
        bar_Menu.ImageList = frm_Principal.img_Menus
        btnNovo.Image = frm_Principal.img_Menus.Images.Item(0)
        btnPesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
        btnSalvar.Image = frm_Principal.img_Menus.Images.Item(5)
        btnSair.Image = frm_Principal.img_Menus.Images.Item(9)
    End Sub

    ''' <summary>
    ''' Only Shift is checked, so Ctrl and Alt combinations still match. The key is compared against
    ''' codes configured in Variaveis, and the first matching Case wins.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As Keys, Shift As Boolean)
        If Not Shift Then
            Select Case KeyCode
                Case Variaveis.Cd_Cancelar
                    Cancelar()
                Case Variaveis.Cd_Editar
                    Alterar()
                Case Variaveis.Cd_Excluir
                    Excluir()
                Case Variaveis.Cd_InfoTab
                    Procedures.Informacao_Tabelas(Me, "TBL_TIPO_ARMAMENTO", "")
                Case Variaveis.Cd_Novo
                    Novo(True)
                Case Variaveis.Cd_Pesquisar
                    Pesquisar()

                Case Variaveis.Cd_Sair
                    Me.Close()
                Case Variaveis.Cd_Salvar
                    Gravar()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' With a numeric code, unsaved edits are discarded by reloading the record from the table.
    ''' Otherwise the form is reset to an empty add state.
    ''' </summary>
    Private Sub Cancelar()
        If IsNumeric(txtCodigo.Text) Then
            Localizar(txtCodigo.Text)
        Else
            Call ControlarBotoes(ADICIONAR_REGISTRO)
        End If
    End Sub

    Private Sub Alterar()
        ' This guard means a shortcut key cannot enter edit mode while the button is disabled.
        If btnEditar.Enabled Then
            Call ControlarBotoes(ALTERAR_REGISTRO)
            cmbClassificacao.Focus()
        End If
    End Sub

    Private Sub Excluir()
        ' Deletion needs the button enabled and a numeric code. Any answer other than No deletes,
        ' and the dialog defaults to No. When these conditions fail, the same action instead
        ' offers to cancel the entry in progress.
        If btnExcluir.Enabled And IsNumeric(txtCodigo.Text) Then
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If MsgBox(String.Format("Confirma Exclusão tipo de armamento código {0}?", txtCodigo.Text), vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) <> vbNo Then
                Call Procedures.Loading_Inicia(False)
                Try
                    Procedures.Deleta_RegTabela("TBL_TIPO_ARMAMENTO", "CD_CODIGO", txtCodigo.Text)
                Catch ex As Exception
                    Procedures.Trata_Erros(ex.Message & vbNewLine &
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
                End Try
                ' Runs even when the delete raised an error, so the form is cleared either way.
                Novo(False)
            End If
        Else
            If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) <> vbNo Then
                Novo(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' With validarRegistro True (button or shortcut), the call is refused while btnNovo is
    ''' disabled. If the form holds an unsaved new record (Editar off, Salvar on), it offers to
    ''' save. On Yes it returns Gravar's result without clearing the form. It returns False only
    ''' when refused or when that save fails.
    ''' </summary>
    Private Function Novo(ByVal validarRegistro As Boolean) As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        Application.DoEvents()
        If validarRegistro Then
            If Not btnNovo.Enabled Then Return False
            If Not btnEditar.Enabled AndAlso btnSalvar.Enabled Then
                If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                    Return Gravar()
                End If
            End If
        End If

        Call ControlarBotoes(ADICIONAR_REGISTRO)
        ' With codigoAtual at 0, the next record loaded cannot match it in the history check, so
        ' that record only becomes the baseline.
        codigoAtual = 0
        frm_Principal.st_Status.Text = "Pronto."
        Return True
    End Function

    Private Sub Pesquisar()
        Dim continuar As Boolean = True
        ' The save prompt appears only for a filled code in the unsaved state. If that save fails,
        ' the search dialog is not opened.
        If txtCodigo.Text <> "" AndAlso Not btnEditar.Enabled AndAlso btnSalvar.Enabled Then
            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                continuar = Gravar()
            End If
        End If

        If continuar Then
            Variaveis.frm_Nome = Me.Name
            ' This stays 0 unless the search form sets it, and Localizar is then skipped.
            Variaveis.Codigo_Pesquisado = 0
            ChamarFormularioPesquisa()
            If Variaveis.Codigo_Pesquisado <> 0 Then
                Localizar(CStr(Variaveis.Codigo_Pesquisado))
            End If
        End If
    End Sub

    Private Function Gravar() As Boolean
        ' Guarded so a shortcut key cannot save while in view mode.
        If Not btnSalvar.Enabled Then
            Return False
        End If

        If GravarDadosPorTag(Me.Controls, "TBL_TIPO_ARMAMENTO", "CD_CODIGO", txtCodigo.Text) Then
            ' ControlarBotoes runs before codigoAtual is updated, so the history check compares
            ' against the code that was on screen before the save.
            ControlarBotoes(LOCALIZAR_REGISTRO)
            codigoAtual = txtCodigo.Text
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub Localizar(ByVal codigoTipoArmamento As String)
        ' On a hit, the form switches to view mode and loads the cadastre info into stb_Usuarios.
        ' On a miss, the code is cleared and Novo(True) runs, which may prompt to save.
        If LocalizarDadosPorTag(Me.Controls, "TBL_TIPO_ARMAMENTO", "CD_CODIGO", codigoTipoArmamento) Then
            ControlarBotoes(LOCALIZAR_REGISTRO)
            ' Val reads leading digits and CLng makes them an integer, so "12" builds the filter "
            ' CD_CODIGO = 12".
            LocalizarDadosSobreCadastro("TBL_TIPO_ARMAMENTO", stb_Usuarios, String.Format(" CD_CODIGO = {0}", CLng(Val(codigoTipoArmamento))))
            codigoAtual = txtCodigo.Text
        Else
            txtCodigo.Text = ""
            If Novo(True) Then
                ' The previous record is reloaded and put back in edit mode (2 is
                ' ALTERAR_REGISTRO) only when Novo leaves a code in txtCodigo that differs from
                ' codigoAtual.
                If txtCodigo.Text <> "" AndAlso Not codigoAtual = txtCodigo.Text Then
                    Call Localizar(codigoAtual)
                    Call ControlarBotoes(2)
                End If
            End If
        End If
    End Sub

    Private Sub ControlarBotoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            ' A user with none of the three permissions gets locked fields and all edit buttons
            ' disabled, whatever Comando asks for.
            If Not _tbPermissoes.Fields("X_INCLUIR").Value AndAlso Not _tbPermissoes.Fields("X_EXCLUIR").Value AndAlso Not _tbPermissoes.Fields("X_ALTERAR").Value Then
                Call Procedures.Habilita_Campo(2, Me)
                btnNovo.Enabled = False
                btnSalvar.Enabled = False
                btnEditar.Enabled = False
                btnExcluir.Enabled = False
            Else
                Select Case Comando
                    Case ADICIONAR_REGISTRO
                        ' Without insert permission, add mode passes ALTERAR_REGISTRO to
                        ' Habilita_Campo. Save is enabled only with insert permission.
                        Call Procedures.Habilita_Campo(IIf(_tbPermissoes.Fields("X_INCLUIR").Value, ADICIONAR_REGISTRO, ALTERAR_REGISTRO), Me)
                        InicializaCamposPorTag(Me.Controls)
                        btnCancelar.Enabled = True
                        btnEditar.Enabled = False
                        ' Delete is enabled in add mode only with both insert and delete rights.
                        ' There it goes through Excluir's cancel prompt when the code is not
                        ' numeric.
                        btnExcluir.Enabled = (_tbPermissoes.Fields("X_INCLUIR").Value AndAlso _tbPermissoes.Fields("X_EXCLUIR").Value)
                        btnNovo.Enabled = False
                        btnSalvar.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                        SetarFocoBarMenu(Me, bar_Menu)
                        frm_Principal.ErrorProvider.Clear()
                        cmbClassificacao.Focus()
                    Case ALTERAR_REGISTRO
                        ' Without update permission, edit mode changes nothing, and every button
                        ' keeps its previous state.
                        If _tbPermissoes.Fields("X_ALTERAR").Value Then
                            Call Procedures.Habilita_Campo(1, Me)
                            btnCancelar.Enabled = True
                            btnEditar.Enabled = False
                            btnExcluir.Enabled = _tbPermissoes.Fields("X_EXCLUIR").Value
                            btnSalvar.Enabled = True
                            SetarFocoBarMenu(Me, bar_Menu)
                            cmbClassificacao.Focus()
                        End If
                    Case LOCALIZAR_REGISTRO
                        Call Procedures.Habilita_Campo(2, Me)
                        btnCancelar.Enabled = False
                        btnEditar.Enabled = _tbPermissoes.Fields("X_ALTERAR").Value
                        btnExcluir.Enabled = False
                        btnNovo.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                        btnSalvar.Enabled = False
                        SetarFocoBarMenu(Me, bar_Menu)

                        frm_Principal.ErrorProvider.Clear()
                        Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)

                        ' History is written only when a prior snapshot exists and codigoAtual
                        ' still equals the code on screen. Example: loading record 5 after Novo
                        ' compares 0 with "5", so no history is written and only the baseline is
                        ' set. Saving record 5 then compares 5 with "5" and writes old against new
                        ' values. Loading record 7 afterwards compares 5 with "7", so no history
                        ' is written and 7 becomes the baseline.
                        If Vetor_Dados_Anterior.Length > 1 AndAlso CStr(codigoAtual) = txtCodigo.Text Then
                            Call Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_TIPO_ARMAMENTO", txtCodigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The new snapshot becomes the baseline for the next check.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Shows a modal search and returns no value. The chosen code comes back through
    ''' Variaveis.Codigo_Pesquisado, which is reset to 0 first so a cancelled search leaves 0. The
    ''' dialog is disposed once it closes.
    ''' </summary>
    Public Function ChamarFormularioPesquisa()
        Variaveis.frm_Nome = Me.Name
        Variaveis.Codigo_Pesquisado = 0

        Dim parametrosPesquisa As New ParametrosPesquisa
        parametrosPesquisa.tituloFormulario = "Pesquisa de Tipo de Armamento"
        ' Grid columns are bound by field name to the aliases in ObterConsultaTelaPesquisa, so the
        ' classification and flag columns show the CASE labels rather than raw numbers.
        parametrosPesquisa.AdicionarColunaGrid("Código", "CD_CODIGO", False, 100, True, False, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.AdicionarColunaGrid("Classificação", "CD_CLASSIFICACAO", False, 150, True, False, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.AdicionarColunaGrid("Descricao", "DS_DESCRICAO", True, 400, True, True, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.AdicionarColunaGrid("Usa Controle Armamento", "X_USA_CONTROLE_ARMAMENTO", True, 100, False, False, DataGridViewContentAlignment.NotSet)
        parametrosPesquisa.tabelaPesquisa = "TBL_TIPO_ARMAMENTO"
        parametrosPesquisa.sqlPesquisa = ObterConsultaTelaPesquisa()

        Dim pesquisa As New frmPesquisaPadraoPraticagem(parametrosPesquisa, 0)
        pesquisa.ShowDialog()
        pesquisa.Dispose()
    End Function

    ''' <summary>
    ''' Classification codes 0 to 3 and the 1/0 flag are turned into display labels. Neither CASE
    ''' has an ELSE, so any other value comes back as NULL.
    ''' </summary>
    Private Function ObterConsultaTelaPesquisa() As String
        Dim stbSelect As New StringBuilder()
        stbSelect.AppendLine("SELECT CD_CODIGO,")
        stbSelect.AppendLine("       DS_DESCRICAO,")
        stbSelect.AppendLine("       CASE CD_CLASSIFICACAO")
        stbSelect.AppendLine("       WHEN 0 THEN 'F - Arma de Fogo'")
        stbSelect.AppendLine("       WHEN 1 THEN 'M - Munição'")
        stbSelect.AppendLine("       WHEN 2 THEN 'C - Colete'")
        stbSelect.AppendLine("       WHEN 3 THEN 'P - Arma de pressão'")
        stbSelect.AppendLine("       END AS CD_CLASSIFICACAO,")
        stbSelect.AppendLine("       CASE X_USA_CONTROLE_ARMAMENTO")
        stbSelect.AppendLine(vbTab & vbTab & "WHEN 1 THEN 'SIM'")
        stbSelect.AppendLine(vbTab & vbTab & "WHEN 0 THEN 'NÃO'")
        stbSelect.AppendLine(vbTab & "   END AS X_USA_CONTROLE_ARMAMENTO")
        stbSelect.AppendLine("FROM TBL_TIPO_ARMAMENTO")

        Return stbSelect.ToString
    End Function

    Private Sub frmTipoArmamento_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        LiberarRecursos()
    End Sub

    Private Sub LiberarRecursos()
        ' In ADODB, state 1 is adStateOpen, so only an open recordset is closed.
        If _tbPermissoes.State = 1 Then _tbPermissoes.Close()
        _tbPermissoes = Nothing
        Call Procedures.Libera_Form(Me)
    End Sub

    ''' <summary>
    ''' The prompt appears only for users with update permission while btnEditar is disabled, which
    ''' for them means add or edit mode. Cancel, or a failed save, keeps the form open. When the MDI
    ''' parent is closing, the form disposes itself after Yes or No.
    ''' </summary>
    Private Sub frmTipoArmamento_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try

            If _tbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btnEditar.Enabled Then
                    ' The third button, Cancel, is the default, so pressing Enter keeps the form
                    ' open.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True
                        Case vbYes
                            If Gravar() Then
                                If e.CloseReason = CloseReason.MdiFormClosing Then
                                    Dispose()
                                End If
                            Else
                                e.Cancel = True
                            End If
                        Case vbNo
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
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtCodigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodigo.Validating
        ' Leaving the box with a different code loads that record. Example: with codigoAtual at 5,
        ' retyping "5" does not reload it.
        If txtCodigo.Text <> "" AndAlso txtCodigo.Text <> codigoAtual Then
            Localizar(txtCodigo.Text)
        End If
    End Sub

    Private Sub txtCodigo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress
        ' Each typed character is replaced by whatever Funcoes.Numeros returns for its character
        ' code, so that function alone decides which keys reach the box.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
