' Generates the installment rows of a payable title and handles this form's lookup links and its
' accounting-table and managerial-account fields. Documento_Gera_Parcelas reads the payment form's
' surcharges, splits the total over the payment form's day entries, asks the due-date service for
' each date and inserts one installment row per entry. The link handlers put a code into the
' shared Frm_Nome and Codigo_Pesquisado values before opening the related registration form. The
' field handlers check the accounting table code against the database and open searches when the
' search key is pressed.
Imports Mivorio.Empresarial.BD.Tabelas

Partial Public Class frm_Financeiro_Titulos_APagar
	Inherits System.Windows.Forms.Form

	Private Sub Documento_Gera_Parcelas()

		Dim RsParcela As ADODB.Recordset = Nothing
		Try

			' Both codes are concatenated straight into SQL below, so a non-numeric title or
			' payment form code ends the method silently with nothing generated.
			If IsNumeric(txt_Codigo.Text) = False Then Exit Sub

			If IsNumeric(txt_FrPagto.Text) = False Then Exit Sub

			' A non-numeric title value makes CDbl throw, and the Catch block at the end reports
			' it.
			Dim Vl_Tot_Nota As Double = CDbl(txt_VlTitulo.Text)

			frm_Principal.st_Status.Text = "Aguarde... Verificando Valor Adicional."
			Application.DoEvents()

			' Any non-numeric result is replaced by "0", so later CDbl calls and the
			' per-installment addition always get a number.
			Dim Vl_Adicional_Parcelas As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_ADICIONAL_PARCELAS", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text, "", "")

			If IsNumeric(Vl_Adicional_Parcelas) = False Then
				Vl_Adicional_Parcelas = "0"
			End If

			frm_Principal.st_Status.Text = "Aguarde... Verificando % Adicional."
			Application.DoEvents()

			Dim Pr_Adicional_Parcelas As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "PR_ADICIONAL_PARCELAS", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text, "", "")

			If IsNumeric(Pr_Adicional_Parcelas) = False Then
				Pr_Adicional_Parcelas = "0"
			End If

			frm_Principal.st_Status.Text = "Aguarde... Verificando Método Títulos Vencidos Fim Semana."
			Application.DoEvents()

			Dim Nr_Metodo_Titulos_Vencido_Fim_Semana As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_METODO_TITULOS_VENCIDO_FIM_SEMANA", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text, "", "")

			If IsNumeric(Nr_Metodo_Titulos_Vencido_Fim_Semana) = False Then
			End If

			' Zero is rejected before the percentage surcharge is applied, so it is the entered
			' value that is tested.
			If Vl_Tot_Nota = 0 Then
				MsgBox("Valor Total Igual a Zero.", MsgBoxStyle.Critical, My.Application.Info.Title)
				Exit Sub
			End If

			' The percentage raises the whole total before it is split, e.g. 100 with 10 becomes
			' 110.
			If CDbl(Pr_Adicional_Parcelas) > 0 Then
				Vl_Tot_Nota = Vl_Tot_Nota + Vl_Tot_Nota * CDbl(Pr_Adicional_Parcelas) / 100
			End If

			frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas."
			Application.DoEvents()

			' A client-side cursor gives ADO an exact RecordCount, which the split below divides
			' by.
			RsParcela = New ADODB.Recordset
			With RsParcela
				.ActiveConnection = CnBanco
				.CursorLocation = ADODB.CursorLocationEnum.adUseClient
			End With

			Dim Texto As String = "SELECT CD_ITEM, NR_DIAS FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS WHERE (CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & ")"

			Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsParcela, Texto)

			Texto = String.Empty

			' With no day entries for the payment form nothing is inserted and no message is
			' shown.
			If RsParcela.RecordCount > 0 Then
				Dim Vl_Parcela As Double
				Dim Vl_Divisao As Double
				Dim Vl_Acrescimo As Double
				If Vl_Tot_Nota > 0 Then
					' The share is rounded to two decimals, e.g. 100 over 3 rows gives 33,33.
					Vl_Parcela = Format(Vl_Tot_Nota / RsParcela.RecordCount, "0.00")
					' Cuts the text of the share to two digits after the comma of its Standard
					' format; this relies on a comma decimal separator.
					Vl_Parcela = Strings.Left(Vl_Parcela, InStr(1, Format(Vl_Parcela, "Standard"), ",") + 2)
					' The rounding remainder is turned into whole cents, e.g. 100 - 33,33 * 3 =
					' 0,01 becomes 1 and 200 - 66,67 * 3 = -0,01 becomes -1.
					Vl_Divisao = Vl_Tot_Nota - Vl_Parcela * RsParcela.RecordCount
					Vl_Divisao = Format(Vl_Tot_Nota - Vl_Parcela * RsParcela.RecordCount, "0.00")
					Vl_Divisao = Int(Vl_Divisao * 100)
				End If

				' A negative total leaves the share at 0 and lands in the "no financial value"
				' message.
				If Vl_Parcela > 0 Then
					Dim Dt_Bco As Object

					Dim Melhor_Dia As String = Format(Calcula_Melhor_Dia(txt_Fornecedor.Text), "00")

					Dim Conta_Cliente As Integer = CInt(Funcoes.ToLong(txt_Fornecedor.Text, 0))
					Dim Conta_Carteira As Integer = CInt(Funcoes.ToLong(txt_Carteira.Text, 0))
					Dim Conta_FormaPagamento As Integer = CInt(Funcoes.ToLong(txt_FrPagto.Text, 0))
					' The due-date service is built once from the supplier, the payment form and
					' the issue date, then queried for each day entry.
					Dim CalculaVencimento As Mivorio.Empresarial.Dominio.Entidades.CalculoDataVencimentoOpcoes = _
							New Mivorio.Empresarial.Dominio.Entidades.CalculoDataVencimentoOpcoes With { _
										.CodigoCliente = Conta_Cliente,
										.CodigoFormaPagamento = Conta_FormaPagamento,
										.DataBaseVencimento = txt_DtEmissao.Text
								}
					Dim Calculo As Mivorio.Empresarial.Servico.CalculoDataVencimento = _
							New Mivorio.Empresarial.Servico.CalculoDataVencimento(CalculaVencimento)


					Do While RsParcela.EOF = False

						' Each row's NR_DIAS is passed to the service, and the returned date is
						' written quoted into the insert.
						Dt_Bco = Calculo.ObterProximaDataVencimento(RsParcela.Fields("Nr_Dias").Value)

						' The first N rows by AbsolutePosition get one cent each, where N is the
						' remainder in cents. For 100 over 3 the rows become 33,34, 33,33, 33,33,
						' and for 200 over 3 they become 66,66, 66,67, 66,67. With no remainder
						' the adjustment stays at its initial 0.
						If Vl_Divisao > 0 Then
							If Vl_Divisao >= RsParcela.AbsolutePosition Then
								Vl_Acrescimo = Format(0.01, "0.00")
							Else
								Vl_Acrescimo = "0,00"
							End If
						ElseIf Vl_Divisao < 0 Then
							If Vl_Divisao * -1 >= RsParcela.AbsolutePosition Then
								Vl_Acrescimo = Format(-0.01, "0.00")
							Else
								Vl_Acrescimo = "0,00"
							End If
						End If


						' Both lookups run for every installment. The default credit-analysis
						' account of the supplier is written only when the carteira has
						' UtilizaContaCorrenteEntidade set, and NULL is written otherwise.
						Dim Carteira As Mivorio.Empresarial.Entities.Financeiro.Carteira = _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.Entities.Financeiro.Carteira)(
							Function(x) x.Codigo = CDbl(txt_Carteira.Text)).FirstOrDefault()
						Dim ContaAnaliseCredito As AnaliseCreditoContas = _contexto.BuscarTodosRegistros(Of AnaliseCreditoContas)(
							Function(x) x.CodigoEntidade = CDbl(txt_Fornecedor.Text) AndAlso
													x.ContaPadrao = True).FirstOrDefault()

						Dim ContaCorrente As Object = Nothing

						If Not (ContaAnaliseCredito Is Nothing) Then
							ContaCorrente = ContaAnaliseCredito.Codigo
						End If

						' The supplier's default Pix key is fetched only when this carteira
						' matches the fixed DDA payment-form value. Otherwise the key stays empty
						' and NULL is written.
						Dim CategoriaCarteira As String = retornarValorConsulta(Of String)(String.Format("SELECT CD_CARTEIRA FROM TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = {0} AND DS_FORMA_PAGAMENTO_DDA = 45", Conta_Carteira), Nothing, False)
						Dim ChavePixFornecedor As String = ""

						If Not (CategoriaCarteira Is Nothing) Then
							If CategoriaCarteira.Count > 0 Then
								ChavePixFornecedor = retornarValorConsulta(Of String)(String.Format("SELECT DS_CHAVE FROM TBL_ENTIDADES_CHAVE_PIX WHERE CD_ENTIDADE = {0} AND X_CHAVE_PADRAO = 1", Conta_Cliente), Nothing, False)
							End If
						End If

						' With a numeric currency and a positive rate, the value is also stored
						' converted, e.g. 110 at a rate of 5 stores 22. Commas are replaced by
						' dots so the numbers read as SQL decimals, and any quote in the Pix key
						' is doubled.
						If (IsNumeric(txt_Moeda.Text) And CDbl(txt_VlCotacao.Text) > 0) Then
							CnBanco.Execute(
								"INSERT INTO TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS (" & _
									"CD_LANCAMENTO, " & _
									"CD_USUARIO, " & _
								  	"CD_USUARIOAT, " & _
								  	"CD_CARTEIRA, " & _
									"NR_PARCELA, " & _
									"DT_VENCIMENTO, " & _
									"VL_PARCELA, " & _
									"VL_PARCELA_MOEDA" & _
							  		", CD_ID_CONTA_ANALISE_CREDITO_DDA" & _
							  		", DS_CHAVE_PIX" & _
							  	") VALUES " & _
								"(" & txt_Codigo.Text & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Conta_Carteira & ", " & RsParcela.Fields("Cd_Item").Value & ", '" & Dt_Bco & "', " & Replace(CStr(Vl_Parcela + Vl_Acrescimo + Vl_Adicional_Parcelas), ",", ".") & ", " & Replace(CStr((Vl_Parcela + Vl_Acrescimo + Vl_Adicional_Parcelas) / CDbl(txt_VlCotacao.Text)), ",", ".") & String.Format(",{0} , {1})", IIf((Carteira.UtilizaContaCorrenteEntidade) And (Not ContaCorrente Is Nothing), ContaCorrente, "NULL"), IIf(ChavePixFornecedor <> "", "'" & Replace(ChavePixFornecedor, "'", "''") & "'", "NULL")))
						Else
							CnBanco.Execute(
								"INSERT INTO TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS (" & _
									"CD_LANCAMENTO, " & _
									"CD_USUARIO, " & _
								  	"CD_USUARIOAT, " & _
								  	"CD_CARTEIRA, " & _
									"NR_PARCELA, " & _
									"DT_VENCIMENTO, " & _
									"VL_PARCELA" & _
							  		", CD_ID_CONTA_ANALISE_CREDITO_DDA" & _
							  		", DS_CHAVE_PIX" & _
							  	") VALUES " & _
								"(" & txt_Codigo.Text & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & Conta_Carteira & ", " & RsParcela.Fields("Cd_Item").Value & ", '" & Dt_Bco & "', " & Replace(CStr(Vl_Parcela + Vl_Acrescimo + Vl_Adicional_Parcelas), ",", ".") & String.Format(",{0}, {1})", IIf((Carteira.UtilizaContaCorrenteEntidade) And (Not ContaCorrente Is Nothing), ContaCorrente, "NULL"), IIf(ChavePixFornecedor <> "", "'" & Replace(ChavePixFornecedor, "'", "''") & "'", "NULL")))
						End If

						' Advances to the next day entry, and the loop ends at EOF after the last
						' one is inserted.
						RsParcela.MoveNext()

					Loop

				Else
					MsgBox("Documento sem Valor Financeiro.", MsgBoxStyle.Critical, My.Application.Info.Title)
				End If

				' Resets the working values once all day entries are processed.
				Vl_Parcela = 0
				Vl_Divisao = 0
				Vl_Acrescimo = 0

			End If

			' Reached only when no error was raised, so the error path below closes the recordset
			' instead.
			RsParcela.Close()
			RsParcela = Nothing

			frm_Principal.st_Status.Text = "Pronto."


		Catch ex As Exception
			' Closes the recordset if it was opened before the failure, then reports the message
			' with the method name.
			Fechar_Recordset(RsParcela)
			Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub lkb_Filial_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Filial.LinkClicked

		' The opened form can read the caller marker and the code from these shared values. A
		' non-numeric code leaves Codigo_Pesquisado at whatever value it held before.
		Frm_Nome = "CHAMOU_CADASTRO"
		If IsNumeric(txt_Filial.Text) Then
			Codigo_Pesquisado = txt_Filial.Text
		End If
		Call CentraMDIFilho(frm_Principal, frm_Filial, 0)
	End Sub

	Private Sub lkb_Fornecedor_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Fornecedor.LinkClicked

		Frm_Nome = "CHAMOU_CADASTRO"
		If IsNumeric(txt_Fornecedor.Text) Then
			Codigo_Pesquisado = txt_Fornecedor.Text
		End If
		Call CentraMDIFilho(frm_Principal, frm_Fornecedor, 0)
	End Sub

	Private Sub lkb_Carteira_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Carteira.LinkClicked

		Frm_Nome = "CHAMOU_CADASTRO"
		If IsNumeric(txt_Carteira.Text) Then
			Codigo_Pesquisado = txt_Carteira.Text
		End If
		Call CentraMDIFilho(frm_Principal, frm_Carteira, 0)
	End Sub

	Private Sub lkb_Forma_Pagamento_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Forma_Pagamento.LinkClicked

		Frm_Nome = "CHAMOU_CADASTRO"
		If IsNumeric(txt_FrPagto.Text) Then
			Codigo_Pesquisado = txt_FrPagto.Text
		End If
		Call CentraMDIFilho(frm_Principal, frm_Forma_Pagamento, 0)
	End Sub

	Private Sub btn_TabelaContabil_Click(sender As System.Object, e As System.EventArgs) Handles btn_TabelaContabil.Click

		Try
			' Builds the caller tag from this form's name so the search form can tell which field
			' asked for it.
			Frm_Nome = Name & "_" & "Tabela_Contabil"
			Call Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Financeiro_Titulos_APagar", False, False)

		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

		End Try
	End Sub

	Private Sub txt_TabelaContabil_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_TabelaContabil.GotFocus
		Call ComFocus(Me, txt_TabelaContabil, "Tabela Contábil.", 1)
	End Sub

	Private Sub txt_TabelaContabil_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_TabelaContabil.LostFocus

		Call SemFocus(Me, txt_TabelaContabil, 1)
	End Sub

	Private Sub txt_TabelaContabil_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_TabelaContabil.KeyPress
		' Every typed character is replaced by the character code that Numeros returns for it.
		e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub

	Private Sub txt_TabelaContabil_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_TabelaContabil.KeyDown

		Try

			' Pressing the search key opens the same search as the button.
			If e.KeyCode = Cd_Campo_Pesq Then
				Call btn_TabelaContabil_Click(sender, e)
			End If

		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

		End Try
	End Sub

	Private Sub txt_TabelaContabil_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_TabelaContabil.Validating

		Try

			' The lookup runs only when the text differs from txt_DescCampo.
			If txt_TabelaContabil.Text <> txt_DescCampo Then

				If IsNumeric(txt_TabelaContabil.Text) Then

					frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil."
					Application.DoEvents()

					Dim RsTabeContabil As New ADODB.Recordset
					With RsTabeContabil
						.ActiveConnection = CnBanco
						.CursorLocation = ADODB.CursorLocationEnum.adUseClient
					End With

					' Only accounting tables whose NR_METODO_USO_MULTIPLA_CONTABILIZACAO is 0 or 2
					' are accepted.
					Dim Texto As String = "SELECT DS_TABELA_CONTABIL FROM DBO.TBL_CONTABIL_TABELA_CONTABIL WHERE CD_TABELA_CONTABIL = " & txt_TabelaContabil.Text & " AND (NR_METODO_USO_MULTIPLA_CONTABILIZACAO = 0 OR NR_METODO_USO_MULTIPLA_CONTABILIZACAO = 2) "

					Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsTabeContabil, Texto)

					Texto = String.Empty

					' An unknown code shows the error icon and cancels validation, which keeps
					' focus on the field.
					If RsTabeContabil.RecordCount = 0 Then
						Call Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
						e.Cancel = True
					Else
						lbl_TabelaContabil.Text = RsTabeContabil.Fields("DS_TABELA_CONTABIL").Value
						Call Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "", ErrorIconAlignment.MiddleLeft)
					End If
					RsTabeContabil.Close()
					RsTabeContabil = Nothing

				Else

					' An empty or non-numeric entry clears both the description and the error icon
					' without querying the database.
					lbl_TabelaContabil.Text = ""
					Call Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "", ErrorIconAlignment.MiddleLeft)
				End If

			End If

		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub txt_Cta_Gerencial_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Cta_Gerencial.GotFocus
		Call ComFocus(Me, txt_Cta_Gerencial, "Código da Conta Gerencial.", 1)
	End Sub

	Private Sub txt_Cta_Gerencial_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Cta_Gerencial.LostFocus

		Call SemFocus(Me, txt_Cta_Gerencial, 1)
	End Sub

	Private Sub txt_Cta_Gerencial_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Cta_Gerencial.KeyDown

		Try

			' The search key opens the managerial-account search through its button handler.
			If e.KeyCode = Cd_Campo_Pesq Then
				Call btn_Cta_Gerencial_Click(sender, e)
			End If

		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

		End Try
	End Sub

End Class
