' Handles the field-level events of a form section where inspection, scraping, NDI and escareação
' data are typed in. Every box hands focus changes to Procedures.ComFocus/SemFocus and routes
' keystrokes through a Funcoes filter. Operator code boxes look up the typed code in
' DBO.TBL_ENTIDADES over the shared ConexaoBd.CnBanco connection and show the name in a label
' beside the box. A search key or button instead opens frm_PesqEntidades, after tagging the shared
' Variaveis.frm_Nome. Date and time boxes are checked by Funcoes.Format_Data/Format_Hora, and
' failures cancel validation. Feedback goes to frm_Principal's status bar and ErrorProvider.
Imports Mivorio.Empresarial.Entities
Imports ADODB
Imports System.ComponentModel


Partial Public Class frm_Ordem_Servico_Produtos_Dados_Adicionais
	Inherits System.Windows.Forms.Form

#Region "Lonas"
    ''' <summary>
    ''' The char returned by Funcoes.Letras, called with the typed key and False, replaces
    ''' e.KeyChar, so the helper decides what reaches the box. Only this keystroke handler is
    ''' attached to the Lonas box here.
    ''' </summary>
    Private Sub txt_Lonas_Inspecao_Inicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Lonas_Inspecao_Inicial.KeyPress
		e.KeyChar = Convert.ToChar(Funcoes.Letras(e.KeyChar, False))
    End Sub
#End Region

#Region "Sulco_Inspecao_Inicial"
	''' <summary>
	''' ComFocus receives the form, the box, a caption and a flag. Code and measure boxes in this
	''' file pass 1, while date, time and observation boxes pass 0.
	''' </summary>
	Private Sub txt_Sulco_Inspecao_Inicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Sulco_Inspecao_Inicial.GotFocus
		Procedures.ComFocus(Me, txt_Sulco_Inspecao_Inicial, "Sulco Inspeção Inicial.", 1)
	End Sub

	''' <summary>
	''' SemFocus is called with 1 for every box in this file, whatever flag the matching GotFocus
	''' passed.
	''' </summary>
	Private Sub txt_Sulco_Inspecao_Inicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Sulco_Inspecao_Inicial.LostFocus
		Procedures.SemFocus(Me, txt_Sulco_Inspecao_Inicial, 1)
	End Sub

	''' <summary>
	''' Same Letras filter with False as the Lonas box. Most other boxes here use Numeros or
	''' NumerosD instead.
	''' </summary>
	Private Sub txt_Sulco_Inspecao_Inicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Sulco_Inspecao_Inicial.KeyPress
		e.KeyChar = Convert.ToChar(Funcoes.Letras(e.KeyChar, False))
	End Sub
#End Region

#Region "Laudo_Inspecao_Inicial"
	''' <summary>
	''' Laudo box: caption passed to ComFocus with flag 1, like the other code and measure boxes.
	''' </summary>
	Private Sub txt_Laudo_Inspecao_Inicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Laudo_Inspecao_Inicial.GotFocus
		Procedures.ComFocus(Me, txt_Laudo_Inspecao_Inicial, "Laudo Inspeção Inicial.", 1)
	End Sub

	Private Sub txt_Laudo_Inspecao_Inicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Laudo_Inspecao_Inicial.LostFocus
		Procedures.SemFocus(Me, txt_Laudo_Inspecao_Inicial, 1)
	End Sub

	''' <summary>
	''' Third and last box in this file filtered through Funcoes.Letras.
	''' </summary>
	Private Sub txt_Laudo_Inspecao_Inicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Laudo_Inspecao_Inicial.KeyPress
		e.KeyChar = Convert.ToChar(Funcoes.Letras(e.KeyChar, False))
	End Sub
#End Region

#Region "Operador_Raspagem"

	''' <summary>
	''' The operator code boxes for Raspagem, NDI and Escareação share one pattern: numeric key
	''' filter, search shortcut, database lookup on Validating, and a search button.
	''' </summary>
	Private Sub txt_Operador_Raspagem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Operador_Raspagem.GotFocus
		Procedures.ComFocus(Me, txt_Operador_Raspagem, "Operador Raspagem.", 1)
	End Sub


	Private Sub txt_Operador_Raspagem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Operador_Raspagem.LostFocus
		Procedures.SemFocus(Me, txt_Operador_Raspagem, 1)
	End Sub

	''' <summary>
	''' Numeros receives the key as its integer char code (typing '7' passes 55), and its return
	''' value is converted back to a char that replaces the typed key.
	''' </summary>
	Private Sub txt_Operador_Raspagem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Operador_Raspagem.KeyPress
		e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub

	''' <summary>
	''' Pressing the key stored in Variaveis.Cd_Campo_Pesq runs the search button's handler
	''' directly. The KeyEventArgs can be passed as its EventArgs parameter because KeyEventArgs
	''' derives from EventArgs.
	''' </summary>
	Private Sub txt_Operador_Raspagem_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Operador_Raspagem.KeyDown
		Try
			If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Operador_Raspagem_Click(sender, e)

		Catch ex As Exception
			' The error message is sent with the current method name appended so the report
			' identifies the handler. The exception is not rethrown, so the key press simply ends.
			Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

		End Try
	End Sub

	''' <summary>
	''' Resolves the typed operator code to a name when focus tries to leave. A match fills
	''' lbl_Operador_Raspagem, no match flags the box and holds focus, and non-numeric text clears
	''' the label.
	''' </summary>
	Private Sub txt_Operador_Raspagem_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Operador_Raspagem.Validating
		Try
			Dim Mensagem As String
			Dim Myrst As ADODB.Recordset

			' When the box holds exactly Variaveis.txt_DescCampo, validation ends at once, and the
			' label and error icon keep whatever they showed before.
			If txt_Operador_Raspagem.Text = Variaveis.txt_DescCampo Then
				Exit Sub
			End If

			' Only numeric text is looked up. Anything else, including an empty box, goes to the
			' Else branch, which clears the label and error and lets focus leave.
			If IsNumeric(txt_Operador_Raspagem.Text) Then

				' The status text is set before DoEvents so the message is painted before the
				' query blocks the UI thread.
				frm_Principal.st_Status.Text = "Aguarde... Pesquisando Operador."
				Application.DoEvents()

				Myrst = New ADODB.Recordset
				With Myrst
					.ActiveConnection = ConexaoBd.CnBanco
					' A client-side cursor makes RecordCount report the real row count that the
					' test below depends on. A forward-only server cursor can report -1 instead.
					.CursorLocation = CursorLocationEnum.adUseClient 'local

					' CDec parses the text in the current culture, and the invariant culture
					' writes it back, so the SQL literal always uses a dot. Under a comma-decimal
					' culture "12,5" becomes 12.5, and "0042" becomes 42. X_FUNCIONARIO = 1 limits
					' matches to entity rows with that flag.
					Mensagem = "SELECT CD_ENTIDADE, DS_ENTIDADE" & _
							   " FROM DBO.TBL_ENTIDADES" & _
							   " WHERE CD_ENTIDADE = " & CDec(txt_Operador_Raspagem.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " AND" & _
								" X_FUNCIONARIO = 1"

					' Abrir_RecordSet receives the method and form names, 0, the recordset and the
					' SQL. The With block then reads RecordCount and fields from this same Myrst.
					Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Myrst, Mensagem)

					Mensagem = String.Empty

					' No matching row: the shared ErrorProvider flags the box, and e.Cancel = True
					' keeps focus there until a valid code or non-numeric text is entered.
					If .RecordCount = 0 Then
						Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Operador_Raspagem, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
						e.Cancel = True
					Else
						' CStr on the DS_ENTIDADE value fills the label. If that value were
						' DBNull, CStr would throw and control would jump to the Catch block with
						' e.Cancel still False. The empty message then clears any earlier error
						' icon.
						lbl_Operador_Raspagem.Text = CStr(.Fields("DS_ENTIDADE").Value)
						Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Operador_Raspagem, "", ErrorIconAlignment.MiddleLeft)
					End If

					' Close runs on both the found and not-found paths. An exception raised
					' earlier in the block skips straight to the Catch.
					.Close()

					Myrst = Nothing
				End With

			Else

				lbl_Operador_Raspagem.Text = ""

				Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Operador_Raspagem, "", ErrorIconAlignment.MiddleLeft)

			End If
		Catch ex As Exception
			Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

		End Try
	End Sub

	''' <summary>
	''' Stores Me.Name plus "_Operador_Raspagem" in the shared Variaveis.frm_Nome before the search
	''' opens. All three operator buttons make identical Centra_Pesquisa calls, so this suffix is
	''' the only value that differs between them.
	''' </summary>
	Private Sub btn_Operador_Raspagem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Operador_Raspagem.Click
		Try
			Variaveis.frm_Nome = Me.Name & "_Operador_Raspagem"

			' frm_PesqEntidades is opened through Centra_Pesquisa with "frm_Clientes" and two
			' False flags. The global above must already be set at this point.
			Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

		Catch ex As Exception
			Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

		End Try
	End Sub

