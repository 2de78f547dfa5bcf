' Maintains records of table TBL_GRUPO_MAPA_ARMAMENTO, keyed by CD_CODIGO, with fields bound to
' controls through tags that FuncoesPraticagem reads and writes. Toolbar buttons and shortcut keys
' lead into Novo, Gravar, Alterar, Excluir, Cancelar and Pesquisar, which switch the screen mode
' through ControlarBotoes using one of three command codes. Button enabled states double as the
' mode flag: several methods treat a disabled btnEditar as unsaved input. The permissions
' recordset loaded in Load must be open before ControlarBotoes or the closing handler read it, and
' it is closed on FormClosed. Each lookup snapshots the screen values so that edits to an existing
' record can be logged against the previous snapshot.
Imports System.ComponentModel
Imports Mivorio.Empresarial.Entities

Public Class frmGrupoMapaArmamentos
	''' <summary>
	''' Permission flags for the current user, filled on load; X_INCLUIR, X_ALTERAR and X_EXCLUIR
	''' are read as booleans to enable buttons and fields.
	''' </summary>
	Private _tbPermissoes As ADODB.Recordset
	''' <summary>
	''' Holds 0 when no record is shown and the code text after a lookup or save; comparing it with
	''' txtCodigo skips reloading the record already shown.
	''' </summary>
	Dim codigoAtual As Object = 0
	Dim Vetor_Dados_Atual(0) As String
	''' <summary>
	''' Baseline from the previous lookup; ReDim to a single element marks "no baseline", which
	''' ControlarBotoes treats as nothing to log.
	''' </summary>
	Dim Vetor_Dados_Anterior(0) As String

	''' <summary>
	''' ControlarBotoes matches these by their literal values 1, 2 and 3, so they must stay in step
	''' with that Select.
	''' </summary>
	Const ADICIONAR_REGISTRO As Byte = 1
	Const ALTERAR_REGISTRO As Byte = 2
	Const LOCALIZAR_REGISTRO As Byte = 3

	Private Sub frmGrupoMapaArmamentos_FormClosed(sender As Object, e As FormClosedEventArgs) _
		Handles Me.FormClosed

		LiberarRecursos()
	End Sub


	''' <summary>
	''' Permissions must be loaded before anything reads _tbPermissoes; any failure is reported with
	''' this method's name instead of stopping the form.
	''' </summary>
	Private Sub frmGrupoMapaArmamentos_Load(sender As Object, e As EventArgs) Handles Me.Load
		Dim objTabOrderManager As New nMivorio.TabOrder.TabOrderManager(Me)
		Try
			objTabOrderManager.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

			Call Get_Permissao_Usuario(_tbPermissoes, Me)

			Call Dicas_BarraMenu(Me, barMenu)

			Call Carrega_Configuracoes_Formulario(Me)

			CarregarIconeBotoes()

		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub frmGrupoMapaArmamentos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
		ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
	End Sub

	Private Sub frmGrupoMapaArmamentos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
		Call Enter_Tab(Me, e)
	End Sub

	Private Sub frmGrupoMapaArmamentos_FormClosing(sender As Object, e As FormClosingEventArgs) _
		Handles Me.FormClosing

		Try
			' A disabled btnEditar means the form is in add or edit mode. When the close comes
			' from the MDI parent, the form disposes itself explicitly.
			If _tbPermissoes.Fields("X_Alterar").Value = True Then
				'deverá ser verificado somente se tem permissão para alteração. Se não tem para efeito de gravações é como se o registro
				'já tivesse salvo, pois não será possível salvar nada

				If Not btnEditar.Enabled = True Then
					Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore, My.Application.Info.Title)
						Case vbCancel
							e.Cancel = True

						Case vbYes
							' If the save fails, the close is cancelled so the user's input stays
							' on screen.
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

				Else
					If e.CloseReason = CloseReason.MdiFormClosing Then
						Me.Dispose()
					End If
				End If

			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
		Novo(True)
	End Sub

	Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
		Gravar()
	End Sub

	Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
		Alterar()
	End Sub

	Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
		Excluir()
	End Sub

	Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
		Cancelar()
	End Sub

	Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
		Informacao_Tabelas(Me, "TBL_GRUPO_MAPA_ARMAMENTO", "")
	End Sub

	Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click
		Pesquisar()
	End Sub

	Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
		Me.Close()
	End Sub

	Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) _
		Handles btnHistoricoAlteracoes.Click

		' Only a numeric code can have history; frm_Nome and Codigo_Pesquisado are shared values
		' that the log search form reads.
		If IsNumeric(txtCodigo.Text) Then
			frm_Nome = "TBL_GRUPO_MAPA_ARMAMENTO"
			Codigo_Pesquisado = txtCodigo.Text
			Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
		End If
	End Sub

	Private Sub bar_Menu_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) _
		Handles barMenu.PreviewKeyDown

		If e.KeyCode = Keys.Escape Then
			' Escape calls the closing handler directly, not through Close, so the form goes away
			' only through the Dispose calls in that handler's MdiFormClosing branches.
			Dim closingEventArgs As FormClosingEventArgs = New FormClosingEventArgs(CloseReason.MdiFormClosing, True)
			Me.frmGrupoMapaArmamentos_FormClosing(Me, closingEventArgs)
		End If
	End Sub

	Private Sub txtCodigo_Validating(sender As Object, e As CancelEventArgs) _
		Handles txtCodigo.Validating

		' Runs only when the typed code differs from the record shown, so leaving the field
		' unchanged does not reload the record or write another history entry.
		If txtCodigo.Text <> "" AndAlso Not txtCodigo.Text = codigoAtual Then
			Localizar(txtCodigo.Text)
		End If
	End Sub

	''' <summary>
	''' Icons are taken by position from the main form's shared image list, so they depend on that
	''' list's order.
	''' </summary>
	Private Sub CarregarIconeBotoes()
		btnAjuda.Image = frm_Principal.img_Menus.Images.Item(7)
		btnCancelar.Image = frm_Principal.img_Menus.Images.Item(6)
		btnEditar.Image = frm_Principal.img_Menus.Images.Item(1)
		btnExcluir.Image = frm_Principal.img_Menus.Images.Item(2)
		btnInformacao.Image = frm_Principal.img_Menus.Images.Item(8)
		barMenu.ImageList = frm_Principal.img_Menus
		btnNovo.Image = frm_Principal.img_Menus.Images.Item(0)
		btnPesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
		btnSalvar.Image = frm_Principal.img_Menus.Images.Item(5)
		btnSair.Image = frm_Principal.img_Menus.Images.Item(9)
		btnHistoricoAlteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

	End Sub

	''' <summary>
	''' Fills every tagged control from the row whose CD_CODIGO matches, then switches to read-only
	''' lookup mode.
	''' </summary>
	Private Sub Localizar(codigo As String)
		Dim controles As Control.ControlCollection = Me.Controls
		Dim localizado = FuncoesPraticagem.LocalizarDadosPorTag(controles, "TBL_GRUPO_MAPA_ARMAMENTO", "CD_CODIGO", codigo)

		If (localizado) Then
			' Switching records drops the baseline: after showing 5, looking up 8 writes no
			' history comparing 8 with 5. Reloading 5 keeps it, so edits to 5 are logged.
			If CStr(codigoAtual) <> codigo Then ReDim Vetor_Dados_Anterior(0)
			ControlarBotoes(LOCALIZAR_REGISTRO)
			codigoAtual = txtCodigo.Text
			Dim codigoNumerico As Long
			If Long.TryParse(codigo, codigoNumerico) Then
				' Audit details go to stb_Usuarios only for a code that parses as a whole number.
				FuncoesPraticagem.LocalizarDadosSobreCadastro("TBL_GRUPO_MAPA_ARMAMENTO", stb_Usuarios, $" CD_CODIGO = {codigoNumerico}")
			End If

		Else
			' Not found: the code is cleared and a new record is started. Novo(True) may first
			' offer to save pending input.
			txtCodigo.Text = ""
			If (Novo(True)) Then
				' If Novo returned with a code different from codigoAtual, the previous record is
				' reloaded and put back into edit mode.
				If (txtCodigo.Text <> "" AndAlso Not codigoAtual = txtCodigo.Text) Then
					Localizar(codigoAtual)
					ControlarBotoes(ALTERAR_REGISTRO)
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' Keys held with Shift are ignored. Novo, Gravar, Alterar and Excluir each check their own
	''' button, so a shortcut cannot run an action the current mode has disabled.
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
					Call Informacao_Tabelas(Me, "TBL_GRUPO_MAPA_ARMAMENTO", "")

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

	''' <summary>
	''' The btnSalvar check acts as the mode guard, because only add and edit modes enable it.
	''' </summary>
	Private Function Gravar() As Boolean
		If Not btnSalvar.Enabled Then Return False

		If Not ValidarDadosInformados() Then Return False

		Dim controles As Control.ControlCollection = Me.Controls
		If (FuncoesPraticagem.GravarDadosPorTag(controles, "TBL_GRUPO_MAPA_ARMAMENTO", "CD_CODIGO", txtCodigo.Text)) Then
			codigoAtual = txtCodigo.Text
			' For an edited record, this first lookup-mode pass logs the edited values against the
			' last lookup's snapshot and makes them the baseline. The Localizar reload then
			' compares the stored values with that baseline. After Novo the baseline is empty, so
			' nothing is logged for a new record.
			ControlarBotoes(LOCALIZAR_REGISTRO)
			Localizar(codigoAtual)
			Return True
		End If

		Return False
	End Function

	''' <summary>
	''' Only reachable from lookup mode, the one mode that enables btnEditar.
	''' </summary>
	Private Sub Alterar()
		If btnEditar.Enabled Then
			ControlarBotoes(ALTERAR_REGISTRO)
			txtDescricao.Focus()
		End If
	End Sub

	Private Sub Excluir()
		If Not btnExcluir.Enabled Then Exit Sub

		' A non-numeric code means an unsaved new record, so the else branch offers to discard it
		' instead of deleting.
		If btnExcluir.Enabled And IsNumeric(txtCodigo.Text) Then
			frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
			System.Windows.Forms.Application.DoEvents()

			If MsgBox($"Confirma Exclusão da bandeira de código {txtCodigo.Text}?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
				Exit Sub
			End If

			Call Loading_Inicia(False)

			Try
				' A failed delete is reported, but Novo(False) still runs below and clears the
				' screen.
				Call Deleta_RegTabela("TBL_GRUPO_MAPA_ARMAMENTO", "CD_CODIGO", txtCodigo.Text)
			Catch ex As Exception
				Call Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
			End Try

			' False skips the save prompt, since there is nothing left to save.
			Call Novo(False)
		Else
			If MsgBox($"Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
				Exit Sub
			End If

			Call Novo(False)

		End If
	End Sub

	''' <summary>
	''' Only the description is checked here. Saving is blocked whenever Verifica_ErrorProvider
	''' finds error marks on this form in the main form's shared ErrorProvider.
	''' </summary>
	Private Function ValidarDadosInformados() As Boolean


		frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
		System.Windows.Forms.Application.DoEvents()

		If (String.IsNullOrEmpty(txtDescricao.Text)) Then
			Call Provider_Erro(frm_Principal.ErrorProvider,
						txtDescricao, "É necessário informar a descricao.",
						ErrorIconAlignment.MiddleLeft)
		End If

		frm_Principal.st_Status.Text = "Pronto."

		If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
			MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
			Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

			Return False
		End If

		Return True
	End Function

	''' <summary>
	''' With validarRegistro False, the button check and save prompt are skipped. With True and
	''' pending input, answering Yes returns Gravar's result without clearing: editing record 5 and
	''' pressing Novo then Yes leaves 5 on screen, saved.
	''' </summary>
	Private Function Novo(validarRegistro As Boolean) As Boolean


		frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
		System.Windows.Forms.Application.DoEvents()

		If (validarRegistro) Then
			If Not btnNovo.Enabled Then Return False

			If (Not btnEditar.Enabled AndAlso btnSalvar.Enabled) Then
				If (txtDescricao.Text <> "" AndAlso MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = vbYes) Then
					If Not ValidarDadosInformados() Then Return False

					'necessário chamare a gravar, caso contrário os labels de rodape nao as feitas. Não gerou label de usuário cadastrou
					Return Gravar()
				End If
			End If
		End If

		Call ControlarBotoes(ADICIONAR_REGISTRO)
		' Resetting to 0 makes any code typed next differ, so leaving txtCodigo triggers a lookup.
		codigoAtual = 0
		' A new record saved next is not compared with the record shown before.
		ReDim Vetor_Dados_Anterior(0)

		frm_Principal.st_Status.Text = "Pronto."
		Return True
	End Function

	Private Sub Cancelar()
		' A numeric code reloads the stored record and discards edits. Otherwise the screen resets
		' to a blank new record.
		If (IsNumeric(txtCodigo.Text)) Then
			Localizar(txtCodigo.Text)
		Else
			ControlarBotoes(ADICIONAR_REGISTRO)
		End If
	End Sub

	Private Sub Pesquisar()
		Dim podeNavegar = True
		' Pending input with a description offers a save first. A failed save stops the search so
		' the input is not lost.
		If (txtDescricao.Text <> "" AndAlso Not btnEditar.Enabled AndAlso
			MsgBox("Salvar Registro?",
				   MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2,
				   My.Application.Info.Title) = vbYes) Then

			podeNavegar = Gravar()
		End If

		If podeNavegar Then
			ChamarFormularioPesquisa()
			' ChamarFormularioPesquisa sets Codigo_Pesquisado to 0 before the dialog, so if the
			' dialog closes without setting it, nothing is looked up.
			If Codigo_Pesquisado <> 0 Then Localizar(Codigo_Pesquisado)
		End If
	End Sub

