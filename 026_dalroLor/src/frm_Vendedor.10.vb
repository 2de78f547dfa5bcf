' Drives the input fields and buttons of a vendor form: each field shows a hint through ComFocus
' on entry, filters keystrokes through Letras, Numeros or NumerosD, and calls SemFocus on exit.
' Code fields are checked in Validating by querying CnBanco through an ADODB recordset, and either
' fill a description label or attach an error to frm_Principal.ErrorProvider and cancel leaving
' the field. The search-code field loads a vendor through Localizar, or resets the form with
' Novo(0) when no vendor matches. Buttons open related forms only after lbl_Cod holds a numeric
' code, and set shared variables such as frm_Nome or frm_Chamou to this form's name just before
' opening them.
Imports System.Reflection
Imports ADODB
Imports System.ComponentModel

Partial Public Class frm_Vendedor
	Inherits System.Windows.Forms.Form

#Region "Procedimentos"

	Private Sub txt_Letra_LostFocus(sender As Object, e As EventArgs) Handles txt_Letra.LostFocus
		Try
			SemFocus(Me, txt_Letra, 1)
		Catch ex As Exception
			' The message sent to Trata_Erros carries the handler's own name, read by reflection,
			' so one error line serves every handler and each report still names its source.
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub txt_Origem_Validating(sender As Object, e As CancelEventArgs) Handles txt_Origem.Validating
		Try

			' When the box holds the same text as txt_DescCampo, no lookup runs and the label and
			' error icon stay as they were.
			If txt_Origem.Text = txt_DescCampo Then Exit Sub
			If IsNumeric(txt_Origem.Text) Then

				' The status text is set and DoEvents is called before the query so the status bar
				' repaints; the query then blocks the UI thread until it returns.
				frm_Principal.st_Status.Text = "Aguarde... Pesquisando Origem."
				Application.DoEvents()

				Dim Rst As New ADODB.Recordset
				Dim Sql As String

				With Rst
					.ActiveConnection = CnBanco
					' A client-side cursor is needed for RecordCount below to give the real row
					' count; a plain server-side cursor can report -1, which would fall into the
					' Else branch and read a field from an empty recordset.
					.CursorLocation = CursorLocationEnum.adUseClient

					' The typed code goes straight into the SQL text, so the IsNumeric check above
					' is what keeps it a number; for input 12 the clause reads WHERE CD_ORIGEM =
					' 12.
					Sql = "SELECT CD_ORIGEM, DS_ORIGEM " & _
						  "FROM DBO.TBL_ENTIDADES_ORIGENS " & _
						  "WHERE CD_ORIGEM = " & txt_Origem.Text

					Call Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)

					Sql = String.Empty

					If .RecordCount = 0 Then
						Provider_Erro(frm_Principal.ErrorProvider, txt_Origem, "Nenhuma Origem com este Código.", ErrorIconAlignment.MiddleLeft)
						' Cancelling Validating keeps focus in this box until a known origin code
						' is typed or the box is emptied.
						e.Cancel = True
					Else
						lbl_Origem.Text = .Fields("DS_ORIGEM").Value
						' An empty message clears any error icon left by an earlier failed lookup.
						Provider_Erro(frm_Principal.ErrorProvider, txt_Origem, "", ErrorIconAlignment.MiddleLeft)
					End If

					.Close()
					' Closing and then dropping the recordset frees it here rather than leaving it
					' open until garbage collection.
					Rst = Nothing

				End With

			Else
				' A non-numeric or empty entry is accepted without a query: the description is
				' cleared and no error is shown, so the origin stays optional.
				lbl_Origem.Text = ""
				Provider_Erro(frm_Principal.ErrorProvider, txt_Origem, "", ErrorIconAlignment.MiddleLeft)
			End If

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub txt_RG_GotFocus(sender As Object, e As EventArgs) Handles txt_RG.GotFocus
		Try
			ComFocus(Me, txt_RG, "Número do Documento de Identidade - RG.", 0)

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub txt_RG_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_RG.KeyPress
		' Letras returns the character that is actually typed; the False argument is passed as it
		' stands and its meaning is set inside Letras.
		e.KeyChar = Letras(e.KeyChar, False)
	End Sub

	Private Sub txt_RG_LostFocus(sender As Object, e As EventArgs) Handles txt_RG.LostFocus
		Try
			SemFocus(Me, txt_RG, 1)
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
		Try
			ComFocus(Me, txt_Filial, "Código da Filial.", 1)
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
		Try
			SemFocus(Me, txt_Filial, 1)
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
		' The key is turned into its character code (for example '5' becomes 53), passed to
		' Numeros, and whatever code Numeros returns is turned back into the character the box
		' receives.
		e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub

	Private Sub txt_Filial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Filial.Validating
		Try

			' The branch code is required: an empty box gets an error icon, but Cancel stays
			' unset, so focus can still leave and the icon only marks the field.
			If txt_Filial.Text = "" Then
				Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
				Exit Sub
			End If

			If txt_Filial.Text = txt_DescCampo Then Exit Sub
			If IsNumeric(txt_Filial.Text) Then

				frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
				Application.DoEvents()

				Dim Rst As New ADODB.Recordset
				Dim Sql As String

				With Rst
					.ActiveConnection = CnBanco
					.CursorLocation = CursorLocationEnum.adUseClient

					' The lookup is limited to branches of the company held in Codigo_Empresa; for
					' branch 4 and company 1 the clause reads WHERE CD_FILIAL = 4 AND CD_EMPRESA =
					' 1.
					Sql = "SELECT DS_FILIAL " & _
						  "FROM DBO.TBL_EMPRESAS_FILIAIS " & _
						  "WHERE CD_FILIAL = " & txt_Filial.Text & _
						  " AND CD_EMPRESA = " & Codigo_Empresa

					Call Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)

					Sql = String.Empty

					If .RecordCount = 0 Then
						Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
						e.Cancel = True
					Else
						lbl_Filial.Text = .Fields("DS_FILIAL").Value
						Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
					End If

					.Close()
					Rst = Nothing

				End With

			Else
				' Unlike the origin field, non-numeric text here clears the description and also
				' shows the required-field error, again without cancelling.
				lbl_Filial.Text = ""
				Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
			End If
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown
		Try
			' Pressing the key held in Cd_Campo_Pesq runs the branch search button's handler
			' directly, passing the KeyEventArgs as its EventArgs.
			If e.KeyCode = Cd_Campo_Pesq Then
				btn_Filial_Click(sender, e)
			End If
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
		Try
			' frm_Nome is shared state, so it is set to this form's name immediately before the
			' branch search form is opened.
			frm_Nome = Me.Name
			Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub txt_PrProdutos_GotFocus(sender As Object, e As EventArgs) Handles txt_PrProdutos.GotFocus
		Try
			ComFocus(Me, txt_PrProdutos, "Percentual de Comissão sobre Produtos.", 0)
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub txt_PrProdutos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrProdutos.KeyPress
		' NumerosD also receives the current text of the focused box, the one taking this
		' keystroke, so its result can depend on what has already been typed.
		e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
	End Sub

	Private Sub txt_PrProdutos_LostFocus(sender As Object, e As EventArgs) Handles txt_PrProdutos.LostFocus
		Try
			SemFocus(Me, txt_PrProdutos, 1)
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub txt_PrProdutos_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrProdutos.Validating
		Try
			If txt_PrProdutos.Text = txt_DescCampo Then Exit Sub

			' The percentage fields share this Validating pattern: skip when the text equals
			' txt_DescCampo, otherwise run Formata_Campos; no Cancel is set, so these fields never
			' hold focus.
			Formata_Campos()

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub txt_PrServicos_GotFocus(sender As Object, e As EventArgs) Handles txt_PrServicos.GotFocus
		ComFocus(Me, txt_PrServicos, "Percentual de Comissão sobre Serviços.", 0)
	End Sub

	Private Sub txt_PrServicos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrServicos.KeyPress
		e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
	End Sub

	Private Sub txt_PrServicos_LostFocus(sender As Object, e As EventArgs) Handles txt_PrServicos.LostFocus
		SemFocus(Me, txt_PrServicos, 1)
	End Sub

	Private Sub txt_PrServicos_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrServicos.Validating
		Try
			If txt_PrServicos.Text = txt_DescCampo Then Exit Sub

			Formata_Campos()

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub txt_PrRecebimento_Comissao_GotFocus(sender As Object, e As EventArgs) Handles txt_PrRecebimento_Comissao.GotFocus
		ComFocus(Me, txt_PrRecebimento_Comissao, "Percentual de Recebimento de Comissão por Indicação.", 0)
	End Sub

	Private Sub txt_PrRecebimento_Comissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrRecebimento_Comissao.KeyPress
		e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
	End Sub

	Private Sub txt_PrRecebimento_Comissao_LostFocus(sender As Object, e As EventArgs) Handles txt_PrRecebimento_Comissao.LostFocus
		SemFocus(Me, txt_PrRecebimento_Comissao, 1)
	End Sub

	Private Sub txt_PrRecebimento_Comissao_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrRecebimento_Comissao.Validating
		Try
			If txt_PrRecebimento_Comissao.Text = txt_DescCampo Then Exit Sub

			Formata_Campos()

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub btn_Importar_Doc_Click(sender As Object, e As EventArgs) Handles btn_Importar_Doc.Click
		' Without a numeric vendor code in lbl_Cod, nothing is opened, so the related form only
		' opens for a loaded vendor.
		If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

		' This button sets frm_Chamou rather than frm_Nome before opening its form.
		frm_Chamou = Me.Name
		Centra_Pesquisa_Sem_Maximizar(frm_Importar_Arquivos)
	End Sub

	Private Sub btn_Agrupamento_Comissoes_Click(sender As Object, e As EventArgs) Handles btn_Agrupamento_Comissoes.Click

		If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

		' This opens the commission form without setting frm_Nome or frm_Chamou first.
		Centra_Detalhamento(frm_Vendedor_Comissao, 0)

	End Sub

	Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
		Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
	End Sub

	Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
		e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub

	Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
		Call SemFocus(Me, txt_Codigo, 1)
	End Sub

	Private Sub txt_Codigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating
		Try

			If txt_Codigo.Text = txt_DescCampo Then Exit Sub
			If IsNumeric(txt_Codigo.Text) Then

				Dim Rst As New ADODB.Recordset

				frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
				Application.DoEvents()

				Dim Sql As String
				With Rst

					.ActiveConnection = CnBanco
					.CursorLocation = CursorLocationEnum.adUseClient

					' Only entities flagged with X_VENDEDOR = 1 match, so a valid code belonging
					' to a non-vendor entity is treated as not found.
					Sql = "SELECT CD_ENTIDADE " & _
						"FROM DBO.TBL_ENTIDADES " & _
						"WHERE (CD_ENTIDADE = " & txt_Codigo.Text & ")" & _
						" AND (X_VENDEDOR = 1)"

					Call Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)

					Sql = String.Empty

					If .RecordCount > 0 Then
						' Codigo_Pesquisado is assigned before Localizar runs, so the found code
						' is already stored when Localizar starts.
						Codigo_Pesquisado = .Fields("CD_ENTIDADE").Value
						Localizar()
					Else
						' The message states that this box is for searching only; after it, focus
						' returns to the box if enabled, the text is cleared and Novo(0) is
						' called, and Cancel is not set.
						MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", vbExclamation, My.Application.Info.Title)
						If txt_Codigo.Enabled Then txt_Codigo.Focus()

						txt_Codigo.Text = ""
						Novo(0)

					End If

					.Close()
					Rst = Nothing

				End With

			End If

			' The status returns to ready for numeric and non-numeric input alike, but not when
			' the early exit above is taken or an exception is caught.
			frm_Principal.st_Status.Text = "Pronto."

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub btn_ClassificarEntidade_Click(sender As Object, e As EventArgs) Handles btn_ClassificarEntidade.Click
		If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

		frm_Nome = Me.Name
		Centra_Pesquisa_Sem_Maximizar(frm_Classificar_Entidades)
	End Sub

	Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
		If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

		frm_Nome = Me.Name
		Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
	End Sub

	Private Sub txt_Filiais_Acesso_GotFocus(sender As Object, e As EventArgs) Handles txt_Filiais_Acesso.GotFocus
		Call ComFocus(Me, txt_Filiais_Acesso, "Filiais que o Vendedor possui Acesso.", 0)
	End Sub

	Private Sub txt_Filiais_Acesso_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filiais_Acesso.KeyPress
		' A semicolon is left unchanged so several branch codes can be typed, for example 1;3;7;
		' every other key goes through Numeros.
		If e.KeyChar = ";" Then
		Else
			e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
		End If
	End Sub

	Private Sub txt_Filiais_Acesso_LostFocus(sender As Object, e As EventArgs) Handles txt_Filiais_Acesso.LostFocus
		Call SemFocus(Me, txt_Filiais_Acesso, 1)
	End Sub

	Private Sub txt_PrMaximo_Desconto_APrazo_GotFocus(sender As Object, e As EventArgs) Handles txt_PrMaximo_Desconto_APrazo.GotFocus
		Call ComFocus(Me, txt_PrMaximo_Desconto_APrazo, "Percentual Máximo Desconto à Prazo.", 0)
	End Sub

	Private Sub txt_PrMaximo_Desconto_APrazo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrMaximo_Desconto_APrazo.KeyPress
		e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
	End Sub

	Private Sub txt_PrMaximo_Desconto_APrazo_LostFocus(sender As Object, e As EventArgs) Handles txt_PrMaximo_Desconto_APrazo.LostFocus
		Call SemFocus(Me, txt_PrMaximo_Desconto_APrazo, 1)
	End Sub

	Private Sub txt_PrMaximo_Desconto_APrazo_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrMaximo_Desconto_APrazo.Validating
		Try
			If txt_PrMaximo_Desconto_APrazo.Text = txt_DescCampo Then Exit Sub

			Formata_Campos()

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub txt_PrMaximo_Desconto_AVista_GotFocus(sender As Object, e As EventArgs) Handles txt_PrMaximo_Desconto_AVista.GotFocus
		Call ComFocus(Me, txt_PrMaximo_Desconto_AVista, "Percentual Máximo Desconto à Vista.", 0)
	End Sub

	Private Sub txt_PrMaximo_Desconto_AVista_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrMaximo_Desconto_AVista.KeyPress
		e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
	End Sub

	Private Sub txt_PrMaximo_Desconto_AVista_LostFocus(sender As Object, e As EventArgs) Handles txt_PrMaximo_Desconto_AVista.LostFocus
		Call SemFocus(Me, txt_PrMaximo_Desconto_AVista, 1)
	End Sub

	Private Sub txt_PrMaximo_Desconto_AVista_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrMaximo_Desconto_AVista.Validating
		Try
			If txt_PrMaximo_Desconto_AVista.Text = txt_DescCampo Then Exit Sub

			Formata_Campos()

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try
	End Sub

