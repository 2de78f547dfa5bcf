' Event handlers for seven code-entry text boxes on the import form, all following one pattern.
' Focus entry and exit call ComFocus and SemFocus with a hint and an Orientacao mode, every
' keystroke is filtered through Numeros, and the Cd_Campo_Pesq key reroutes to the field's button
' handler, which sets the shared frm_Nome and opens a lookup form. The Validating handlers for
' Carteira, FrPagto, Lote, Tipo_Item and SubGrupo open a client-side ADODB recordset on CnBanco
' through Abrir_RecordSet and copy the description into the matching label. They report problems
' through frm_Principal's ErrorProvider, cancelling the focus change only when a numeric code
' finds no row. Exceptions in the KeyDown, Validating and button handlers go to Trata_Erros with
' the failing handler's name.
Imports Mivorio.Empresarial.DBO.Importacao
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos

Partial Public Class frm_Importar_NFe
	Inherits System.Windows.Forms.Form

    ' Modes passed to ComFocus/SemFocus: 0 plain hint, 1 lookup hint / white back colour.
    Private Enum Orientacao
        Detalhe = 0
        Centro = 1
    End Enum

	''' <summary>
	''' Focus handlers come in pairs: ComFocus on entry with the field's hint text, SemFocus on exit
	''' with the same control. Every field below repeats this pairing, with SemFocus always passed
	''' Centro.
	''' </summary>
	Private Sub txt_Carteira_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Carteira.GotFocus

		ComFocus(Me, txt_Carteira, "Código da Carteira.", Orientacao.Centro)

	End Sub

	Private Sub txt_Carteira_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Carteira.LostFocus

		Call SemFocus(Me, txt_Carteira, Orientacao.Centro)

	End Sub

	Private Sub txt_Carteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carteira.KeyPress

		' The key makes a round trip as a character code. Convert.ToInt32 turns '7' into 55,
		' Numeros maps that code, and Convert.ToChar turns the result back into the key the
		' TextBox receives. Convert.ToChar throws for a result below 0 or above 65535, and this
		' handler has no Try.
		e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

	End Sub

	Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown

		Try
			' KeyCode is compared with Cd_Campo_Pesq, so that value is a Keys member. Pressing it
			' runs the same lookup as clicking the button, with the text box passed through as
			' sender.
			If e.KeyCode = Cd_Campo_Pesq Then
				Call btn_Carteira_Click(sender, e)
			End If
		Catch ex As Exception
			' The handler name is taken by reflection at run time, so the reported text names the
			' event that failed even if the handler is renamed.
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub

	Private Sub txt_Carteira_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating

		Try
			' Empty text shows the required-field error but does not set e.Cancel, so the user can
			' still leave the box blank. Only the not-found branch below cancels.
			If txt_Carteira.Text = "" Then
				Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
				lbl_Carteira.Text = ""
			ElseIf txt_Carteira.Text = txt_DescCampo Then
				Exit Sub
			Else
				' Only text that IsNumeric accepts reaches the query, where it is concatenated
				' unquoted and, on the first path, passed through CInt. Any other text clears the
				' label and shows the required error without cancelling.
				If IsNumeric(txt_Carteira.Text) Then

					frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
					' DoEvents lets the status bar repaint with the waiting message before the
					' blocking query runs.
					System.Windows.Forms.Application.DoEvents()

					Dim rst_Carteira As New ADODB.Recordset
					With rst_Carteira
						.ActiveConnection = CnBanco
						' A client-side cursor is needed for the RecordCount test below. A
						' server-side forward-only cursor reports -1, which is not 0 and would
						' send an unknown code into the description branch.
						.CursorLocation = ADODB.CursorLocationEnum.adUseClient
					End With

					Dim _Sql As String
					' Either query must return a DS_CARTEIRA column, because the result is read by
					' that name below. The first SQL text comes from ValidarFiliaisCarteira for
					' the typed code.
					If Me.validarFiliaisCarteiraPagamento Then
						_Sql = ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)
					Else

						' Rows with X_ATIVO other than 1 are excluded, so an inactive code gets
						' the same not-found error as a missing one.
						_Sql = "SELECT DS_CARTEIRA " &
							   			"FROM DBO.TBL_FINANCEIRO_CARTEIRA " &
											  "WHERE CD_CARTEIRA = " & txt_Carteira.Text & " " &
											    "AND (X_ATIVO = 1)"
					End If

					Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst_Carteira, _Sql)
					_Sql = String.Empty
					' A zero-row result cancels validation, keeping focus in the box. The user can
					' leave only with a code that exists, the txt_DescCampo text, or empty or
					' non-numeric text.
					If rst_Carteira.RecordCount = 0 Then
						Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
						e.Cancel = True
					Else
						' Only the current (first) row's description is shown. The same
						' Provider_Erro call with an empty message is used on every success path
						' in this form.
						lbl_Carteira.Text = rst_Carteira.Fields("DS_CARTEIRA").Value
						Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
					End If
					' Close and then Nothing release the recordset once the label has been filled.
					rst_Carteira.Close()
					rst_Carteira = Nothing
				Else
					lbl_Carteira.Text = ""
					Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
				End If
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub

	Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Carteira.Click

		Try
			' This lookup and the FrPagto one both open frm_PesqPadrao, and frm_Nome carries the
			' suffix "_Carteira" or "_FrPagto". The other lookups below set only Me.Name.
			frm_Nome = Me.Name & "_Carteira"
			Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub

	Private Sub txt_FrPagto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_FrPagto.GotFocus

		ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", Orientacao.Centro)

	End Sub

	Private Sub txt_FrPagto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_FrPagto.LostFocus

		Call SemFocus(Me, txt_FrPagto, Orientacao.Centro)

	End Sub

	Private Sub txt_FrPagto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress

		e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

	End Sub

	Private Sub txt_FrPagto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_FrPagto.KeyDown

		Try
			If e.KeyCode = Cd_Campo_Pesq Then
				Call btn_FrPagto_Click(sender, e)
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub

	Private Sub txt_FrPagto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating

		Try
			' Same rules as the Carteira field. The explicit Exit Sub changes nothing, since the
			' ElseIf chain would end here anyway.
			If txt_FrPagto.Text = "" Then
				Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
				lbl_FrPagto.Text = ""
				Exit Sub
			ElseIf txt_FrPagto.Text = txt_DescCampo Then
				Exit Sub
			Else

				If IsNumeric(txt_FrPagto.Text) Then

					frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
					System.Windows.Forms.Application.DoEvents()

					Dim rst_Forma_Pagamento As New ADODB.Recordset
					With rst_Forma_Pagamento
						.ActiveConnection = CnBanco
						.CursorLocation = ADODB.CursorLocationEnum.adUseClient
					End With

					Dim _Sql As String
					' Same switch as the Carteira check, using ValidarFiliaisFormaPagamento.
					' Either query must return DS_FORMA_PAGAMENTO, which is read by name below.
					If Me.validarFiliaisCarteiraPagamento Then
						_Sql = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False)
					Else
						_Sql = "SELECT DS_FORMA_PAGAMENTO " &
							   		   "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " &
								  	  "WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " " &
									    "AND X_ATIVO = 1"
					End If

					Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst_Forma_Pagamento, _Sql)
					_Sql = String.Empty
					' An unknown or inactive payment code cancels validation. A found one fills
					' lbl_FrPagto and passes an empty message to Provider_Erro.
					If rst_Forma_Pagamento.RecordCount = 0 Then
						Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
						e.Cancel = True
					Else
						lbl_FrPagto.Text = rst_Forma_Pagamento.Fields("DS_FORMA_PAGAMENTO").Value
						Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
					End If
					rst_Forma_Pagamento.Close()
					rst_Forma_Pagamento = Nothing
				Else
					lbl_FrPagto.Text = ""
					Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
				End If
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub

	Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click

		Try
			frm_Nome = Me.Name & "_FrPagto"
			Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub

	Private Sub txt_TipoDoc_GotFocus(sender As Object, e As System.EventArgs) Handles txt_TipoDoc.GotFocus

		ComFocus(Me, txt_TipoDoc, "Código da Operação - Tipo de Documento.", Orientacao.Centro)

	End Sub

	Private Sub txt_TipoDoc_LostFocus(sender As Object, e As System.EventArgs) Handles txt_TipoDoc.LostFocus

		Call SemFocus(Me, txt_TipoDoc, Orientacao.Centro)

	End Sub

	Private Sub txt_TipoDoc_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_TipoDoc.KeyDown

		Try
			If e.KeyCode = Cd_Campo_Pesq Then
				Call btn_TipoDoc_Click(sender, e)
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub

	Private Sub txt_TipoDoc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_TipoDoc.KeyPress

		e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

	End Sub

	''' <summary>
	''' frm_Nome is set to the bare form name before frm_PesqTipo_Documentos is opened with the
	''' "frm_Tipo_Documentos" argument.
	''' </summary>
	Private Sub btn_TipoDoc_Click(sender As Object, e As EventArgs) Handles btn_TipoDoc.Click

		Try
			frm_Nome = Me.Name
			Call Centra_Pesquisa(frm_PesqTipo_Documentos, "frm_Tipo_Documentos", False, False)
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub

	''' <summary>
	''' This field enters with Detalhe, while its LostFocus handler passes Centro. Carteira,
	''' FrPagto, TipoDoc and SubGrupo use Centro for both.
	''' </summary>
	Private Sub txt_Lote_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Lote.GotFocus

		ComFocus(Me, txt_Lote, "Código do Lote.", Orientacao.Detalhe)

	End Sub

	Private Sub txt_Lote_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Lote.KeyDown

		Try
			If e.KeyCode = Cd_Campo_Pesq Then
				Call btn_Lote_Click(sender, e)
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub

	Private Sub txt_Lote_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Lote.KeyPress

		e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

	End Sub

	Private Sub txt_Lote_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Lote.LostFocus

		Call SemFocus(Me, txt_Lote, Orientacao.Centro)

	End Sub

	Private Sub txt_Lote_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Lote.Validating

		Try
			' Lote has no empty-text branch. Empty text fails IsNumeric and reaches the Else
			' below, which clears the label and error without cancelling, so the field may be left
			' blank.
			If txt_Lote.Text = txt_DescCampo Then
				Exit Sub
			Else
				If IsNumeric(txt_Lote.Text) Then
					frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lote."
					System.Windows.Forms.Application.DoEvents()
					Dim rst_Estoque_Lotes As New ADODB.Recordset
					Dim _Sql As String
					' Inside the With, RecordCount, Fields and Close refer to this recordset.
					' Setting the variable to Nothing inside the block works because With
					' evaluated its target once at the start.
					With rst_Estoque_Lotes
						.ActiveConnection = CnBanco
						.CursorLocation = ADODB.CursorLocationEnum.adUseClient
						' The code is matched against CD_LOTE in DBO.SEL_LOTES without quotes,
						' relying on the IsNumeric check above.
						_Sql = "SELECT DS_LOTE " & _
							   "FROM DBO.SEL_LOTES " & _
							   "WHERE CD_LOTE = " & txt_Lote.Text
						Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst_Estoque_Lotes, _Sql)
						_Sql = String.Empty
						If .RecordCount = 0 Then
							Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
							e.Cancel = True
						Else
							lbl_Lote.Text = .Fields("DS_LOTE").Value
							Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
						End If
						.Close()
						rst_Estoque_Lotes = Nothing
					End With
				Else
					' Non-numeric input, including empty text, clears both the label and any
					' earlier error message.
					lbl_Lote.Text = ""
					Call Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
				End If
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub

	Private Sub btn_Lote_Click(sender As Object, e As EventArgs) Handles btn_Lote.Click

		Try
			frm_Nome = Me.Name
			' Centra_Pesquisa_Sem_Maximizar receives only the lookup form, without the name and
			' flag arguments the other lookups pass.
			Call Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub

	Private Sub txt_Tipo_Item_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Tipo_Item.GotFocus

		ComFocus(Me, txt_Tipo_Item, "Código do Tipo de Item.", Orientacao.Detalhe)

	End Sub

	Private Sub txt_Tipo_Item_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Tipo_Item.LostFocus

		Call SemFocus(Me, txt_Tipo_Item, Orientacao.Centro)

	End Sub

	Private Sub txt_Tipo_Item_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tipo_Item.KeyDown

		Try
			If e.KeyCode = Cd_Campo_Pesq Then
				Call btn_Tipo_Item_Click(sender, e)
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub

	Private Sub txt_Tipo_Item_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tipo_Item.KeyPress

		e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

	End Sub

	Private Sub txt_Tipo_Item_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Item.Validating

		Try
			' Like Lote, this field has no empty-text branch and is left optional by the
			' non-numeric Else.
			If txt_Tipo_Item.Text = txt_DescCampo Then
				Exit Sub
			Else
				If IsNumeric(txt_Tipo_Item.Text) Then
					frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo de Item."
					System.Windows.Forms.Application.DoEvents()
					Dim rst_Materiais_Tipo_Item As New ADODB.Recordset
					Dim _Sql As String
					With rst_Materiais_Tipo_Item
						.ActiveConnection = CnBanco
						.CursorLocation = ADODB.CursorLocationEnum.adUseClient
						' Unlike the other lookups, the code is placed inside single quotes, so
						' the match depends on how the database compares that string with
						' CD_TIPOITEM's column type.
						_Sql = "SELECT DS_TIPOITEM " &
							   "FROM DBO.TBL_MATERIAIS_TIPO_ITEM " &
							   "WHERE CD_TIPOITEM = '" & txt_Tipo_Item.Text & "'"
						Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst_Materiais_Tipo_Item, _Sql)
						_Sql = String.Empty
						' A numeric code with no row cancels validation. Otherwise DS_TIPOITEM
						' goes to lbl_Tipo_Item.
						If .RecordCount = 0 Then
							Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Item, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
							e.Cancel = True
						Else
							lbl_Tipo_Item.Text = .Fields("DS_TIPOITEM").Value
							Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Item, "", ErrorIconAlignment.MiddleLeft)
						End If
						.Close()
						rst_Materiais_Tipo_Item = Nothing
					End With
				Else
					lbl_Tipo_Item.Text = ""
					Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Item, "", ErrorIconAlignment.MiddleLeft)
				End If
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub

	Private Sub btn_Tipo_Item_Click(sender As Object, e As EventArgs) Handles btn_Tipo_Item.Click

		Try
			frm_Nome = Me.Name
			' The lookup opens frm_PesqMateriais_Tipo_Item with "frm_Materiais_Tipo" as the second
			' argument and frm_Nome set to the bare form name.
			Call Centra_Pesquisa(frm_PesqMateriais_Tipo_Item, "frm_Materiais_Tipo", False, False)
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub

	Private Sub txt_SubGrupo_GotFocus(sender As Object, e As System.EventArgs) Handles txt_SubGrupo.GotFocus

		ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", Orientacao.Centro)

	End Sub

	Private Sub txt_SubGrupo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_SubGrupo.LostFocus

		Call SemFocus(Me, txt_SubGrupo, Orientacao.Centro)

	End Sub

	Private Sub txt_SubGrupo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SubGrupo.KeyPress

		e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

	End Sub

	Private Sub txt_SubGrupo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SubGrupo.KeyDown

		Try
			If e.KeyCode = Cd_Campo_Pesq Then
				Call btn_SubGrupo_Click(sender, e)
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub

	Private Sub txt_SubGrupo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_SubGrupo.Validating

		Try
			If txt_SubGrupo.Text = txt_DescCampo Then
				Exit Sub
			Else
				If IsNumeric(txt_SubGrupo.Text) Then
					frm_Principal.st_Status.Text = "Aguarde... Pesquisando Sub-Grupo."
					' Application.DoEvents here is the same call as the fully qualified one in the
					' other handlers.
					Application.DoEvents()
					Dim rst_Materiais_SubGrupo As New ADODB.Recordset
					Dim _Sql As String
					With rst_Materiais_SubGrupo
						.ActiveConnection = CnBanco
						.CursorLocation = ADODB.CursorLocationEnum.adUseClient
						' CD_SUBGRUPO is selected too, but only DS_SUBGRUPO is read from the
						' result.
						_Sql = "SELECT CD_SUBGRUPO, DS_SUBGRUPO " & _
							"FROM DBO.TBL_MATERIAIS_SUBGRUPO " & _
							"WHERE CD_SUBGRUPO = " & txt_SubGrupo.Text
						Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rst_Materiais_SubGrupo, _Sql)
						_Sql = String.Empty
						' An unknown sub-group code keeps focus here. A found one fills
						' lbl_SubGrupo and clears the message.
						If .RecordCount = 0 Then
							Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Nenhum Sub-Grupo com este Código.", ErrorIconAlignment.MiddleLeft)
							e.Cancel = True
						Else
							lbl_SubGrupo.Text = .Fields("DS_SUBGRUPO").Value
							Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
						End If
						.Close()
						rst_Materiais_SubGrupo = Nothing
					End With
				Else
					lbl_SubGrupo.Text = ""
					Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
				End If
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub

	Private Sub btn_SubGrupo_Click(sender As Object, e As EventArgs) Handles btn_SubGrupo.Click

		Try
			frm_Nome = Me.Name
			' frm_Nome is set to the bare form name before frm_PesqMateriais_SubGrupo opens.
			Call Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub

	Private Sub txt_CME_FUF_GotFocus(sender As Object, e As System.EventArgs) Handles txt_CME_FUF.GotFocus

		' Entry uses Detalhe and exit Centro, the same pairing as Lote and Tipo_Item.
		Call ComFocus(Me, txt_CME_FUF, "Código da Natureza Fora da UF.", Orientacao.Detalhe)

	End Sub

	Private Sub txt_CME_FUF_LostFocus(sender As Object, e As System.EventArgs) Handles txt_CME_FUF.LostFocus

		Call SemFocus(Me, txt_CME_FUF, Orientacao.Centro)

	End Sub

	Private Sub txt_CME_FUF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CME_FUF.KeyDown

		Try
			If e.KeyCode = Cd_Campo_Pesq Then
				' As with every field in this form, the lookup key runs the button's click handler
				' with the text box as sender.
				Call btn_CME_FUF_Click(sender, e)
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub

	Private Sub txt_CME_FUF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CME_FUF.KeyPress

		' Keystrokes pass through the same Numeros mapping as every other code field here.
		e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

	End Sub

End Class