#End Region

#Region "DtSaida_Raspagem"

	''' <summary>
	''' Date box: ComFocus gets flag 0 here, unlike the code boxes.
	''' </summary>
	Private Sub txt_DtSaida_Raspagem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtSaida_Raspagem.GotFocus
		Procedures.ComFocus(Me, txt_DtSaida_Raspagem, "Data de Saída.", 0)
	End Sub

	Private Sub txt_DtSaida_Raspagem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtSaida_Raspagem.LostFocus
		Procedures.SemFocus(Me, txt_DtSaida_Raspagem, 1)
	End Sub

	Private Sub txt_DtSaida_Raspagem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtSaida_Raspagem.KeyPress
		' Numeros, not Letras, is the key filter for date and time boxes.
		e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub

	''' <summary>
	''' Blank or whitespace-only text passes without a check and leaves the error icon untouched.
	''' Otherwise Format_Data receives the box and its text; False cancels the focus change and True
	''' clears the error icon.
	''' </summary>
	Private Sub txt_DtSaida_Raspagem_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtSaida_Raspagem.Validating
		Try

			If Trim(CStr(txt_DtSaida_Raspagem.Text)) <> "" Then
				If Not Funcoes.Format_Data(txt_DtSaida_Raspagem, CStr(txt_DtSaida_Raspagem.Text)) Then
					e.Cancel = True
				Else
					Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtSaida_Raspagem, "", ErrorIconAlignment.MiddleLeft)
				End If
			End If

		Catch ex As Exception
			Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

		End Try
	End Sub

