' Handles the item-entry window of a fractionation: it validates the product, lot, quantity and
' cost fields, fills descriptions, unit, default lot and default warehouse from the database, and
' saves the item after the user confirms. A product code is resolved by txt_Produto_Validating
' against SEL_MATERIAIS_PESQUISA, filtered by the branch shown on frm_Fracionamento. The cost then
' comes either from the material's average cost or, when sugerirCustoSaida is set, from
' BuscarTotalProducaoSaida. Search windows are opened only after the shared globals frm_Nome,
' frm_Chamou, Codigo_Pesquisado or Linha_Atual are set. The command buttons do no work themselves:
' each one sends its configured shortcut key through SendKeys.
Partial Public Class frm_Fracionamento_Entrada
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Resolves what the user typed into a material. Numeric text is looked up directly;
	''' non-numeric text opens the material search window. The handler sets e.Cancel only when a
	''' numeric lookup finds no rows.
	''' </summary>
	Private Sub txt_Produto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating

		Try

			'*****************************
			'Codigo do Material
			'*****************************
			If txt_Produto.Text = "" Then

				' The error icon is shown but e.Cancel is not set, so focus may still leave an
				' empty field; Formata_Campos is skipped by this early exit.
				Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Material é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

				Exit Sub

			End If

			' When the text equals txt_DescCampo, no lookup and no formatting take place.
			If txt_Produto.Text = txt_DescCampo Then

				Exit Sub

			End If

			If IsNumeric(txt_Produto.Text) Then

				frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
				' DoEvents lets the status bar repaint before the blocking query runs.
				Application.DoEvents()

				Dim Rst As New ADODB.Recordset
				Dim vSQL As String

				Try

				With Rst

					.ActiveConnection = CnBanco
					' A client-side cursor makes RecordCount return the real row count, which the
					' zero-row checks below depend on.
					.CursorLocation = ADODB.CursorLocationEnum.adUseClient

					' Matches the typed value as material code, barcode or identification code.
					' Only active materials of the branch in ed_Filial count, and
					' CD_FILIAL_MATERIAL must be null or contain Codigo_Filial as a whole element
					' of its semicolon list. With Codigo_Filial 3, the values '3', '1;3', '3;5'
					' and '1;3;5' all match, but '13' does not.
					vSQL = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, VL_CUSTO_MEDIO FROM DBO.SEL_MATERIAIS_PESQUISA " &
						"WHERE (CD_MATERIAL = " & txt_Produto.Text &
						" OR CD_CODBARRA = '" & txt_Produto.Text.ToString() & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "') " &
						"AND (CD_FILIAL = " & frm_Fracionamento.ed_Filial.Text & ") AND (X_ATIVO = 1) " &
						"AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "'" &
						" OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "'" &
						" OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

					Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, vSQL)

					vSQL = String.Empty

					'Verifica Código Identificação do Produto
					If Me.X_Pesquisa_Cod_Identificacao_Vinculado Then

						' The second attempt runs only when the first query returned nothing. It
						' repeats the same filter and appends the extra OR clause from
						' Get_Materiais_Codigo_Identificacao inside the code parentheses.
						If .RecordCount = 0 Then

							' The recordset must be closed before Abrir_RecordSet reopens the same
							' object with the new query.
							If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

							vSQL = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, VL_CUSTO_MEDIO FROM DBO.SEL_MATERIAIS_PESQUISA " &
								"WHERE (CD_MATERIAL = " & txt_Produto.Text &
								" OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "'" & Get_Materiais_Codigo_Identificacao(txt_Produto.Text, False, False) & ") " &
								"AND (CD_FILIAL = " & frm_Fracionamento.ed_Filial.Text & ") AND (X_ATIVO = 1) " &
								"AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "'" &
								" OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "'" &
								" OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

							Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, vSQL)

							vSQL = String.Empty

						End If

					End If


					If .RecordCount = 0 Then

						Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

						' Cancelling keeps focus in the product field until a code that exists is
						' typed.
						e.Cancel = True

					Else

						Me.lbl_Produto.Text = .Fields("DS_MATERIAL").Value
						Me.lbl_Unidade.Text = .Fields("DS_ABREVIATURA").Value

						' The typed barcode or identification code is replaced by CD_MATERIAL, so
						' the lot lookups below and later handlers see the internal material code.
						txt_Produto.Text = .Fields("CD_MATERIAL").Value

						frm_Principal.st_Status.Text = "Aguarde... Buscando Custo Unitário."
						Application.DoEvents()

						' With sugerirCustoSaida, the cost is the summed output production cost
						' instead of the material's average cost.
						If sugerirCustoSaida Then
							BuscarTotalProducaoSaida()
						Else
							Me.txt_VlCusto_Unitario.Text = .Fields("VL_CUSTO_MEDIO").Value
						End If


						' A default lot or warehouse fills its code and description only when it
						' is greater than zero. Otherwise both fields are blanked, so values from
						' a previous product never linger.
						Dim codigoLotePadrao = MaterialRepositorio.OterCodigoLotePadraoMaterial(txt_Produto.Text, Codigo_Empresa, Codigo_Filial)
						Dim codigoAlmoxarifadoPadrao = ObterCodigoAlmoxarifadoPadrao()

						If codigoLotePadrao > 0 Then

							Me.txt_Lote.Text = codigoLotePadrao
							Me.lbl_Lote.Text = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)($"SELECT DS_LOTE FROM TBL_LOTES WHERE CD_LOTE = {codigoLotePadrao}")
						Else
							Me.txt_Lote.Text = ""
							Me.lbl_Lote.Text = ""
						End If

						If codigoAlmoxarifadoPadrao > 0 Then

							Me.txt_Almoxarifado.Text = codigoAlmoxarifadoPadrao
							Me.lbl_Almoxarifado.Text = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)($"SELECT DS_ALMOXARIFADO FROM TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = {codigoAlmoxarifadoPadrao}")
						Else
							Me.txt_Almoxarifado.Text = ""
							Me.lbl_Almoxarifado.Text = ""
						End If

						' An empty message clears the error icon that an earlier failed validation
						' left.
						Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

					End If

					' Runs whether or not a product was found. On a match it receives the
					' normalized CD_MATERIAL; on no match it receives the raw typed text.
					Call _loteServico.ValidarHabilitacaoLoteMaterial(Me.txt_Produto.Text, Me.Label32, Me.txt_Lote, Me.lbl_Lote, Me.btn_Lote, False)

					.Close()

				End With

				Finally
					' Fechar_Recordset also runs when a query or field read throws, so the
					' recordset is released before the outer Catch reports the error.
					Fechar_Recordset(Rst)
				End Try

				Rst = Nothing

			Else

				If txt_Produto.Text <> "" Then

					' frm_Nome tells the shared search window which form called it. Afterwards the
					' field is checked again, because the search may or may not have left a
					' numeric code in it.
					frm_Nome = Me.Name

					Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

					If Not IsNumeric(txt_Produto.Text) Then

						' Still non-numeric after the search means no material was chosen, so the
						' code, description and unit are cleared.
						txt_Produto.Text = ""
						Me.lbl_Produto.Text = ""
						Me.lbl_Unidade.Text = ""

						Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

					Else

						' This branch refreshes only the cost. The description, unit, default lot
						' and default warehouse are not filled here, unlike the direct lookup
						' above.
						If IsNumeric(txt_Produto.Text) Then

							frm_Principal.st_Status.Text = "Aguarde... Buscando Custo Unitário."
							Application.DoEvents()

							If sugerirCustoSaida Then
								BuscarTotalProducaoSaida()
							Else
								Me.txt_VlCusto_Unitario.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "VL_CUSTO_MEDIO", "SEL_MATERIAIS_PESQUISA",
								"(CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "'" & Get_Materiais_Codigo_Identificacao(txt_Produto.Text, False, False) & ") " &
								"AND (CD_FILIAL = " & frm_Fracionamento.ed_Filial.Text & ") AND (X_ATIVO = 1) " &
								"AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "'" &
								" OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "'" &
								" OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')", "", "")
							End If

						End If

					End If

				Else

					Me.lbl_Produto.Text = ""
					Me.lbl_Unidade.Text = ""

					Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

				End If

			End If

			' Reached after every branch except the early exits and exceptions.
			Call Formata_Campos()

		Catch ex As Exception

			' Errors are reported but do not cancel validation, so focus moves on even after a
			' failed lookup.
			Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

		End Try

	End Sub

	''' <summary>
	''' Sums VL_CUSTO_TOTAL of the output production rows for the fractionation whose code is in
	''' frm_Fracionamento.lbl_Cod. Both the total and the unit cost receive that sum: outputs of
	''' 40.00 and 60.00 put 100 in each field.
	''' </summary>
	Private Sub BuscarTotalProducaoSaida()
		Dim totalProducao = Funcoes.retornarValorConsulta(Of Double)($"SELECT SUM(VL_CUSTO_TOTAL) FROM TBL_FRACIONAMENTO_PRODUCAO_SAIDA WHERE CD_FRACIONAMENTO = {frm_Fracionamento.lbl_Cod.Text}", 0, False)
		txt_VlCustoTotal.Text = totalProducao
		txt_VlCusto_Unitario.Text = totalProducao
	End Sub

	''' <summary>
	''' Has no Handles clause; txt_Produto_KeyDown calls it when the Cd_Campo_Pesq key is pressed.
	''' The cost is recalculated only if the search left a numeric code.
	''' </summary>
	Private Sub btn_Produto_Click(sender As System.Object, e As System.EventArgs)

		Try

			frm_Nome = Me.Name
			Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

			If IsNumeric(txt_Produto.Text) Then

				frm_Principal.st_Status.Text = "Aguarde... Buscando Custo Unitário."
				Application.DoEvents()

				If sugerirCustoSaida Then
					BuscarTotalProducaoSaida()
				Else
					Me.txt_VlCusto_Unitario.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "VL_CUSTO_MEDIO", "SEL_MATERIAIS_PESQUISA",
								"(CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "'" & Get_Materiais_Codigo_Identificacao(txt_Produto.Text, False, False) & ") " &
								"AND (CD_FILIAL = " & frm_Fracionamento.ed_Filial.Text & ") AND (X_ATIVO = 1) " &
								"AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "'" &
								" OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "'" &
								" OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')", "", "")
				End If


			End If

		Catch ex As Exception

			Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

		End Try

	End Sub

	''' <summary>
	''' Each command button maps its configured code to a key name through Busca_Descricao_Tecla and
	''' sends it in braces, the SendKeys syntax for named keys. The form's own key handling then
	''' performs the action, so the button and the shortcut share one path.
	''' </summary>
	Private Sub btn_Novo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Novo.Click

		Try

			SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")

		Catch ex As Exception

			Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

		End Try

	End Sub

	''' <summary>
	''' Same pattern as the New button, using Cd_Editar.
	''' </summary>
	Private Sub btn_Editar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Editar.Click

		Try

			SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Editar) + "}")

		Catch ex As Exception

			Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

		End Try

	End Sub

	''' <summary>
	''' Same pattern, using Cd_Imprimir.
	''' </summary>
	Private Sub btn_Imprimir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir.Click

		Try

			SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Imprimir) + "}")

		Catch ex As Exception

			Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

		End Try

	End Sub

	''' <summary>
	''' Same pattern, using Cd_Salvar.
	''' </summary>
	Private Sub btn_Salvar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Salvar.Click

		Try

			SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Salvar) + "}")

		Catch ex As Exception

			Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

		End Try

	End Sub

	''' <summary>
	''' Same pattern, using Cd_Cancelar.
	''' </summary>
	Private Sub btn_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancelar.Click

		Try

			SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}")

		Catch ex As Exception

			Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

		End Try

	End Sub

	''' <summary>
	''' Same pattern, using Cd_Ajuda.
	''' </summary>
	Private Sub btn_Ajuda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ajuda.Click

		Try

			SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")

		Catch ex As Exception

			Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

		End Try

	End Sub

	''' <summary>
	''' Same pattern; this one sends the key configured in Cd_InfoTab.
	''' </summary>
	Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click

		Try

			SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")

		Catch ex As Exception

			Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

		End Try

	End Sub

	''' <summary>
	''' Same pattern, using Cd_Sair.
	''' </summary>
	Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click

		Try

			SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")

		Catch ex As Exception

			Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

		End Try

	End Sub

	Private Sub txt_NrQuantidade_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrQuantidade.GotFocus

		' ComFocus receives the hint text for this field; SemFocus on LostFocus pairs with it.
		Call ComFocus(Me, txt_NrQuantidade, "Informa a Quantidade.", 0)

	End Sub

	Private Sub txt_NrQuantidade_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrQuantidade.LostFocus

		Call SemFocus(Me, txt_NrQuantidade, 1)

	End Sub

	Private Sub txt_NrQuantidade_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_NrQuantidade.KeyDown

		' F5 opens the lot stock query without maximizing it; frm_Chamou records this form as the
		' caller.
		If e.KeyCode = Keys.F5 Then

			frm_Chamou = Me.Name

			Call Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)

		End If

	End Sub

	Private Sub txt_NrQuantidade_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress

		' NumerosD receives the key code and the field's current text, and its result replaces the
		' keystroke, so it can turn a rejected character into another one.
		e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

	End Sub

	Private Sub txt_NrQuantidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade.Validating

		Try

			If txt_NrQuantidade.Text = txt_DescCampo Then

				Exit Sub

			End If

			' CDbl throws on text that is not a number, which lands in the Catch. Only a positive
			' quantity clears the error icon; zero or a negative value leaves any existing icon
			' and does not cancel.
			If CDbl(txt_NrQuantidade.Text) > 0 Then

				Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

			End If

			Call Formata_Campos()

		Catch ex As Exception

			Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

		End Try

	End Sub

	Private Sub txt_Produto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown

		Try

			' Cd_Campo_Pesq is the configurable search key shared with the lot field.
			If e.KeyCode = Cd_Campo_Pesq Then

				btn_Produto_Click(sender, e)

			End If

		Catch ex As Exception

			Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

		End Try

	End Sub

	Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick

		Try

			If dgv_Detalhamento.RowCount > 0 Then

				' Codigo_Pesquisado and Linha_Atual must be set before Localizar, which works from
				' these globals rather than from arguments. The RowCount check avoids reading
				' CurrentRow on an empty grid.
				Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value

				Linha_Atual = dgv_Detalhamento.CurrentRow.Index()

				Call Localizar()

			End If

		Catch ex As Exception

			Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

		End Try

	End Sub

	Private Sub txt_Lote_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Lote.GotFocus

		Call ComFocus(Me, txt_Lote, "Código do Lote.", 0)

	End Sub

	Private Sub txt_Lote_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Lote.KeyDown

		Try

			' Enter formats the fields first, so Gravar sees formatted values, and saves only
			' after a Yes answer.
			If e.KeyCode = Keys.Return Then

				Call Formata_Campos()

				If MsgBox("Confirma Gravar o Item?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then

					Call Gravar(0)

				End If

			End If

			' Checked separately from Enter, so a key can trigger at most one of the two actions.
			If e.KeyCode = Cd_Campo_Pesq Then

				Call btn_Lote_Click(sender, e)

			End If

		Catch ex As Exception

			Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

		End Try

	End Sub

	Private Sub txt_Lote_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Lote.KeyPress

		' Numeros takes only the key code, unlike NumerosD, which also needs the current text.
		e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

	End Sub

	Private Sub txt_Lote_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lote.LostFocus

		Call SemFocus(Me, txt_Lote, 1)

	End Sub

	Private Sub txt_Lote_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Lote.Validating

		Try

			' An empty lot shows the error icon without cancelling, and the txt_DescCampo check
			' below is skipped.
			If txt_Lote.Text = "" Then

				Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Código do Lote é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

				Exit Sub

			End If

			If txt_Lote.Text = txt_DescCampo Then

				Exit Sub

			End If

			' A numeric code is checked against SEL_LOTES. Anything else clears the description
			' and the error icon without cancelling.
			If IsNumeric(txt_Lote.Text) Then

				frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lote."
				Application.DoEvents()

				Dim Rst As New ADODB.Recordset
				Dim vSQL As String

				' There is no Finally here, unlike the product lookup, so an exception between
				' opening and Close leaves Rst to the outer Catch.
				With Rst

					.ActiveConnection = CnBanco
					.CursorLocation = ADODB.CursorLocationEnum.adUseClient

					vSQL = "SELECT DS_LOTE FROM DBO.SEL_LOTES WHERE CD_LOTE = " & txt_Lote.Text

					Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, vSQL)

					vSQL = String.Empty

					If .RecordCount = 0 Then

						Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Nenhum Registro Encontrado com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

						' A lot code with no row keeps focus in the field.
						e.Cancel = True

					Else

						Me.lbl_Lote.Text = .Fields("DS_LOTE").Value

						Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

					End If

					.Close()

				End With

				Rst = Nothing

			Else

				Me.lbl_Lote.Text = ""

				Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

			End If

		Catch ex As Exception

			Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

		End Try

	End Sub

	Private Sub btn_Lote_Click(sender As System.Object, e As System.EventArgs)

		Try

			' The lot search opens only after a numeric product code is present.
			If IsNumeric(txt_Produto.Text) = False Then
				Exit Sub
			End If

			frm_Nome = Me.Name

			Call Centra_Pesquisa(frm_PesqLotes_Estoque, "", False, False)

		Catch ex As Exception

			Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

		End Try

	End Sub

	Private Sub txt_VlCusto_Unitario_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlCusto_Unitario.GotFocus

		Call ComFocus(Me, txt_VlCusto_Unitario, "Valor do Custo Unitário.", 0)

	End Sub

	Private Sub txt_VlCusto_Unitario_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlCusto_Unitario.LostFocus

		Call SemFocus(Me, txt_VlCusto_Unitario, 1)

	End Sub

	Private Sub txt_VlCusto_Unitario_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlCusto_Unitario.KeyPress

		e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

	End Sub

	Private Sub txt_VlCusto_Unitario_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlCusto_Unitario.Validating

		Try

			If txt_VlCusto_Unitario.Text = txt_DescCampo Then

				Exit Sub

			End If

			' Formatting runs before the positive check here, the reverse of the quantity handler.
			Call Formata_Campos()

			' A non-numeric value throws in CDbl and is reported by the Catch; a value of zero or
			' less leaves any existing error icon in place.
			If CDbl(txt_VlCusto_Unitario.Text) > 0 Then

				Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlCusto_Unitario, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

			End If

		Catch ex As Exception

			Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

		End Try

	End Sub

	Private Sub txt_VlCustoTotal_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlCustoTotal.GotFocus

		Call ComFocus(Me, txt_VlCustoTotal, "Valor do Custo Total.", 0)

	End Sub

	Private Sub txt_VlCustoTotal_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlCustoTotal.LostFocus

		Call SemFocus(Me, txt_VlCustoTotal, 1)

	End Sub

	Private Sub txt_VlCustoTotal_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_VlCustoTotal.KeyDown

		' Enter on the total cost saves only when the lot field is disabled; when lots are
		' enabled, saving starts from Enter in the lot field.
		If Me.txt_Lote.Enabled = False Then
			If e.KeyCode = Keys.Return Then

				Call Formata_Campos()

				If MsgBox("Confirma Gravar o Item?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then

					Call Gravar(0)

				End If

			End If

		End If

	End Sub

End Class
