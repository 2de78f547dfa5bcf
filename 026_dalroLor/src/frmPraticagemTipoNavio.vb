' Maintains ship-type records in TBL_PRATICAGEM_TIPO_NAVIO, each with a numeric code and a name.
' The form's controls are read and written through tag-driven helpers in FuncoesPraticagem.
' ControlarBotoes moves the form between three modes: add, edit and browse. The Enabled flags of
' the buttons double as the mode state that Gravar, Novo, Alterar, Pesquisar and the closing
' handler test. Buttons, shortcut keys and field events all lead into the same private actions,
' and each successful save or lookup ends in browse mode, where screen snapshots feed the change
' history. The user's permission recordset is loaded at startup, read on every mode change and
' closed when the form closes.
Imports System.Data.SqlClient
Imports ADODB
Imports Mivorio.Empresarial.UI.Praticagem.Interfaces
Imports Mivorio.Empresarial.UI.Praticagem.Util

Public Class frmPraticagemTipoNavio

#Region "Declaração de Atributos"
    ''' <summary>
    ''' Permission recordset filled by Get_Permissao_Usuario on load; its X_INCLUIR, X_EXCLUIR and
    ''' X_ALTERAR flags decide which buttons ControlarBotoes enables.
    ''' </summary>
    Dim _tbPermissoes As Recordset
    ''' <summary>
    ''' Code of the record last loaded or saved, reset to 0 in add mode; txtCodigo_Validating
    ''' compares against it so that leaving an unchanged code box does not reload the record. It is
    ''' untyped, so it holds either a number or the code text.
    ''' </summary>
    Dim codigoAtual = 0
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Commands passed to ControlarBotoes: add, edit and browse.
    ''' </summary>
    Const ADICIONAR_REGISTRO As Byte = 1
    Const ALTERAR_REGISTRO As Byte = 2
    Const LOCALIZAR_REGISTRO As Byte = 3

#End Region