#Region "Métodos Genéricos"

	Private Sub ControlarBotoes(ByVal Comando As Byte)
		Try
			frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
			System.Windows.Forms.Application.DoEvents()

			' With no include, delete or edit permission, fields are locked and editing buttons
			' disabled whatever Comando is.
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
					Case 1
						' Adicionar Registro / Limpar todos os campos
						Call Habilita_Campo(IIf(_tbPermissoes.Fields("X_INCLUIR").Value, 1, 2), Me)

						btnCancelar.Enabled = True

						btnEditar.Enabled = False
						' In add mode the code is not yet numeric, so this button leads Excluir
						' into its "Cancelar Cadastro?" branch.
						btnExcluir.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value AndAlso _tbPermissoes.Fields("X_EXCLUIR").Value

						btnNovo.Enabled = False
						btnSalvar.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
						FuncoesPraticagem.InicializaCamposPorTag(Me.Controls)

						frm_Principal.ErrorProvider.Clear()

						txtDescricao.Focus()

					Case 2
						' Alterar Registro / Não limpa os campos
						If _tbPermissoes.Fields("X_ALTERAR").Value Then
							Call Habilita_Campo(1, Me)

							btnCancelar.Enabled = True

							btnEditar.Enabled = False
							btnExcluir.Enabled = _tbPermissoes.Fields("X_EXCLUIR").Value

							btnSalvar.Enabled = True
							FuncoesPraticagem.SetarFocoBarMenu(Me, barMenu)
							' The key is locked while editing so the record being changed cannot
							' be switched before saving.
							txtCodigo.Enabled = False

							txtDescricao.Focus()
						End If

					Case 3
						' Apenas localizar
						Call Habilita_Campo(2, Me)

						btnCancelar.Enabled = False
						btnEditar.Enabled = _tbPermissoes.Fields("X_ALTERAR").Value
						btnExcluir.Enabled = False
						btnNovo.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
						btnSalvar.Enabled = False

						FuncoesPraticagem.SetarFocoBarMenu(Me, barMenu)
						frm_Principal.ErrorProvider.Clear()
						' The snapshot is taken first, so Grava_Vetor_Dados_Tela can compare it
						' with the values from the previous lookup of the same record, which then become the next
						' baseline.
						Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

						'Não grava última alteração se estiver salvando um novo registro pois
						'todos os campos são alterados. É preciso gravar apenas as alterações
						'feitas por último em um registro já existente
						If Vetor_Dados_Anterior.Length > 1 Then _
							Grava_Vetor_Dados_Tela(Me, "TBL_GRUPO_MAPA_ARMAMENTO", txtCodigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

						Vetor_Dados_Anterior = Vetor_Dados_Atual

				End Select
			End If

			frm_Principal.st_Status.Text = "Pronto."
		Catch ex As Exception
			Call Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
		End Try
	End Sub

	Private Sub LiberarRecursos()
		' State 1 is the ADO open state; closing a recordset that is already closed would raise an
		' error.
		If _tbPermissoes.State = 1 Then _tbPermissoes.Close()
		_tbPermissoes = Nothing
		Call Libera_Form(Me)
	End Sub
#End Region

	Public Function ChamarFormularioPesquisa()
		frm_Nome = Me.Name
		' Reset before the dialog, so a stale code from an earlier search is not reused.
		Codigo_Pesquisado = 0

		Dim parametros As ParametrosPesquisa = New ParametrosPesquisa()

		parametros.tituloFormulario = "Pesquisa de Bandeiras"
		parametros.AdicionarColunaGrid("Código", "CD_CODIGO", False, 160, True, False, DataGridViewContentAlignment.NotSet)
		parametros.AdicionarColunaGrid("Descrição", "DS_DESCRICAO", True, 400, True, True, DataGridViewContentAlignment.NotSet)
		parametros.tabelaPesquisa = "TBL_GRUPO_MAPA_ARMAMENTO"
		parametros.sqlPesquisa = "SELECT CD_CODIGO, DS_DESCRICAO FROM TBL_GRUPO_MAPA_ARMAMENTO "

		Dim pesquisa As New frmPesquisaPadraoPraticagem(parametros, 0)
		pesquisa.ShowDialog()
		' A form shown with ShowDialog is not disposed when it closes, so it is released here.
		pesquisa.Dispose()
	End Function
End Class
