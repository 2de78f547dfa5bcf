' Handles keyboard commands, startup, closing checks and input editing for the screen that lists a
' quote's installments. The toolbar buttons do not act directly: each sends its command key
' through SendKeys, so actions handled by the KeyDown dispatcher run through Novo, Gravar,
' Relatorio, Alterar, Excluir or Cancelar. Shown connects the two ADO recordsets to the shared
' connection, stores which form opened this one in frm_Chamou_Parcelas, and loads data.
' FormClosing later uses that stored caller to compare totals with the calling form. The value and
' due-date boxes format themselves on focus changes and report problems through the main form's
' ErrorProvider.
Partial Public Class frm_Orcamentos_Parcelas
	Inherits System.Windows.Forms.Form

	Private Sub frm_Orcamentos_Parcelas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Try
			' A command runs only when Shift is not held, because e.Shift = 0 matches False.
			' Handled is set to 0 (False), so the key is not marked as consumed.
			If e.KeyCode = Cd_Novo And e.Shift = 0 Then
				e.Handled = 0
				Call Novo(0)
				' Focus moves to the installment value box only if Novo left it enabled.
				If Me.txt_VlParcela.Enabled Then Me.txt_VlParcela.Focus()
			ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
				e.Handled = 0
				Call Gravar(0)
			ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
				e.Handled = 0
				Call Relatorio()
			ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
				e.Handled = 0
				Call Alterar()
			ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
				e.Handled = 0
				Call Excluir()
			ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
				e.Handled = 0
				' Focus is moved before Cancelar runs, so the box's enabled state at this moment
				' decides whether it gets focus.
				If Me.txt_VlParcela.Enabled Then Me.txt_VlParcela.Focus()
				Call Cancelar()
			ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
				e.Handled = 0
				Call Informacao_Tabelas(Me, sc_Ordens_Parcelas, sc_Banco)
			ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
				e.Handled = 0
				Me.Close()
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & sc_ & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
		End Try
	End Sub

	Private Sub frm_Orcamentos_Parcelas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
		Try
			Call Enter_Tab(Me, e)
		Catch ex As Exception
			Call Trata_Erros(ex.Message & sc_ & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
		End Try
	End Sub

	Private Sub frm_Orcamentos_Parcelas_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
		Dim ls_Pagamento As String
		Try
			Call Get_Permissao_Usuario(TbPermissoes, Me)
			Call Dicas_BarraMenu(Me, Me.Nav_Bar)
			Call Carrega_Imagens()
			Call Carrega_Configuracoes_Formulario(Me)
			Call Cria_TxtFoco(Me)
			' Both recordsets get the shared connection and client-side cursors here, before the
			' Novo, Localizar and loading calls below.
			TbOrcamentoParcelas.ActiveConnection = ConexaoBd.CnBanco
			TbOrcamentoParcelas.CursorLocation = ADODB.CursorLocationEnum.adUseClient
			TbOrcamento_Total.ActiveConnection = ConexaoBd.CnBanco
			TbOrcamento_Total.CursorLocation = ADODB.CursorLocationEnum.adUseClient
			' The caller name is copied before the shared frm_Chamou is cleared. This form keeps
			' its own copy for the Select below and for FormClosing, while the shared value does
			' not stay set.
			frm_Chamou_Parcelas = frm_Chamou
			frm_Chamou = String.Empty
			Call Novo(0)
			Call Alinha_Header()
			Select Case frm_Nome
				Case sc_Ordens_Parcelas
					' When the form is opened from the installment list with a positive searched
					' code, the record is located and setup stops here. That skips the header,
					' totals, minimum-value lookup and maximizing.
					If Codigo_Pesquisado > 0 Then
						Call Localizar()
						Exit Sub
					End If
			End Select
			Call Carrega_Dados_Cabecalho()
			Call Carrega_Totais_Parcelas()
			' ls_Pagamento starts as sc_, so if the caller is neither quote form the minimum-value
			' lookup below still gets a value.
			ls_Pagamento = sc_
			Select Case frm_Chamou_Parcelas
				Case sc_Orcamentos
					With frm_Orcamentos
						' A caller status of 2 sets Codigo_Pesquisado to 1 and locates the
						' records. In both cases the payment method text is taken from the caller.
						' A non-numeric status makes CDbl throw, and the Catch below handles it.
						If CDbl(.ed_Status.Text) = 2 Then
							Codigo_Pesquisado = 1
							Call Localizar()
						End If
						ls_Pagamento = .txt_FrPagto.Text
					End With
				Case sc_Orcamentos_Balcao
					With frm_Orcamentos_Balcao
						If CDbl(.ed_Status.Text) = 2 Then
							Codigo_Pesquisado = 1
							Call Localizar()
						End If
						ls_Pagamento = .txt_FrPagto.Text
					End With
			End Select
			frm_Principal.st_Status.Text = st_Pronto
			Application.DoEvents()
			' The minimum installment value is read from the payment table row whose filter is
			' built as sc_Id & sc_Igual & the caller's payment text.
			Me.Vl_Minimo_Parcela = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, sc_Vl_Minimo_Parcela, sc_Orcamentos_Pagamentos, sc_Id & sc_Igual & ls_Pagamento)
			Me.WindowState = FormWindowState.Maximized
		Catch ex As Exception
			Call Trata_Erros(ex.Message & sc_ & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
		End Try
	End Sub

	Private Sub frm_Orcamentos_Parcelas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Try

		Catch ex As Exception
			Call Trata_Erros(ex.Message & sc_ & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
		End Try
	End Sub

	Private Sub frm_Orcamentos_Parcelas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim bt_Resposta As MsgBoxResult
		Try
			' With no rows in the grid, the form closes without any checks.
			If Me.dgv_Detalhamento.RowCount <= 0 Then Exit Sub
			' Totals are compared only when Verifica_Parcelas accepts the payment method text.
			If Verifica_Parcelas(Me.ed_FrPagto.Text) Then
				' For the regular quote form, the check is skipped when its status is 2. Otherwise
				' this form's ed_VlTotal must equal the caller's ed_VlTotal. A mismatch shows a
				' critical message and cancels the close.
				If frm_Chamou_Parcelas <> sc_Orcamentos OrElse frm_Orcamentos.ed_Status.Text <> 2 Then
					Select Case frm_Chamou_Parcelas
						Case sc_Orcamentos
							If CDbl(Me.ed_VlTotal.Text) <> frm_Orcamentos.ed_VlTotal.Text() Then
								bt_Resposta = MsgBox(sc_Valor_Produtos_Diferente_Valor_Parcelas, MsgBoxStyle.Critical, My.Application.Info.Title)
								Me.st_Status.Text = st_Salvando_Registro
								Application.DoEvents()
								e.Cancel = True
								Exit Sub
							End If
					End Select
				End If
				' Runs the same check for the counter-sale form, but compares against its
				' ed_VlTotalNF field.
				If frm_Chamou_Parcelas <> sc_Orcamentos_Balcao OrElse frm_Orcamentos_Balcao.ed_Status.Text <> 2 Then
					Select Case frm_Chamou_Parcelas
						Case sc_Orcamentos_Balcao
							If CDbl(Me.ed_VlTotal.Text) <> frm_Orcamentos_Balcao.ed_VlTotalNF.Text() Then
								bt_Resposta = MsgBox(sc_Valor_Produtos_Diferente_Valor_Parcelas, MsgBoxStyle.Critical, My.Application.Info.Title)
								Me.st_Status.Text = st_Salvando_Registro
								Application.DoEvents()
								e.Cancel = True
								Exit Sub
							End If
					End Select
				End If
			End If

			' The save prompt appears only for users with alter permission and only while
			' btn_Editar is disabled.
			If TbPermissoes.Fields(sc_Alterar).Value = True Then
				If btn_Editar.Enabled = False Then
					' DefaultButton3 makes Cancel the default answer, so pressing Enter keeps the
					' form open.
					bt_Resposta = MsgBox(Me.Text & sc_Confirma_Salvamento, MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
					Select Case bt_Resposta
						Case MsgBoxResult.Cancel   ' "CANCELAR" foi clicado:
							e.Cancel = True
							Exit Sub
						Case MsgBoxResult.Yes  ' "SIM" foi clicado:
							Call Gravar(0)
						Case MsgBoxResult.No  ' "NÃO" foi clicado:
							frm_Principal.ErrorProvider.Clear()  'Limpa a Mensagem de erro
							' On No, the form disposes itself only when the MDI parent is closing.
							If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
					End Select
				End If
				' Verifica_ErrorProvider decides the final outcome, so any error still attached to
				' a control keeps the form open, even after Yes or No.
				e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & sc_ & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
		End Try
	End Sub

	Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
		Try
			' Each button sends its command key, wrapped in Abre_Chaves and Fecha_Chaves, so the
			' form's KeyDown handler processes it just like a keyboard shortcut.
			System.Windows.Forms.SendKeys.Send(Abre_Chaves & Busca_Descricao_Tecla(Cd_Novo) & Fecha_Chaves)
		Catch ex As Exception
			Call Trata_Erros(ex.Message & sc_ & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
		End Try
	End Sub

	Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
		Try
			System.Windows.Forms.SendKeys.Send(Abre_Chaves & Busca_Descricao_Tecla(Cd_Editar) & Fecha_Chaves)
		Catch ex As Exception
			Call Trata_Erros(ex.Message & sc_ & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
		End Try
	End Sub

	Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
		Try
			System.Windows.Forms.SendKeys.Send(Abre_Chaves & Busca_Descricao_Tecla(Cd_Excluir) & Fecha_Chaves)
		Catch ex As Exception
			Call Trata_Erros(ex.Message & sc_ & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
		End Try
	End Sub

	Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
		Try
			System.Windows.Forms.SendKeys.Send(Abre_Chaves & Busca_Descricao_Tecla(Cd_Imprimir) & Fecha_Chaves)
		Catch ex As Exception
			Call Trata_Erros(ex.Message & sc_ & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
		End Try
	End Sub

	Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
		Try
			System.Windows.Forms.SendKeys.Send(Abre_Chaves & Busca_Descricao_Tecla(Cd_Salvar) & Fecha_Chaves)
		Catch ex As Exception
			Call Trata_Erros(ex.Message & sc_ & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
		End Try
	End Sub

	Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
		Try
			System.Windows.Forms.SendKeys.Send(Abre_Chaves & Busca_Descricao_Tecla(Cd_Cancelar) & Fecha_Chaves)
		Catch ex As Exception
			Call Trata_Erros(ex.Message & sc_ & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
		End Try
	End Sub

	Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
		Try
			System.Windows.Forms.SendKeys.Send(Abre_Chaves & Busca_Descricao_Tecla(Cd_Ajuda) & Fecha_Chaves)
		Catch ex As Exception
			Call Trata_Erros(ex.Message & sc_ & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
		End Try
	End Sub

	Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
		Try
			System.Windows.Forms.SendKeys.Send(Abre_Chaves & Busca_Descricao_Tecla(Cd_InfoTab) & Fecha_Chaves)
		Catch ex As Exception
			Call Trata_Erros(ex.Message & sc_ & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
		End Try
	End Sub

	Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
		Try
			System.Windows.Forms.SendKeys.Send(Abre_Chaves & Busca_Descricao_Tecla(Cd_Sair) & Fecha_Chaves)
		Catch ex As Exception
			Call Trata_Erros(ex.Message & sc_ & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
		End Try
	End Sub

	Private Sub txt_VlParcela_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlParcela.GotFocus
		Try
			' On entering the box, ComFocus is applied with the currency format.
			Call ComFocus(Me, Me.txt_VlParcela, sc_Formato_Valor, 0)
		Catch ex As Exception
			Call Trata_Erros(ex.Message & sc_ & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
		End Try
	End Sub

	Private Sub txt_VlParcela_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlParcela.KeyPress
		' Each typed character is passed to NumerosD together with the active control's current
		' text, and the returned code replaces the key. Exceptions here are not caught locally.
		e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
	End Sub

	Private Sub txt_VlParcela_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlParcela.LostFocus
		Try
			Call SemFocus(Me, Me.txt_VlParcela, 1)
		Catch ex As Exception
			Call Trata_Erros(ex.Message & sc_ & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
		End Try
	End Sub

	Private Sub txt_VlParcela_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlParcela.Validating
		Try
			' Validation is skipped while the box holds txt_DescCampo. Otherwise the fields are
			' formatted, and the error is cleared only for a positive value. Zero or a negative
			' value leaves any existing error in place.
			If Me.txt_VlParcela.Text = txt_DescCampo Then Exit Sub
			Call Formata_Campos()
			If CDbl(Me.txt_VlParcela.Text()) > 0 Then Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_VlParcela, "")
		Catch ex As Exception
			Call Trata_Erros(ex.Message & sc_ & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
		End Try
	End Sub

	Private Sub txt_DtVencimento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtVencimento.GotFocus
		Call ComFocus(Me, Me.txt_DtVencimento, sc_Formato_Data, 0)
	End Sub

	Private Sub txt_DtVencimento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtVencimento.LostFocus
		Call SemFocus(Me, Me.txt_DtVencimento, 1)
	End Sub

	Private Sub txt_DtVencimento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_DtVencimento.KeyDown
		' Pressing Enter (code 13) on the due date stops if a non-empty date fails Format_Data. An
		' empty date goes straight to the save prompt, whose default answer is No.
		If e.KeyCode = 13 Then   'ENTER
			If Trim(Me.txt_DtVencimento.Text) <> "" Then
				If Format_Data(Me.txt_DtVencimento, Me.txt_DtVencimento.Text) = False Then Exit Sub
			End If
			If MsgBox(sc_Confirma_Gravacao, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbYes Then Call Gravar(0)
		End If
	End Sub

	Private Sub txt_DtVencimento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtVencimento.KeyPress
		' Characters typed into the due date are filtered through Numeros, and the returned code
		' replaces the key.
		e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub

	Private Sub txt_DtVencimento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtVencimento.Validating
		Try
			' An empty date gets an error mark but does not cancel validation, so focus can still
			' leave. Text made only of spaces skips both checks, because Trim reduces it to "".
			If Me.txt_DtVencimento.Text = "" Then
				Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtVencimento, Format_Msg_Erro)
				Exit Sub
			End If
			If Trim(Me.txt_DtVencimento.Text) <> "" Then
				If Format_Data(Me.txt_DtVencimento, Me.txt_DtVencimento.Text) = False Then
					' A non-empty date that fails Format_Data cancels validation, which keeps
					' focus in the box.
					e.Cancel = 1
					Exit Sub
				End If
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & sc_ & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
		End Try
	End Sub

End Class