#Region "Métodos do Form"

    Private Sub frmPraticagemTipoNavio_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim tab_Control As nMivorio.TabOrder.TabOrderManager = New nMivorio.TabOrder.TabOrderManager(Me)

        Try
            ' Tab order runs across the form first, row by row.
            tab_Control.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)
            Procedures.Get_Permissao_Usuario(_tbPermissoes, Me)
            Procedures.Dicas_BarraMenu(Me, bar_Menu)

            Procedures.Carrega_Configuracoes_Formulario(Me)
            CarregarIconeBotoes()

        Catch ex As Exception
            Procedures.Trata_Erros(String.Format("{0}{1}Natureza Do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodInfo.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frmPraticagemTipoNavio_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmPraticagemTipoNavio_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        Procedures.Enter_Tab(Me, e)
    End Sub

    Private Sub frmPraticagemTipoNavio_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        LiberarRecursos()
    End Sub

    ''' <summary>
    ''' Runs only when the user may alter records. A disabled edit button means the form is in add
    ''' or edit mode with unsaved work, so the user is asked Yes/No/Cancel, with Cancel as the
    ''' default. Cancel, or a failed save, keeps the form open. When the close reason is
    ''' MdiFormClosing, the form disposes itself, which is how the Escape path in
    ''' bar_Menu_PreviewKeyDown actually closes it.
    ''' </summary>
    Private Sub Evento_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Dim Resposta As MsgBoxResult

        Try
            If _tbPermissoes!X_Alterar = True Then
                If btnEditar.Enabled = False Then
                    Resposta = MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, My.Application.Info.Title)

                    If Resposta = MsgBoxResult.Cancel Then
                        e.Cancel = True
                        Exit Sub
                    ElseIf Resposta = MsgBoxResult.Yes Then
                        If Gravar() Then
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                        Else
                            e.Cancel = True
                        End If
                    ElseIf Resposta = MsgBoxResult.No Then
                        frm_Principal.ErrorProvider.Clear()
                        If e.CloseReason = CloseReason.MdiFormClosing Then
                            Me.Dispose()
                        End If

                    End If
                Else
                    If e.CloseReason = CloseReason.MdiFormClosing Then
                        Me.Dispose()
                    End If
                End If
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Métodos dos Botões"

    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        Novo()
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

    Private Sub btnInformacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInformacao.Click
        ' Shows information for this form's table.
        Procedures.Informacao_Tabelas(Me, "TBL_PRATICAGEM_TIPO_NAVIO", "")
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    Private Sub btnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click
        Pesquisar()
    End Sub

    ''' <summary>
    ''' Opens the change log for the current record. It uses the shared globals frm_Nome and
    ''' Codigo_Pesquisado, the same Codigo_Pesquisado that Pesquisar reads after its own dialog.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(txtCodigo.Text) Then
            frm_Nome = "TBL_PRATICAGEM_TIPO_NAVIO"
            Codigo_Pesquisado = txtCodigo.Text
            Procedures.Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
#End Region

#Region "Métodos dos Controles"
    Private Sub txtCodigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodigo.Validating

        ' Typing a new code and leaving the box loads that record. If the code does not exist,
        ' Localizar falls back to add mode.
        If txtCodigo.Text <> "" AndAlso Not txtCodigo.Text = codigoAtual Then
            Localizar(txtCodigo.Text)
        End If
    End Sub

    Private Sub txtCodigo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress
        ' The typed character is replaced by whatever Funcoes.Numeros returns for its character
        ' code, so that helper decides which keys reach the code box.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtTipoNavio_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtTipoNavio.Validating
        ' Once the name has text, its error text is set to empty through the same helper
        ' ValidarDadosInformados uses to flag it.
        If txtTipoNavio.Text <> "" Then
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtTipoNavio, "", Windows.Forms.ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txtTipoNavio_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtTipoNavio.KeyDown
        ' Enter saves, but only while the save button is enabled, because Gravar checks that
        ' first.
        If e.KeyCode = Keys.Enter Then Gravar()
    End Sub

    Private Sub bar_Menu_PreviewKeyDown(ByVal sender As Object, ByVal e As PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown
        Dim Mensagem As FormClosingEventArgs

        If e.KeyCode = Keys.Escape Then
            ' Calls the closing handler directly with reason MdiFormClosing. That handler never
            ' reads the Cancel flag passed in, so it decides on its own whether to prompt, keep
            ' the form or dispose it.
            Mensagem = New FormClosingEventArgs(CloseReason.MdiFormClosing, True)

            Call Evento_FormClosing(Me, Mensagem)
        End If
    End Sub
#End Region

#Region "Métodos Privados"
    Private Sub CarregarIconeBotoes()
        ' Icons are taken by index from the main form's shared image list.
        btnAjuda.Image = frm_Principal.img_Menus.Images(7)
        btnCancelar.Image = frm_Principal.img_Menus.Images(6)
        btnEditar.Image = frm_Principal.img_Menus.Images(1)
        btnExcluir.Image = frm_Principal.img_Menus.Images(2)
        btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        bar_Menu.ImageList = frm_Principal.img_Menus
        btnNovo.Image = frm_Principal.img_Menus.Images(0)
        btnPesquisar.Image = frm_Principal.img_Menus.Images(3)
        btnSalvar.Image = frm_Principal.img_Menus.Images(5)
        btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
    End Sub

    ''' <summary>
    ''' Loads the record with the given code into the tagged controls and enters browse mode. On a
    ''' hit, the previous snapshot is reset first, so this load writes no history, and the footer
    ''' shows who registered the record. Val/CLng turn the code into a number for the filter; for
    ''' example, "12" gives " CD_PRATICAGEM_TIPO_NAVIO = 12".
    ''' </summary>
    Private Sub Localizar(codigoTipoNavio As String)
        If FuncoesPraticagem.LocalizarDadosPorTag(Controls, "TBL_PRATICAGEM_TIPO_NAVIO", "CD_PRATICAGEM_TIPO_NAVIO", codigoTipoNavio) Then
            ReDim Vetor_Dados_Anterior(0)
            ControlarBotoes(LOCALIZAR_REGISTRO)

            codigoAtual = txtCodigo.Text

            FuncoesPraticagem.LocalizarDadosSobreCadastro("TBL_PRATICAGEM_TIPO_NAVIO", stb_Usuarios, String.Format(" CD_PRATICAGEM_TIPO_NAVIO = {0}", CLng(Val(codigoTipoNavio))))
        Else
            ' Unknown code: the box is cleared and the form goes to add mode. Novo may first ask
            ' whether to save pending work.
            txtCodigo.Text = ""

            If Novo() Then
                ' The record is reopened in edit mode only if, after Novo, the code box holds
                ' something other than codigoAtual.
                If txtCodigo.Text <> "" AndAlso Not codigoAtual = txtCodigo.Text Then
                    Localizar(codigoAtual)

                    ControlarBotoes(ALTERAR_REGISTRO)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shortcuts act only without Shift. Most actions re-check their own button state, so a key
    ''' does nothing where the matching button is disabled.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As Keys, ByVal Shift As Boolean)
        Dim tecla As Keys

        tecla = KeyCode
        If Shift = False Then
            Select Case tecla
                Case Cd_Cancelar : Cancelar()
                Case Cd_Editar : Alterar()
                Case Cd_Excluir : Excluir()
                Case Cd_InfoTab : Procedures.Informacao_Tabelas(Me, "TBL_PRATICAGEM_TIPO_NAVIO", "")
                Case Cd_Novo : Novo()
                Case Cd_Pesquisar : Pesquisar()
                Case Cd_Sair : Me.Close()
                Case Cd_Salvar : Gravar()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the save button is enabled, validation passes and the tag-driven save
    ''' succeeds. The closing handler, Novo and Pesquisar rely on a False result to stop.
    ''' </summary>
    Private Function Gravar() As Boolean

        If btnSalvar.Enabled = True Then

            If ValidarDadosInformados() Then

                If FuncoesPraticagem.GravarDadosPorTag(Controls, "TBL_PRATICAGEM_TIPO_NAVIO", "CD_PRATICAGEM_TIPO_NAVIO", txtCodigo.Text) Then
                    codigoAtual = txtCodigo.Text
                    ' The record is reloaded by code so the controls show what is now stored,
                    ' before browse mode takes its history snapshot.
                    FuncoesPraticagem.LocalizarDadosPorTag(Controls, "TBL_PRATICAGEM_TIPO_NAVIO", "CD_PRATICAGEM_TIPO_NAVIO", txtCodigo.Text)
                    ControlarBotoes(LOCALIZAR_REGISTRO)
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Enters edit mode only from browse mode, where the edit button is enabled.
    ''' </summary>
    Private Sub Alterar()
        If btnEditar.Enabled = True Then
            ControlarBotoes(ALTERAR_REGISTRO)
            txtTipoNavio.Focus()
        End If
    End Sub

    Private Sub Excluir()
        ' A real delete needs the delete button enabled and a numeric code. Otherwise the same
        ' button acts as "cancel registration" and discards the screen.
        If btnExcluir.Enabled = True And IsNumeric(txtCodigo.Text) Then
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            ' DoEvents lets the status text paint before the modal prompt appears.
            Application.DoEvents()

            ' The default button is No, so pressing Enter does not delete.
            If MsgBox(String.Format("Confirma Exclusão do Tipo de Navio de código {0}?", txtCodigo.Text), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            Procedures.Loading_Inicia(False)
            Try
                Procedures.Deleta_RegTabela("TBL_PRATICAGEM_TIPO_NAVIO", "CD_PRATICAGEM_TIPO_NAVIO", txtCodigo.Text)
            Catch ex As Exception
                Procedures.Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodInfo.GetCurrentMethod().Name), Me.Name, Nothing)
            End Try

            ' After the delete attempt, the form is reset to add mode without asking to save.
            Novo(False)
        Else
            If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            Novo(False)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Flags an empty name, then asks Verifica_ErrorProvider about the whole form. Any error mark
    ''' still on the form, not just the name's, makes this return False, and focus then goes to a
    ''' flagged field.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        Application.DoEvents()


        If String.IsNullOrEmpty(txtTipoNavio.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtTipoNavio, "É necessário informar o nome do tipo de navio.", Windows.Forms.ErrorIconAlignment.MiddleLeft)


        frm_Principal.st_Status.Text = "Pronto."

        If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Switches to add mode. With validarRegistro set, it refuses (returns False) when the new
    ''' button is disabled. If a record with a name is being edited, it asks whether to save; on Yes
    ''' it returns the validation-and-save result and leaves the screen as it is. On No, or when
    ''' nothing is pending, it clears to add mode. Excluir passes False to skip all of this.
    ''' </summary>
    Private Function Novo(Optional validarRegistro As Boolean = True) As Boolean
        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        Application.DoEvents()

        If validarRegistro Then
            If btnNovo.Enabled = False Then Return False

            If btnEditar.Enabled = False AndAlso _
                btnSalvar.Enabled = True Then
                If Not (txtTipoNavio.Text = "") Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        ' Gravar validates again internally, so a record that passes here is
                        ' checked twice.
                        Return If(ValidarDadosInformados, Gravar(), False)
                    End If
                End If
            End If
        End If

        ControlarBotoes(ADICIONAR_REGISTRO)

        ' Resetting to 0 makes the next typed code load even if it matches the record just left.
        codigoAtual = 0

        frm_Principal.st_Status.Text = "Pronto."
        Return True
    End Function

    ''' <summary>
    ''' With a numeric code, reloads the stored record, discarding edits. With none, it
    ''' re-initialises the add screen.
    ''' </summary>
    Private Sub Cancelar()
        If IsNumeric(txtCodigo.Text) Then
            Localizar(txtCodigo.Text)
        Else
            ControlarBotoes(ADICIONAR_REGISTRO)
        End If

    End Sub

    ''' <summary>
    ''' In add or edit mode (edit button disabled) it offers to save, with No as the default. A
    ''' failed save keeps the search from opening. ChamarFormularioPesquisa zeroes Codigo_Pesquisado
    ''' first, so a nonzero value afterwards is a code to load.
    ''' </summary>
    Private Sub Pesquisar()
        Dim _gravado As Boolean = True

        If lblCodigo.Text <> "" Then
            If Not btnEditar.Enabled Then
                If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    _gravado = Gravar()
                End If
            End If
        End If

        If _gravado Then
            ChamarFormularioPesquisa()
            If Codigo_Pesquisado <> 0 Then Localizar(Codigo_Pesquisado)
        End If
    End Sub

    ''' <summary>
    ''' With none of the include, delete or alter rights, every field is locked and all action
    ''' buttons stay disabled whatever the command. Habilita_Campo is called with 1 for editable
    ''' modes and 2 for browse. Errors are reported, and the status then keeps its "Aguarde" text
    ''' because "Pronto." is skipped.
    ''' </summary>
    Private Sub ControlarBotoes(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If Not _tbPermissoes!X_INCLUIR AndAlso Not _tbPermissoes!X_EXCLUIR AndAlso Not _tbPermissoes!X_ALTERAR Then
                Procedures.Habilita_Campo(2, Me)
                btnNovo.Enabled = False
                btnSalvar.Enabled = False
                btnEditar.Enabled = False
                btnExcluir.Enabled = False
            Else
                Select Case Comando
                    'Novo
                    Case ADICIONAR_REGISTRO
                        ' The fields open only with include rights, which also enable Salvar. In
                        ' add mode, Excluir has no numeric code, so its button serves as "cancel
                        ' registration".
                        Procedures.Habilita_Campo(IIf(_tbPermissoes!X_INCLUIR, 1, 2), Me)
                        FuncoesPraticagem.InicializaCamposPorTag(Controls)
                        ReDim Vetor_Dados_Anterior(0)
                        btnCancelar.Enabled = True
                        btnEditar.Enabled = False
                        btnExcluir.Enabled = _tbPermissoes!X_INCLUIR AndAlso _tbPermissoes!X_EXCLUIR
                        btnNovo.Enabled = False
                        btnSalvar.Enabled = _tbPermissoes!X_INCLUIR
                        txtTipoNavio.Focus()
                        frm_Principal.ErrorProvider.Clear()
                    'Editar
                    Case ALTERAR_REGISTRO
                        ' Without alter rights the edit command leaves the form unchanged.
                        If _tbPermissoes!X_ALTERAR Then
                            Procedures.Habilita_Campo(1, Me)
                            btnCancelar.Enabled = True
                            btnEditar.Enabled = False
                            btnExcluir.Enabled = _tbPermissoes!X_EXCLUIR
                            btnSalvar.Enabled = True
                            FuncoesPraticagem.SetarFocoBarMenu(Me, bar_Menu)
                            txtTipoNavio.Focus()
                        End If
                    Case LOCALIZAR_REGISTRO
                        Procedures.Habilita_Campo(2, Me)
                        btnCancelar.Enabled = False
                        btnEditar.Enabled = _tbPermissoes!X_ALTERAR
                        ' Delete is offered only in edit mode, never while browsing.
                        btnExcluir.Enabled = False
                        btnNovo.Enabled = _tbPermissoes!X_INCLUIR
                        btnSalvar.Enabled = False
                        FuncoesPraticagem.SetarFocoBarMenu(Me, bar_Menu)
                        frm_Principal.ErrorProvider.Clear()
                        ' Snapshots the shown values on every entry to browse mode. The previous
                        ' snapshot holds one element at first and after a load or add mode, so a
                        ' loaded or new record writes no history. Each later save passes the new and previous snapshots
                        ' to Grava_Vetor_Dados_Tela, then keeps the new one as previous.
                        Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_PRATICAGEM_TIPO_NAVIO", txtCodigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Procedures.Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodInfo.GetCurrentMethod().Name), Me.Name, Nothing)
            Exit Sub
        End Try

    End Sub

    Private Sub LiberarRecursos()

        ' 1 is ADO's open state, so only an open recordset is closed before the reference is
        ' dropped.
        If _tbPermissoes.State = 1 Then _tbPermissoes.Close()

        _tbPermissoes = Nothing
        Procedures.Libera_Form(Me)
    End Sub

#End Region


    ''' <summary>
    ''' Builds the search dialog's setup: two grid columns, the code and the name, with widths 200
    ''' and 540 and the same flags except the third and sixth (True only for the name), over a plain
    ''' SELECT of the table. The dialog is then shown modally. Codigo_Pesquisado is zeroed first so
    ''' that the caller can tell whether a code came back.
    ''' </summary>
    Public Function ChamarFormularioPesquisa()
        ' Criar uma nova instância de ParametrosPesquisa
        Codigo_Pesquisado = 0
        Dim parametros As New ParametrosPesquisa
        parametros.tituloFormulario = "Pesquisa de Tipos de Navios"
        parametros.AdicionarColunaGrid("Código", "CD_PRATICAGEM_TIPO_NAVIO", False, 200, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Nome", "DS_PRATICAGEM_TIPO_NAVIO", True, 540, True, True, DataGridViewContentAlignment.NotSet)
        parametros.tabelaPesquisa = "TBL_PRATICAGEM_TIPO_NAVIO"
        parametros.sqlPesquisa = "SELECT CD_PRATICAGEM_TIPO_NAVIO, DS_PRATICAGEM_TIPO_NAVIO FROM TBL_PRATICAGEM_TIPO_NAVIO "
        ' Instanciar o formulário de pesquisa e chamar a pesquisa
        Dim frm As New frmPesquisaPadraoPraticagem(parametros, 0)
        ' ShowDialog blocks until the dialog closes, so Pesquisar reads Codigo_Pesquisado only
        ' after the user has chosen or cancelled.
        frm.ShowDialog()

    End Function

End Class