#End Region

#Region "HrEntrada_Raspagem"


	''' <summary>
	''' Entry time box for Raspagem. Its focus and key handling match the date box.
	''' </summary>
	Private Sub txt_HrEntrada_Raspagem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrEntrada_Raspagem.GotFocus
		Procedures.ComFocus(Me, txt_HrEntrada_Raspagem, "Hora de Entrada.", 0)
	End Sub

	Private Sub txt_HrEntrada_Raspagem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrEntrada_Raspagem.LostFocus
		Procedures.SemFocus(Me, txt_HrEntrada_Raspagem, 1)
	End Sub

	Private Sub txt_HrEntrada_Raspagem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_HrEntrada_Raspagem.KeyPress
		e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub

	''' <summary>
	''' Blank text is accepted. A False from Format_Hora cancels the focus change. Unlike the date
	''' boxes, success makes no Provider_Erro call, so an icon set elsewhere on this box stays.
	''' </summary>
	Private Sub txt_HrEntrada_Raspagem_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_HrEntrada_Raspagem.Validating
		Try

			If Trim(CStr(txt_HrEntrada_Raspagem.Text)) <> "" Then
				If Not Funcoes.Format_Hora(txt_HrEntrada_Raspagem, CStr(txt_HrEntrada_Raspagem.Text)) Then
					e.Cancel = True
				End If
			End If

		Catch ex As Exception
			Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

		End Try
	End Sub

#End Region

#Region "HrSaida_Raspagem"


	Private Sub txt_HrSaida_Raspagem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrSaida_Raspagem.GotFocus
		Procedures.ComFocus(Me, txt_HrSaida_Raspagem, "Hora de Saida.", 0)
	End Sub

	Private Sub txt_HrSaida_Raspagem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrSaida_Raspagem.LostFocus
		Procedures.SemFocus(Me, txt_HrSaida_Raspagem, 1)
	End Sub

	Private Sub txt_HrSaida_Raspagem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_HrSaida_Raspagem.KeyPress
		e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub

	''' <summary>
	''' Exit time follows the same rule as entry time. No check compares the two times in this file.
	''' </summary>
	Private Sub txt_HrSaida_Raspagem_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_HrSaida_Raspagem.Validating
		Try

			If Trim(CStr(txt_HrSaida_Raspagem.Text)) <> "" Then
				If Not Funcoes.Format_Hora(txt_HrSaida_Raspagem, CStr(txt_HrSaida_Raspagem.Text)) Then
					e.Cancel = True
				End If
			End If

		Catch ex As Exception
			Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

		End Try
	End Sub