#End Region

	Private Sub btn_CarteirasAutorizadas_Click(sender As Object, e As EventArgs) Handles btn_CarteirasAutorizadas.Click
		If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

		frm_Nome = Me.Name
		' Detail forms opened from here get 1 as the second Centra_Detalhamento argument, while
		' the commission grouping button passes 0.
		Centra_Detalhamento(frm_Entidades_Carteiras_Autorizada, 1)
	End Sub

	Private Sub btn_FormasPagamentoAutorizadas_Click(sender As Object, e As EventArgs) Handles btn_FormasPagamentoAutorizadas.Click
		If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

		frm_Nome = Me.Name
		Centra_Detalhamento(frm_Entidades_Forma_Pagamento_Autorizada, 1)
	End Sub

	''' <summary>
	''' This handler has no Handles clause, so it runs only if wired up elsewhere.
	''' </summary>
	Private Sub btn_Metas_Click(sender As Object, e As EventArgs)
		If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

		frm_Nome = Me.Name
		Centra_Detalhamento(frm_Entidades_Metas, 1)
	End Sub

	Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
		Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
	End Sub

	Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
		Call SemFocus(Me, txt_OBS, 1)
	End Sub

	Private Sub btn_Centro_Custos_Pedidos_Click(sender As Object, e As EventArgs) Handles btn_Centro_Custos_Pedidos.Click
		If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

		frm_Nome = Me.Name
		Centra_Detalhamento(frm_Entidades_Centro_Custos, 1)
	End Sub

	Private Sub txt_Almoxarifado_GotFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado.GotFocus
		Call ComFocus(Me, txt_Almoxarifado, "Código do Almoxarifado.", 0)
	End Sub

	Private Sub txt_Almoxarifado_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Almoxarifado.KeyDown
		Try
			' Same shortcut as the branch field: the search key runs the warehouse button's
			' handler.
			If e.KeyCode = Cd_Campo_Pesq Then
				btn_Almoxarifado_Click(sender, e)
			End If
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub txt_Almoxarifado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Almoxarifado.KeyPress
		e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub

	Private Sub txt_Almoxarifado_LostFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado.LostFocus
		Call SemFocus(Me, txt_Almoxarifado, 1)
	End Sub

	Private Sub txt_Almoxarifado_Validating(sender As Object, e As CancelEventArgs) Handles txt_Almoxarifado.Validating
		Try

			If txt_Almoxarifado.Text = txt_DescCampo Then Exit Sub

			If IsNumeric(txt_Almoxarifado.Text) Then

				frm_Principal.st_Status.Text = "Aguarde... Pesquisando Almoxarifado."
				Application.DoEvents()

				Dim Rst As New ADODB.Recordset
				Dim Sql As String = ""

				With Rst

					.ActiveConnection = CnBanco
					.CursorLocation = CursorLocationEnum.adUseClient

					' The warehouse must belong to both the current company and the current branch
					' and be flagged to allow sales; for code 3, company 1 and branch 2 the clause
					' reads WHERE CD_ALMOXARIFADO = 3 AND (CD_EMPRESA = 1) AND (CD_FILIAL = 2) AND
					' (X_PERMITE_VENDER = 1).
					Sql = "SELECT DS_ALMOXARIFADO" &
						" FROM DBO.TBL_MATERIAIS_ALMOXARIFADO" &
						" WHERE CD_ALMOXARIFADO = " & txt_Almoxarifado.Text &
						" AND (CD_EMPRESA = " & Codigo_Empresa & ")" &
						" AND (CD_FILIAL = " & Codigo_Filial & ")" &
						" AND (X_PERMITE_VENDER = 1)"

					Call Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)

					Sql = String.Empty

					If .RecordCount = 0 Then
						Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
						' An unknown, other-branch or non-selling warehouse code keeps focus here
						' until corrected or cleared.
						e.Cancel = True
					Else
						lbl_Almoxarifado.Text = .Fields("DS_ALMOXARIFADO").Value
						Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
					End If

					.Close()
					Rst = Nothing

				End With
			Else
				' As with the origin, an empty or non-numeric warehouse entry is accepted with the
				' description and error cleared.
				lbl_Almoxarifado.Text = ""
				Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
			End If

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try
	End Sub

End Class
