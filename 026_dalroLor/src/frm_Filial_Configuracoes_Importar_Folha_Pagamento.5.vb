' Checks and looks up the code fields on the branch payroll-import configuration form: payment
' method, credit and debit ledger accounts, accounting history, cost center and management
' account. Each field has focus handlers, and most also have a key filter, a search key and a
' Validating handler. Every Validating handler runs the same steps: skip when the text equals
' txt_DescCampo, run a SELECT on the shared CnBanco connection through Abrir_RecordSet, then fill
' the matching label or set an ErrorProvider message with e.Cancel = True so focus stays in the
' field. Before calling Centra_Pesquisa, the button handlers write a caller tag into the shared
' frm_Nome. Every handler except btn_Historico_Alteracoes_Click sends exceptions to Trata_Erros
' with the current method name.
Imports ADODB

Partial Public Class frm_Filial_Configuracoes_Importar_Folha_Pagamento
	Inherits System.Windows.Forms.Form

	#Region "Variaveis"
	#End Region

	#Region "TextBox"

	''' <summary>
	''' Pressing the Cd_Campo_Pesq key does the same as clicking the search button. The KeyEventArgs
	''' is passed as the button's EventArgs, which is allowed because it is a subclass.
	''' </summary>
	Private Sub txt_FrPagto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
		Try
			If e.KeyCode = Cd_Campo_Pesq Then
				Me.btn_FrPagto_Click(sender, e)
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbNewLine &
			 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
			 Me.Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' This is the only lookup that rejects empty text, but neither the empty case nor the
	''' non-numeric case sets e.Cancel. Those cases show the "required" message and clear the label,
	''' yet still let focus leave the field.
	''' </summary>
	Private Sub txt_FrPagto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
		Try
			Dim vSQL As String
			If txt_FrPagto.Text = "" Then
				Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
				lbl_FrPagto.Text = ""
				Exit Sub
			End If
			' When the text equals txt_DescCampo, the whole lookup is skipped, and the label and
			' error icon keep their previous state.
			If txt_FrPagto.Text <> txt_DescCampo Then
				If IsNumeric(txt_FrPagto.Text) Then
					' The status text is set and DoEvents is called before the query so the
					' message is painted while the database call blocks the UI thread.
					frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
					Application.DoEvents()
					Dim rsSel As New Recordset
					rsSel.ActiveConnection = CnBanco
					' A client-side cursor makes ADO fill RecordCount with the real row count. The
					' checks below rely on that count to tell "no match" from "found".
					rsSel.CursorLocation = CursorLocationEnum.adUseClient
					' The branch filter changes only how the SQL is built. Whichever query is
					' chosen, it must return a DS_FORMA_PAGAMENTO column, because the Else branch
					' below reads that field. CInt throws on a numeric value outside the Integer
					' range, and the Catch block then handles it.
					If validarFiliaisCarteiraPagamento Then
						vSQL = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False)
					Else
						' Without branch validation, a code counts as valid only if its row is
						' active (X_ATIVO = 1). For example, typing 7 builds "... WHERE
						' CD_FORMA_PAGAMENTO = 7 AND X_ATIVO = 1".
						vSQL = "SELECT DS_FORMA_PAGAMENTO " &
						"FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " &
						"WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND X_ATIVO = 1"
					End If
					Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsSel, vSQL)
					vSQL = String.Empty
					' With no matching row, e.Cancel keeps focus in the textbox until the user
					' enters a valid code or restores the txt_DescCampo text.
					If rsSel.RecordCount = 0 Then
						Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
						e.Cancel = True
					Else
						' If the column is DBNull, assigning it to Text throws an exception, and
						' the Catch block reports it after the recordset was opened but before it
						' is closed.
						lbl_FrPagto.Text = rsSel.Fields("DS_FORMA_PAGAMENTO").Value
						' Passing an empty message clears any earlier error icon on the field.
						Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
					End If
					Call rsSel.Close()
					rsSel = Nothing
				Else
					lbl_FrPagto.Text = ""
					Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
					Exit Sub
				End If
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbNewLine &
			 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
			 Me.Name, Nothing)
		End Try
	End Sub

	Private Sub txt_Conta_Credito_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Conta_Credito.GotFocus
		Call ComFocus(Me, txt_Conta_Credito, "Código da Conta Contábil para Crédito.", 1)
	End Sub

	Private Sub txt_Conta_Credito_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Conta_Credito.LostFocus
		Call SemFocus(Me, txt_Conta_Credito, 1)
	End Sub

	Private Sub txt_Conta_Credito_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Credito.KeyDown
		Try
			If e.KeyCode = Cd_Campo_Pesq Then
				Me.btn_Conta_Credito_Click(sender, e)
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbNewLine &
			 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
			 Me.Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Each typed character is replaced by the character whose code Numeros returns for the
	''' original key code.
	''' </summary>
	Private Sub txt_Conta_Credito_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Credito.KeyPress
		e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub

	''' <summary>
	''' The credit account is optional: empty or non-numeric text clears the label and the error and
	''' is accepted without a lookup.
	''' </summary>
	Private Sub txt_Conta_Credito_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Credito.Validating
		Try
			Dim vSQL As String
			If txt_Conta_Credito.Text <> txt_DescCampo Then
				If IsNumeric(txt_Conta_Credito.Text) Then
					frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Crédito."
					Application.DoEvents()
					Dim rsSel As New ADODB.Recordset
					' rsPes is a second reference to the same Recordset as rsSel. Abrir_RecordSet
					' opens it through rsSel, and the rest of the method reads it through rsPes.
					Dim rsPes As ADODB.Recordset = rsSel
					rsPes.ActiveConnection = CnBanco
					rsPes.CursorLocation = ADODB.CursorLocationEnum.adUseClient
					' A credit account must belong to the current company (Codigo_Empresa) and
					' have X_TIPO = 0. A code that exists only under another company is therefore
					' rejected.
					vSQL = "SELECT DS_CONTA " &
					"FROM DBO.TBL_CONTABIL_PLANO_CONTAS " &
					"WHERE CD_CONTA = " & txt_Conta_Credito.Text & " AND " &
					"(CD_EMPRESA = " & Codigo_Empresa & ") AND " &
					"X_TIPO = 0"
					Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsSel, vSQL)
					vSQL = String.Empty
					If rsPes.RecordCount = 0 Then
						Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "Nenhuma Conta Contábil com este Código", ErrorIconAlignment.MiddleLeft)
						e.Cancel = True
					Else
						lbl_Conta_Credito.Text = rsPes.Fields("DS_CONTA").Value
						Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "", ErrorIconAlignment.MiddleLeft)
					End If
					' The recordset is closed only on the success path. An exception after
					' Abrir_RecordSet goes to the Catch block without closing it.
					Call rsPes.Close()
					rsSel = Nothing
					rsPes = Nothing
				Else
					lbl_Conta_Credito.Text = ""
					Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Credito, "", ErrorIconAlignment.MiddleLeft)
					Exit Sub
				End If
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbNewLine &
			 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
			 Me.Name, Nothing)
		End Try
	End Sub

	Private Sub txt_Conta_Debito_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Conta_Debito.GotFocus
		Call ComFocus(Me, txt_Conta_Debito, "Código da Conta Contábil para Débito.", 1)
	End Sub

	Private Sub txt_Conta_Debito_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Conta_Debito.LostFocus
		Call SemFocus(Me, txt_Conta_Debito, 1)
	End Sub

	Private Sub txt_Conta_Debito_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Debito.KeyDown
		Try
			If e.KeyCode = Cd_Campo_Pesq Then
				Me.btn_Conta_Debito_Click(sender, e)
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbNewLine &
			 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
			 Me.Name, Nothing)
		End Try
	End Sub

	Private Sub txt_Conta_Debito_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Debito.KeyPress
		e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub

	''' <summary>
	''' This follows the credit-account lookup step for step, with its own status message, label and
	''' error text. Empty or non-numeric input clears the label and the error without a lookup.
	''' </summary>
	Private Sub txt_Conta_Debito_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Debito.Validating
		Try
			Dim vSQL As String
			If txt_Conta_Debito.Text <> txt_DescCampo Then
				If IsNumeric(txt_Conta_Debito.Text) Then
					frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Débito."
					Application.DoEvents()
					Dim rsSel As New ADODB.Recordset
					Dim rsPes As ADODB.Recordset = rsSel
					rsPes.ActiveConnection = CnBanco
					rsPes.CursorLocation = ADODB.CursorLocationEnum.adUseClient
					' The same company and X_TIPO = 0 filters apply to the debit account, so
					' either account field accepts the same set of codes.
					vSQL = "SELECT DS_CONTA " &
					"FROM DBO.TBL_CONTABIL_PLANO_CONTAS " &
					"WHERE CD_CONTA = " & txt_Conta_Debito.Text & " AND " &
					"(CD_EMPRESA = " & Codigo_Empresa & ") AND " &
					"X_TIPO = 0"
					Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsSel, vSQL)
					vSQL = String.Empty
					If rsPes.RecordCount = 0 Then
						Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "Nenhuma Conta Contábil com este Código", ErrorIconAlignment.MiddleLeft)
						e.Cancel = True
					Else
						lbl_Conta_Debito.Text = rsPes.Fields("DS_CONTA").Value
						Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "", ErrorIconAlignment.MiddleLeft)
					End If
					Call rsPes.Close()
					rsSel = Nothing
					rsPes = Nothing
				Else
					lbl_Conta_Debito.Text = ""
					Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Debito, "", ErrorIconAlignment.MiddleLeft)
					Exit Sub
				End If

			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbNewLine &
			 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
			 Me.Name, Nothing)
		End Try
	End Sub


	''' <summary>
	''' Here ComFocus receives 0 where the account fields pass 1, while SemFocus still receives 1.
	''' </summary>
	Private Sub txt_Historico_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Historico.GotFocus
		Call ComFocus(Me, txt_Historico, "Código do Histórico.", 0)
	End Sub

	Private Sub txt_Historico_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Historico.LostFocus
		Call SemFocus(Me, txt_Historico, 1)
	End Sub

	Private Sub txt_Historico_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Historico.KeyDown
		Try
			If e.KeyCode = Cd_Campo_Pesq Then
				Me.btn_Historico_Click(sender, e)
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbNewLine &
			 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
			 Me.Name, Nothing)
		End Try
	End Sub

	Private Sub txt_Historico_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico.KeyPress
		e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub

	''' <summary>
	''' The history code is checked only against active rows (X_ATIVO = 1) and is not filtered by
	''' company. Empty or non-numeric text is accepted and clears the label.
	''' </summary>
	Private Sub txt_Historico_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Historico.Validating
		Try
			Dim vSQL As String
			If txt_Historico.Text <> txt_DescCampo Then
				If IsNumeric(txt_Historico.Text) Then
					frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil."
					Application.DoEvents()
					Dim rsSel As New ADODB.Recordset
					Dim rsPes As ADODB.Recordset = rsSel
					rsPes.ActiveConnection = CnBanco
					rsPes.CursorLocation = ADODB.CursorLocationEnum.adUseClient
					' For example, code 12 builds "SELECT DS_HISTORICO ... WHERE CD_HISTORICO = 12
					' AND X_ATIVO = 1". A match fills lbl_Historico, and no match cancels
					' validation.
					vSQL = "SELECT DS_HISTORICO " &
					"FROM DBO.TBL_CONTABIL_HISTORICO " &
					"WHERE CD_HISTORICO = " & txt_Historico.Text & " AND X_ATIVO = 1"
					Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsSel, vSQL)
					vSQL = String.Empty
					If rsPes.RecordCount = 0 Then
						Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft)
						e.Cancel = True
					Else
						lbl_Historico.Text = rsPes.Fields("DS_HISTORICO").Value
						Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
					End If
					Call rsPes.Close()
					rsSel = Nothing
					rsPes = Nothing
				Else
					lbl_Historico.Text = ""
					Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
					Exit Sub
				End If
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbNewLine &
			 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
			 Me.Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Despite the txt_OBS name, these two handlers are attached to txt_Texto's focus events.
	''' </summary>
	Private Sub txt_OBS_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Texto.GotFocus
		Call ComFocus(Me, txt_Texto, "Texto Padrão.", 0)
	End Sub

	Private Sub txt_OBS_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Texto.LostFocus
		Call SemFocus(Me, txt_Texto, 1)
	End Sub

	Private Sub txt_Centro_Custo_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Centro_Custo.GotFocus
		Call ComFocus(Me, txt_Centro_Custo, "Código do Centro de Custos.", 0)
	End Sub

	Private Sub txt_Centro_Custo_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Centro_Custo.LostFocus
		Call SemFocus(Me, txt_Centro_Custo, 1)
	End Sub

	Private Sub txt_Centro_Custo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Centro_Custo.KeyPress
		e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub

	Private Sub txt_Centro_Custo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Centro_Custo.KeyDown
		Try
			If e.KeyCode = Cd_Campo_Pesq Then
				Me.btn_Centro_Custo_Click(sender, e)
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbNewLine &
			 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
			 Me.Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' The cost-center lookup reads SEL_CUSTOS_CENTRO_CUSTOS with no company or active filter, so
	''' any row with that code is accepted.
	''' </summary>
	Private Sub txt_Centro_Custo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Centro_Custo.Validating
		Try
			Dim vSQL As String
			If txt_Centro_Custo.Text <> txt_DescCampo Then
				If IsNumeric(txt_Centro_Custo.Text) Then
					frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
					Application.DoEvents()
					Dim rsSel As New ADODB.Recordset
					Dim rsPes As ADODB.Recordset = rsSel
					rsPes.ActiveConnection = CnBanco
					rsPes.CursorLocation = ADODB.CursorLocationEnum.adUseClient
					vSQL = "SELECT DS_CENTRO_CUSTO " &
					"FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS " &
					"WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo.Text
					Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsSel, vSQL)
					vSQL = String.Empty
					If rsPes.RecordCount = 0 Then
						Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
						e.Cancel = True
					Else
						lbl_Centro_Custo.Text = rsPes.Fields("DS_CENTRO_CUSTO").Value
						Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
					End If
					Call rsPes.Close()
					rsSel = Nothing
					rsPes = Nothing
				Else
					lbl_Centro_Custo.Text = ""
					Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
					Exit Sub
				End If
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbNewLine &
			 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
			 Me.Name, Nothing)
		End Try
	End Sub

	Private Sub txt_Conta_Gerencial_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Conta_Gerencial.GotFocus
		Call ComFocus(Me, txt_Conta_Gerencial, "Código da Conta Gerencial.", 1)
	End Sub

	Private Sub txt_Conta_Gerencial_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Conta_Gerencial.LostFocus
		Call SemFocus(Me, txt_Conta_Gerencial, 1)
	End Sub

	Private Sub txt_Conta_Gerencial_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Gerencial.KeyDown
		Try
			If e.KeyCode = Cd_Campo_Pesq Then
				Me.btn_Conta_Gerencial_Click(sender, e)
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbNewLine &
			 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
			 Me.Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' The Handles clause attaches this handler to both txt_Conta_Gerencial and txt_Conta_Credito.
	''' </summary>
	Private Sub txt_Conta_Gerencial_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Credito.KeyPress, txt_Conta_Gerencial.KeyPress
		e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub

	''' <summary>
	''' Unlike the other lookups, there is no Else for non-numeric text. Empty or non-numeric input
	''' leaves both the label and any earlier error icon unchanged.
	''' </summary>
	Private Sub txt_Conta_Gerencial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Gerencial.Validating
		Try
			Dim vSQL As String
			If txt_Conta_Gerencial.Text <> txt_DescCampo Then
				If IsNumeric(txt_Conta_Gerencial.Text) Then
					frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."
					Application.DoEvents()
					Dim rsSel As New ADODB.Recordset
					Dim rsPes As ADODB.Recordset = rsSel
					rsPes.ActiveConnection = CnBanco
					rsPes.CursorLocation = ADODB.CursorLocationEnum.adUseClient

					' The management account is matched by code and company only, with no X_TIPO
					' or active filter. For example, code 30 with company 2 gives "... WHERE
					' CD_CONTA_GERENCIAL = 30 AND CD_EMPRESA = 2".
					vSQL = "SELECT DS_CONTA_GERENCIAL FROM DBO.TBL_CONTABIL_PLANO_CONTAS_GERENCIAL" &
					 " WHERE CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial.Text & " AND" &
					 " CD_EMPRESA = " & Codigo_Empresa

					Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsSel, vSQL)
					vSQL = String.Empty
					If rsPes.RecordCount = 0 Then
						Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
						e.Cancel = True
					Else
						lbl_Conta_Gerencial.Text = rsPes.Fields("DS_CONTA_GERENCIAL").Value
						Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "", ErrorIconAlignment.MiddleLeft)
					End If
					Call rsPes.Close()
					rsSel = Nothing
					rsPes = Nothing
				End If
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbNewLine &
			 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
			 Me.Name, Nothing)
		End Try
	End Sub
	#End Region

	#Region "Botões"

	''' <summary>
	''' frm_Nome is a shared value set before the search form opens. The "_FrPagto" suffix separates
	''' this caller from this form's other searches.
	''' </summary>
	Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click
		Try
			frm_Nome = Me.Name & "_FrPagto"
			' The same generic search form frm_PesqPadrao is also used for history codes. The
			' second argument ("frm_Forma_Pagamento" here) is what differs between the two calls.
			Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbNewLine &
			 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
			 Me.Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' The credit and debit buttons open the same chart-of-accounts search. Only the frm_Nome
	''' suffix, "_Credito" or "_Debito", tells the two callers apart.
	''' </summary>
	Private Sub btn_Conta_Credito_Click(sender As Object, e As EventArgs) Handles btn_Conta_Credito.Click
		Try
			frm_Nome = Me.Name & "_Credito"
			Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
		Catch ex As Exception
			Call Trata_Erros(ex.Message &
				 vbNewLine &
				 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
				 Me.Name, Nothing)
		End Try
	End Sub

	Private Sub btn_Conta_Debito_Click(sender As Object, e As EventArgs) Handles btn_Conta_Debito.Click
		Try
			frm_Nome = Me.Name & "_Debito"
			Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
		Catch ex As Exception
			Call Trata_Erros(ex.Message &
				 vbNewLine &
				 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
				 Me.Name, Nothing)
		End Try
	End Sub


	''' <summary>
	''' This opens frm_PesqPadrao with "frm_Contabil_Historicos" and tags the caller with
	''' "_Historicos".
	''' </summary>
	Private Sub btn_Historico_Click(sender As Object, e As EventArgs) Handles btn_Historico.Click
		Try
			frm_Nome = Me.Name & "_Historicos"
			Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
		Catch ex As Exception
			Call Trata_Erros(ex.Message &
				 vbNewLine &
				 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
				 Me.Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' The cost-center and management-account buttons set frm_Nome to the bare form name with no
	''' suffix, while each opens its own search form.
	''' </summary>
	Private Sub btn_Centro_Custo_Click(sender As Object, e As EventArgs) Handles btn_Centro_Custo.Click
		Try
			frm_Nome = Me.Name
			Call Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
		Catch ex As Exception
			Call Trata_Erros(ex.Message &
				 vbNewLine &
				 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
				 Me.Name, Nothing)
		End Try
	End Sub

	Private Sub btn_Conta_Gerencial_Click(sender As Object, e As EventArgs) Handles btn_Conta_Gerencial.Click
		Try
			frm_Nome = Me.Name
			Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
		Catch ex As Exception
			Call Trata_Erros(ex.Message &
				 vbNewLine &
				 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
				 Me.Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' The change-log search opens only when lbl_Cod holds a numeric value; otherwise the click
	''' does nothing. This handler has no Try block, so its exceptions are not passed to
	''' Trata_Erros.
	''' </summary>
	Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
		If IsNumeric(lbl_Cod.Text) Then
			frm_Nome = Me.Name
			Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
		End If
	End Sub


	#End Region

End Class