#End Region

#Region "Raio"

	''' <summary>
	''' Raio measure box: focus flag 1 and Numeros key filter, with no Validating handler attached
	''' in this file.
	''' </summary>
	Private Sub txt_NrRaio_Raspagem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrRaio_Raspagem.GotFocus
		Procedures.ComFocus(Me, txt_NrRaio_Raspagem, "Raio Raspagem.", 1)
	End Sub

	Private Sub txt_NrRaio_Raspagem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrRaio_Raspagem.LostFocus
		Procedures.SemFocus(Me, txt_NrRaio_Raspagem, 1)
	End Sub

	Private Sub txt_NrRaio_Raspagem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrRaio_Raspagem.KeyPress
		e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub

#End Region

#Region "Largura"

	''' <summary>
	''' Largura follows the same handling as Raio.
	''' </summary>
	Private Sub txt_NrLargura_Raspagem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrLargura_Raspagem.GotFocus
		Procedures.ComFocus(Me, txt_NrLargura_Raspagem, "Largura Raspagem.", 1)
	End Sub

	Private Sub txt_NrLargura_Raspagem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrLargura_Raspagem.LostFocus
		Procedures.SemFocus(Me, txt_NrLargura_Raspagem, 1)
	End Sub

	Private Sub txt_NrLargura_Raspagem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrLargura_Raspagem.KeyPress
		e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub


#End Region

#Region "Comprimento"

	Private Sub txt_NrComprimento_Raspagem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrComprimento_Raspagem.GotFocus
		Procedures.ComFocus(Me, txt_NrComprimento_Raspagem, "Comprimento Raspagem.", 1)
	End Sub

	Private Sub txt_NrComprimento_Raspagem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrComprimento_Raspagem.LostFocus
		Procedures.SemFocus(Me, txt_NrComprimento_Raspagem, 1)
	End Sub

	''' <summary>
	''' Unlike the other measure boxes, NumerosD also receives Me.ActiveControl.Text. KeyPress fires
	''' before the character is inserted, so that text does not yet include the new key.
	''' </summary>
	Private Sub txt_NrComprimento_Raspagem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrComprimento_Raspagem.KeyPress
		e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
	End Sub

#End Region

#Region "Operador_NDI"

	''' <summary>
	''' NDI operator box, handled exactly like the Raspagem operator box but writing to
	''' lbl_Operador_NDI.
	''' </summary>
	Private Sub txt_Operador_NDI_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Operador_NDI.GotFocus
		Procedures.ComFocus(Me, txt_Operador_NDI, "Código Operador NDI.", 1)
	End Sub


	Private Sub txt_Operador_NDI_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Operador_NDI.LostFocus
		Procedures.SemFocus(Me, txt_Operador_NDI, 1)
	End Sub

	Private Sub txt_Operador_NDI_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Operador_NDI.KeyPress
		e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub

	Private Sub txt_Operador_NDI_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Operador_NDI.KeyDown
		Try
			' The search shortcut leads to btn_Operador_NDI_Click, which tags the search with the
			' NDI suffix.
			If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Operador_NDI_Click(sender, e)

		Catch ex As Exception
			Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

		End Try
	End Sub

	''' <summary>
	''' Same lookup as the Raspagem operator: identical SQL and filter, with only the status text,
	''' box and label changed.
	''' </summary>
	Private Sub txt_Operador_NDI_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Operador_NDI.Validating
		Try
			Dim Mensagem As String
			Dim Myrst As ADODB.Recordset

			If txt_Operador_NDI.Text = Variaveis.txt_DescCampo Then
				Exit Sub
			End If

			If IsNumeric(txt_Operador_NDI.Text) Then

				' The status text is changed here before the query and not reset later in this
				' handler.
				frm_Principal.st_Status.Text = "Aguarde... Pesquisando NDI."
				Application.DoEvents()

				Myrst = New ADODB.Recordset
				With Myrst
					.ActiveConnection = ConexaoBd.CnBanco
					.CursorLocation = CursorLocationEnum.adUseClient 'local

					Mensagem = "SELECT CD_ENTIDADE, DS_ENTIDADE" & _
							   " FROM DBO.TBL_ENTIDADES" & _
							   " WHERE CD_ENTIDADE = " & CDec(txt_Operador_NDI.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " AND" & _
								" X_FUNCIONARIO = 1"

					Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Myrst, Mensagem)

					Mensagem = String.Empty

					' As in the Raspagem case, zero rows sets the error and cancels the focus
					' change.
					If .RecordCount = 0 Then
						Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Operador_NDI, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
						e.Cancel = True
					Else
						lbl_Operador_NDI.Text = CStr(.Fields("DS_ENTIDADE").Value)
						Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Operador_NDI, "", ErrorIconAlignment.MiddleLeft)
					End If

					.Close()

					' The reference is dropped inside the With block. The With keeps its own
					' reference until End With, so the remaining lines are unaffected.
					Myrst = Nothing
				End With

			Else

				lbl_Operador_NDI.Text = ""

				Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Operador_NDI, "", ErrorIconAlignment.MiddleLeft)

			End If
		Catch ex As Exception
			Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

		End Try
	End Sub

	''' <summary>
	''' The "_Operador_NDI" suffix in Variaveis.frm_Nome is the only difference from the other two
	''' operator search buttons.
	''' </summary>
	Private Sub btn_Operador_NDI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Operador_NDI.Click
		Try
			Variaveis.frm_Nome = Me.Name & "_Operador_NDI"

			Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

		Catch ex As Exception
			Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

		End Try
	End Sub

#End Region

#Region "DtSaida_NDI"

	Private Sub txt_DtSaida_NDI_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtSaida_NDI.GotFocus
		Procedures.ComFocus(Me, txt_DtSaida_NDI, "Data de Saída.", 0)
	End Sub

	Private Sub txt_DtSaida_NDI_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtSaida_NDI.LostFocus
		Procedures.SemFocus(Me, txt_DtSaida_NDI, 1)
	End Sub

	Private Sub txt_DtSaida_NDI_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtSaida_NDI.KeyPress
		e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub

	''' <summary>
	''' NDI date follows the same rules as the Raspagem date: blank is skipped, Format_Data failure
	''' cancels, and success clears the icon.
	''' </summary>
	Private Sub txt_DtSaida_NDI_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtSaida_NDI.Validating
		Try

			If Trim(CStr(txt_DtSaida_NDI.Text)) <> "" Then
				If Not Funcoes.Format_Data(txt_DtSaida_NDI, CStr(txt_DtSaida_NDI.Text)) Then
					e.Cancel = True
				Else
					Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtSaida_NDI, "", ErrorIconAlignment.MiddleLeft)
				End If
			End If

		Catch ex As Exception
			Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

		End Try
	End Sub

#End Region

#Region "HrEntrada_NDI"

	Private Sub txt_HrEntrada_NDI_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrEntrada_NDI.GotFocus
		Procedures.ComFocus(Me, txt_HrEntrada_NDI, "Hora de Entrada.", 0)
	End Sub

	Private Sub txt_HrEntrada_NDI_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrEntrada_NDI.LostFocus
		Procedures.SemFocus(Me, txt_HrEntrada_NDI, 1)
	End Sub

	Private Sub txt_HrEntrada_NDI_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_HrEntrada_NDI.KeyPress
		e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub

	''' <summary>
	''' NDI entry time: blank is skipped, and a Format_Hora failure cancels with no icon cleared on
	''' success.
	''' </summary>
	Private Sub txt_HrEntrada_NDI_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_HrEntrada_NDI.Validating
		Try

			If Trim(CStr(txt_HrEntrada_NDI.Text)) <> "" Then
				If Not Funcoes.Format_Hora(txt_HrEntrada_NDI, CStr(txt_HrEntrada_NDI.Text)) Then
					e.Cancel = True
				End If
			End If

		Catch ex As Exception
			Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

		End Try
	End Sub

#End Region

#Region "HrSaida_NDI"

	Private Sub txt_HrSaida_NDI_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrSaida_NDI.GotFocus
		Procedures.ComFocus(Me, txt_HrSaida_NDI, "Hora de Saida.", 0)
	End Sub

	Private Sub txt_HrSaida_NDI_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrSaida_NDI.LostFocus
		Procedures.SemFocus(Me, txt_HrSaida_NDI, 1)
	End Sub

	Private Sub txt_HrSaida_NDI_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_HrSaida_NDI.KeyPress
		e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub

	''' <summary>
	''' NDI exit time follows the same rules as NDI entry time.
	''' </summary>
	Private Sub txt_HrSaida_NDI_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_HrSaida_NDI.Validating
		Try

			If Trim(CStr(txt_HrSaida_NDI.Text)) <> "" Then
				If Not Funcoes.Format_Hora(txt_HrSaida_NDI, CStr(txt_HrSaida_NDI.Text)) Then
					e.Cancel = True
				End If
			End If

		Catch ex As Exception
			Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

		End Try
	End Sub

#End Region

#Region "Observações_NDI"

	''' <summary>
	''' Observation box: only focus handlers are attached in this file, with flag 0, so no key
	''' filter from this file alters its input.
	''' </summary>
	Private Sub txt_Obs_NDI_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Obs_NDI.GotFocus
		Procedures.ComFocus(Me, txt_Obs_NDI, "Observações.", 0)
	End Sub

	Private Sub txt_Obs_NDI_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Obs_NDI.LostFocus
		Procedures.SemFocus(Me, txt_Obs_NDI, 1)
	End Sub

#End Region

#Region "Operador_Escareacao"

	''' <summary>
	''' Escareação operator box repeats the Raspagem and NDI operator pattern, with caption flag 1
	''' and the Numeros key filter.
	''' </summary>
	Private Sub txt_Operador_Escareacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Operador_Escareacao.GotFocus
		Procedures.ComFocus(Me, txt_Operador_Escareacao, "Código Operador Escareação.", 1)
	End Sub


	Private Sub txt_Operador_Escareacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Operador_Escareacao.LostFocus
		Procedures.SemFocus(Me, txt_Operador_Escareacao, 1)
	End Sub

	Private Sub txt_Operador_Escareacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Operador_Escareacao.KeyPress
		e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub

	Private Sub txt_Operador_Escareacao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Operador_Escareacao.KeyDown
		Try
			' The search shortcut here opens the Escareação search via
			' btn_Operador_Escareacao_Click.
			If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Operador_Escareacao_Click(sender, e)

		Catch ex As Exception
			Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

		End Try
	End Sub

	''' <summary>
	''' Same entity lookup as the other two operators. The result or error goes to
	''' lbl_Operador_Escareacao and this box.
	''' </summary>
	Private Sub txt_Operador_Escareacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Operador_Escareacao.Validating
		Try
			Dim Mensagem As String
			Dim Myrst As ADODB.Recordset

			If txt_Operador_Escareacao.Text = Variaveis.txt_DescCampo Then
				Exit Sub
			End If

			If IsNumeric(txt_Operador_Escareacao.Text) Then

				' The status text names Escareação so the user can tell which lookup is running.
				frm_Principal.st_Status.Text = "Aguarde... Pesquisando Escareação."
				Application.DoEvents()

				Myrst = New ADODB.Recordset
				With Myrst
					.ActiveConnection = ConexaoBd.CnBanco
					.CursorLocation = CursorLocationEnum.adUseClient 'local

					Mensagem = "SELECT CD_ENTIDADE, DS_ENTIDADE" & _
							   " FROM DBO.TBL_ENTIDADES" & _
							   " WHERE CD_ENTIDADE = " & CDec(txt_Operador_Escareacao.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " AND" & _
								" X_FUNCIONARIO = 1"

					Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Myrst, Mensagem)

					Mensagem = String.Empty

					If .RecordCount = 0 Then
						' An unknown code keeps focus in this box with the "Nenhum Registro com
						' este Código" icon shown.
						Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Operador_Escareacao, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
						e.Cancel = True
					Else
						lbl_Operador_Escareacao.Text = CStr(.Fields("DS_ENTIDADE").Value)
						Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Operador_Escareacao, "", ErrorIconAlignment.MiddleLeft)
					End If

					.Close()

					Myrst = Nothing
				End With

			Else

				' Non-numeric or empty text clears the operator name label and the error, and does
				' not cancel.
				lbl_Operador_Escareacao.Text = ""

				Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Operador_Escareacao, "", ErrorIconAlignment.MiddleLeft)

			End If
		Catch ex As Exception
			Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

		End Try
	End Sub

	Private Sub btn_Operador_Escareacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Operador_Escareacao.Click
		Try
			' The "_Operador_Escareacao" suffix distinguishes this search from the Raspagem and
			' NDI ones, which call Centra_Pesquisa with the same arguments.
			Variaveis.frm_Nome = Me.Name & "_Operador_Escareacao"

			Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

		Catch ex As Exception
			Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

		End Try
	End Sub

#End Region

#Region "DtSaida_Escareacao"

	Private Sub txt_DtSaida_Escareacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtSaida_Escareacao.GotFocus
		Procedures.ComFocus(Me, txt_DtSaida_Escareacao, "Data de Saída.", 0)
	End Sub

	Private Sub txt_DtSaida_Escareacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtSaida_Escareacao.LostFocus
		Procedures.SemFocus(Me, txt_DtSaida_Escareacao, 1)
	End Sub

	Private Sub txt_DtSaida_Escareacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtSaida_Escareacao.KeyPress
		e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub

	''' <summary>
	''' Escareação date follows the same blank-skip, cancel-on-failure and clear-on-success rules as
	''' the other date boxes.
	''' </summary>
	Private Sub txt_DtSaida_Escareacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtSaida_Escareacao.Validating
		Try

			If Trim(CStr(txt_DtSaida_Escareacao.Text)) <> "" Then
				If Not Funcoes.Format_Data(txt_DtSaida_Escareacao, CStr(txt_DtSaida_Escareacao.Text)) Then
					e.Cancel = True
				Else
					Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtSaida_Escareacao, "", ErrorIconAlignment.MiddleLeft)
				End If
			End If

		Catch ex As Exception
			Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

		End Try
	End Sub

#End Region

#Region "HrEntrada_Escareacao"


	''' <summary>
	''' Escareação entry time box: ComFocus flag 0 and SemFocus flag 1, as for the other time boxes.
	''' </summary>
	Private Sub txt_HrEntrada_Escareacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrEntrada_Escareacao.GotFocus
		Procedures.ComFocus(Me, txt_HrEntrada_Escareacao, "Hora de Entrada.", 0)
	End Sub

	Private Sub txt_HrEntrada_Escareacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_HrEntrada_Escareacao.LostFocus
		Procedures.SemFocus(Me, txt_HrEntrada_Escareacao, 1)
	End Sub

	''' <summary>
	''' Numeros replaces each typed key with the char it returns, the same filter as the other time
	''' boxes.
	''' </summary>
	Private Sub txt_HrEntrada_Escareacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_HrEntrada_Escareacao.KeyPress
		e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub

#End Region

End Class
