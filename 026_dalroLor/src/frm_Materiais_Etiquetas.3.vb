' Builds label rows for materials in the temporary table TMP_MATERIAIS_ETIQUETAS, keyed by the
' current user, and shows them in the grid. Get_NFEntrada and Get_NFVenda read the items of one or
' more invoices and insert one row per label copy, taking the material data from SEL_MATERIAIS.
' Carrega_Grid then reads back that user's rows and binds them through Ds_Pesquisa and Bs_Pesquisa
' to dgv_Pesquisa. GerarQrCode gathers serial-numbered items from several _buscaEstoqueServico
' lookups and inserts each with a QR image. FiltroProdutosComAlteracaoDePreco turns the materials
' with price history into an IN clause to append to another WHERE.
Imports Mivorio.Empresarial.BD.Tabelas.Faturamento
Imports Mivorio.Empresarial.Repositorio.Estoque
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Materiais_Etiquetas
	Inherits System.Windows.Forms.Form

#Disable Warning IDE1006 ' Estilos de Nomenclatura
#Enable Warning IDE1006 ' Estilos de Nomenclatura
#Disable Warning IDE1006 ' Estilos de Nomenclatura
#Enable Warning IDE1006 ' Estilos de Nomenclatura

	''' <summary>
	''' Returns a fragment that starts with " AND", so it must be appended to a WHERE that already
	''' exists. If anything fails, Trata_Erros is called and the function falls through, returning
	''' Nothing.
	''' </summary>
	Private Function FiltroProdutosComAlteracaoDePreco() As String
		Try
			Dim produtos As New List(Of Integer)
			produtos = ProdutosComAlteracaoDePreco()

			If produtos.Count = 0 Then
				' An empty "IN()" is not valid SQL Server syntax. Using -1 keeps the clause valid,
				' and it matches no row unless some material has code -1.
				Return " AND CD_MATERIAL IN(-1)"
			End If

			Dim query = " AND CD_MATERIAL IN("
			Dim separador = ","

			' Distinct keeps the first occurrence of each code in order, and the second Select
			' passes values through unchanged. For example, codes {12, 7, 12} give " AND
			' CD_MATERIAL IN(12,7)".
			Return query &
				String.Join(separador, produtos.Distinct().ToList().Select(Function(x) CStr(x)) _
							.Select(Function(t) t)) &
					")"
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
									   System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Function

	''' <summary>
	''' Any failure is rethrown to the caller, where FiltroProdutosComAlteracaoDePreco's handler
	''' reports it.
	''' </summary>
	Private Function ProdutosComAlteracaoDePreco() As List(Of Integer)
		Dim repositorio As New RepositorioBase()
		Dim query As New System.Text.StringBuilder(76)

		Dim where As String = String.Empty
		Try
			If IsDate(txt_DtAlteracao_Inicio.Text) And IsDate(txt_DtAlteracao_Fim.Text) Then
				' Both sides are compared as yyyy-mm-dd text (style 23 on the column), which sorts
				' like the dates themselves, and BETWEEN includes both end days. The range applies
				' only when both dates parse. Only history rows whose price actually changed count.
				where =
					"WHERE (CONVERT(VARCHAR, DT_ATUALIZACAO, 23) BETWEEN " &
				  "CONVERT(VARCHAR, '" & Format(CDate(txt_DtAlteracao_Inicio.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(VARCHAR, '" & Format(CDate(txt_DtAlteracao_Fim.Text), "yyyy-MM-dd") & "', 102))  AND VL_ANTERIOR <> VL_ATUALIZADO"
			End If

			' Without two valid dates there is no WHERE, and every material with any history row
			' is returned. GROUP BY lists each code once.
			query.AppendLine(String.Format("SELECT CD_MATERIAL FROM TBL_MATERIAIS_HISTORICO_MARKUP {0} GROUP BY CD_MATERIAL ", where))
			' Each grouped row's single CD_MATERIAL column comes back as one Integer in the list.
			Return repositorio.BuscarTodosPorQuery(Of Integer)(query.ToString())
		Catch ex As Exception
			Throw
		End Try
	End Function

	''' <summary>
	''' Reloads the grid from the temporary label table, showing only the current user's rows with a
	''' positive material code, ordered by code.
	''' </summary>
	Public Sub Carrega_Grid()
		Try
			Dim _Where As String = ""


			_Where = "(CD_MATERIAL > 0) AND (CD_USUARIO = " & Codigo_Usuario & ")"

			Dim _Cmd_Pesquisa As String

			' CD_ITEM is grouped but not selected. Rows collapse only when the item also matches,
			' so two rows that look identical but have different items both appear.
			_Cmd_Pesquisa = "SELECT CD_MATERIAL, " &
								  "CD_CODBARRA, " &
								  "CD_USUARIO, " &
								  "DS_MATERIAL, " &
								  "VL_VENDA, " &
								  "X_IMPRIMIR, " &
								  "DS_CODBARRA, " &
								  "NR_QUANTIDADE " &
							  "FROM DBO.TMP_MATERIAIS_ETIQUETAS " &
							  "WHERE (" & _Where & ") " &
							  "GROUP BY CD_ITEM, " &
									   "CD_MATERIAL, " &
									   "CD_CODBARRA, " &
									   "CD_USUARIO, " &
									   "DS_MATERIAL, " &
									   "VL_VENDA, " &
									   "X_IMPRIMIR, " &
									   "DS_CODBARRA, " &
									   "NR_QUANTIDADE " &
							  "ORDER BY CD_MATERIAL "

			frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

			Loading_Inicia(False)

			' Clearing first keeps rows from an earlier search out of the dataset before
			' Set_Data_Pesquisa refills the named table.
			Ds_Pesquisa.Clear()
			Set_Data_Pesquisa(_Cmd_Pesquisa, Ds_Pesquisa, "TMP_MATERIAIS_ETIQUETAS", 0)

			Bs_Pesquisa.DataSource = Ds_Pesquisa
			Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("TMP_MATERIAIS_ETIQUETAS").TableName
			dgv_Pesquisa.DataSource = Bs_Pesquisa

			' RowCount is read after binding, so it reflects the rows just fetched.
			If dgv_Pesquisa.RowCount = 0 Then
				MsgBox("Nenhum Registro Localizado." & Chr(13) &
					   "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
			Else
				txt_CodProduto_Inicial.Focus()
			End If

			' Reached on both branches. If an exception occurs earlier, control goes straight to
			' Trata_Erros, and neither Loading_Fim nor the "Pronto." status runs.
			Loading_Fim(False)
			Bs_Pesquisa.MoveFirst()
			_Where = String.Empty
			Dim _Message As String = String.Empty
			frm_Principal.st_Status.Text = "Pronto."
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
									   System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Acts only when the trimmed barcode has 14 characters and the material code, converted to a
	''' number for the comparison, is positive. The guard and the Encriptar call sit outside the
	''' Try, so errors from them reach the caller.
	''' </summary>
	Private Sub AtualizarDsCodigoBarrasEan14(codigoMaterial As String, codigoBarras As String)
		If Trim(codigoBarras).Length = 14 AndAlso Not codigoMaterial <= 0 Then
			Dim repositorioBase As New RepositorioBase()
			Dim codigoBarrasEncriptado = New CodigoEan14().Encriptar(codigoBarras)

			Try
				' The value returned by Encriptar is stored, not the raw barcode. Single quotes
				' are doubled so they stay inside the SQL literal.
				repositorioBase.Query(String.Format("UPDATE TBL_MATERIAIS SET DS_CODBARRA = '{0}' WHERE CD_MATERIAL = {1}",
													codigoBarrasEncriptado.Replace("'", "''"), codigoMaterial))
				' Runs after the UPDATE with the same CD_MATERIAL condition on TBL_MATERIAIS.
				GravarMD5(String.Format("CD_MATERIAL = {0}", codigoMaterial), "TBL_MATERIAIS", "")
			Catch ex As Exception
				Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
									   System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
			End Try
		End If
	End Sub

	Private Async Sub Gerar_Etiquetas()
		Try
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
									System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Async Sub Relatorio()
		Try
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
									System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub ImprimirQrCodeEtiqueta()
		Centra_Relatorio("rel_Materiais_Etiquetas_6_QRCode.lay", "ETIQUETAS", "Etiquetas de Materiais.", Nothing, "", 0)
	End Sub

	Private Async Function GetImageAsByteArray(urlImage As String, urlBase As String) As Task(Of Byte())
	End Function

	''' <summary>
	''' Looks columns up by name, so it needs the grid already bound. A missing column yields
	''' Nothing, and the resulting error goes to Trata_Erros. Turning off AutoGenerateColumns keeps
	''' the current columns on later rebinds.
	''' </summary>
	Private Sub Alinha_Header()
		Try
			With dgv_Pesquisa
				.Columns("VL_VENDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
				.Columns("X_IMPRIMIR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
				.AutoGenerateColumns = False
			End With
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
								   System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Accepts several entry codes separated by semicolons. For example, "101;102" passes the
	''' numeric test as "101102" and becomes "IN (101,102)" in the query.
	''' </summary>
	Private Sub Get_NFEntrada()
		Dim _Rst_Rotina As ADODB.Recordset = Nothing
		Try
			If Not IsNumeric(txt_NFEntrada.Text.Replace(";", String.Empty)) Then Exit Sub

			frm_Principal.st_Status.Text = "Aguarde... Pesquisando NF Entrada."
			' Lets the status label repaint before the query blocks the UI thread.
			Application.DoEvents()

			' The quantity is held as text, so a decimal becomes a culture-formatted string. The
			' Replace in the INSERT turns "2,5" into "2.5" for SQL.
			Dim _Qtde As String = 0
			Dim flag_Produto_Sem_Quantidade As Boolean = False

			_Rst_Rotina = New ADODB.Recordset
			Dim _Cmd_Insert As String

			With _Rst_Rotina
				.ActiveConnection = CnBanco
				' A client-side cursor gives RecordCount a real count; ADO reports -1 for
				' forward-only server cursors.
				.CursorLocation = ADODB.CursorLocationEnum.adUseClient

				_Cmd_Insert = "SELECT CD_MATERIAL, " &
										"DS_MATERIAL, " &
										"CD_ITEM, " &
										"CD_LOTE, " &
										"DS_LOTE, " &
										"NR_QUANTIDADE, " &
										"NR_QUANTIDADE_CONVERTIDA, " &
										"CD_ENTRADA " &
								  "FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " &
								  "WHERE CD_ENTRADA IN (" & txt_NFEntrada.Text.Replace(";", ",") & ")"

				Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, _Rst_Rotina, _Cmd_Insert)

				_Cmd_Insert = String.Empty

				If .RecordCount > 0 Then
					' Yes takes each item's invoice quantity as the label count. No prints one
					' label per item line.
					If MsgBox("Gerar Quantidades de Acordo com a Nota Fiscal?", MsgBoxStyle.YesNo + MsgBoxStyle.Question,
					   My.Application.Info.Title) = MsgBoxResult.Yes Then
						flag_Produto_Sem_Quantidade = True
					End If

					frm_Principal.st_Status.Text = "Aguarde... Gravando Etiquetas NF Entrada."
					Application.DoEvents()

					Do While Not .EOF

						txt_Produto.Text = .Fields("CD_MATERIAL").Value
						lbl_Produto.Text = .Fields("DS_MATERIAL").Value

						If flag_Produto_Sem_Quantidade Then
							' The converted quantity is preferred when it is positive; otherwise
							' the raw invoice quantity is used.
							If .Fields("NR_QUANTIDADE_CONVERTIDA").Value > 0 Then
								_Qtde = CDbl(.Fields("NR_QUANTIDADE_CONVERTIDA").Value)
							Else
								_Qtde = CDbl(.Fields("NR_QUANTIDADE").Value)
							End If
						Else
							_Qtde = 1
						End If

						' The loop runs once per label copy. A quantity of 3 inserts three rows,
						' each storing NR_QUANTIDADE 3. A quantity of 0 inserts nothing.
						For _Soma As Integer = 0 To _Qtde - 1
							' The INSERT takes the invoice, item and lot from the recordset and
							' everything else from SEL_MATERIAIS for the material just placed in
							' txt_Produto. If that view lacks the material, no row is added.
							' DS_ABREVIATURA fills DS_UNIDADE, and X_IMPRIMIR starts as 1.
							CnBanco.Execute(("INSERT INTO DBO.TMP_MATERIAIS_ETIQUETAS (CD_NF_ENTRADA, " &
																   "CD_MATERIAL, " &
																   "CD_USUARIO, " &
																   "CD_ITEM, " &
																   "CD_LOTE, " &
																   "DS_LOTE, " &
																   "CD_CODBARRA, " &
																   "CD_IDENTIFICACAO, " &
																   "CD_INTELIGENTE, " &
																   "CD_UNIDADE, " &
																   "DS_UNIDADE, " &
																   "DS_MATERIAL, " &
																   "DS_LOCALIZACAO_ESTOQUE, " &
																   "DS_LOCALIZACAO_ESTOQUE_CADASTRO, " &
																   "DS_GRUPO, " &
																   "DS_SUBGRUPO, " &
																   "X_IMPRIMIR, " &
																   "VL_VENDA, " &
																   "NR_QUANTIDADE, " &
																   "DS_CODBARRA)" &
								"SELECT " &
								  (_Rst_Rotina.Fields("CD_ENTRADA").Value) & ", " &
								  "CD_MATERIAL, " &
								  Codigo_Usuario & ", " &
								  (_Rst_Rotina.Fields("CD_ITEM").Value) & ", " &
								  IIf(IsNumeric(_Rst_Rotina.Fields("CD_LOTE").Value), (_Rst_Rotina.Fields("CD_LOTE").Value), "NULL") & ", " &
								  IIf(Not IsDBNull(_Rst_Rotina.Fields("DS_LOTE").Value), "'" & Replace(Convert.ToString(_Rst_Rotina.Fields("DS_LOTE").Value), "'", "''") & "'", "NULL") & ", " &
								  "CD_CODBARRA, " &
								  "CD_IDENTIFICACAO, " &
								  "CD_INTELIGENTE, " &
								  "CD_UNIDADE, " &
								  "DS_ABREVIATURA, " &
								  "DS_MATERIAL, " &
								  "DS_LOCALIZACAO_ESTOQUE, " &
								  "DS_LOCALIZACAO_ESTOQUE_CADASTRO, " &
								  "DS_GRUPO, " &
								  "DS_SUBGRUPO, " &
								  "1, " &
								   "VL_VENDA, " &
								   (Replace(_Qtde, ",", ".")) & " " &
								   ", DS_CODBARRA " &
								  "FROM DBO.SEL_MATERIAIS " &
								  "WHERE (CD_MATERIAL = " & txt_Produto.Text & ")"))
						Next
						' The cursor advances before the boxes are cleared, so the next pass
						' writes the next item's code into txt_Produto.
						.MoveNext()
						txt_Produto.Text = ""
						lbl_Produto.Text = ""
						_Qtde = 0
					Loop
				End If

				.Close()
				_Rst_Rotina = Nothing
			End With

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
									   System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
			' On success the recordset is closed inside the With. This line closes it only when an
			' error left it open.
			If _Rst_Rotina IsNot Nothing AndAlso _Rst_Rotina.State <> ADODB.ObjectStateEnum.adStateClosed Then _Rst_Rotina.Close()
		End Try
	End Sub

	''' <summary>
	''' Unlike the recordset readers, each invoice box must hold a single integer or be empty.
	''' Convert.ToInt32 throws on a list like "1;2", and nothing here catches it.
	''' </summary>
	Private Sub GerarQrCode(codigoMateriais As List(Of Integer))
		Dim etiquetas = New List(Of TmpMateriaisEtiquetas)()
		Dim etiquetasFiltradasNumerosSerie = New List(Of TmpMateriaisEtiquetas)()

		Dim codigoNotaEntrada = If(String.IsNullOrEmpty(txt_NFEntrada.Text), 0, Convert.ToInt32(txt_NFEntrada.Text))
		Dim codigoNotaSaida = If(String.IsNullOrEmpty(txt_NFVenda.Text), 0, Convert.ToInt32(txt_NFVenda.Text))
		Dim codigoOutrasNotas = If(String.IsNullOrEmpty(txt_NFOutras.Text), 0, Convert.ToInt32(txt_NFOutras.Text))

		' When any invoice code is given, only the entry and other-invoice lookups with a positive
		' code run. A sale code alone therefore skips both. With no codes, both run with 0.
		If codigoNotaEntrada <> 0 OrElse codigoNotaSaida <> 0 OrElse codigoOutrasNotas <> 0 Then
			If codigoNotaEntrada > 0 Then
				_buscaEstoqueServico.BuscarEntradaNumeroSerie(codigoMateriais, Codigo_Usuario, Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.Autorizada, codigoNotaEntrada).ForEach(
					Sub(etiqueta As TmpMateriaisEtiquetas)
						etiquetas.Add(etiqueta)
					End Sub)
			End If

			If codigoOutrasNotas > 0 Then
				_buscaEstoqueServico.BuscarOutrasNotasNumeroSerie(codigoMateriais, Codigo_Usuario, Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.Autorizada, codigoOutrasNotas).ForEach(
					Sub(etiqueta)
						etiquetas.Add(etiqueta)
					End Sub)
			End If
		Else
			_buscaEstoqueServico.BuscarEntradaNumeroSerie(codigoMateriais, Codigo_Usuario, Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.Autorizada, 0).ForEach(
				Sub(etiqueta As TmpMateriaisEtiquetas)
					etiquetas.Add(etiqueta)
				End Sub)

			_buscaEstoqueServico.BuscarOutrasNotasNumeroSerie(codigoMateriais, Codigo_Usuario, Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.Autorizada, 0).ForEach(
				Sub(etiqueta)
					etiquetas.Add(etiqueta)
				End Sub)
		End If

		' The order-item and invoice lookups run in every case, adding to the same list.
		_buscaEstoqueServico.BuscarPedidoItemNumeroSerie(codigoMateriais, Codigo_Usuario, 1).ForEach(
			Sub(etiqueta As TmpMateriaisEtiquetas)
				etiquetas.Add(etiqueta)
			End Sub)

		_buscaEstoqueServico.BuscarNotaFiscalNumeroSerie(codigoMateriais, Codigo_Usuario, Mivorio.Empresarial.Utilitarios.Enums.Faturamento.EStatusLancamento.Autorizada).ForEach(
			Sub(etiqueta As TmpMateriaisEtiquetas)
				etiquetas.Add(etiqueta)
			End Sub)

		' Items without a serial number are dropped before any QR code is generated or inserted.
		etiquetas = etiquetas.Where(Function(etiqueta) Not String.IsNullOrEmpty(etiqueta.NumeroSerie)).ToList()


		For Each etiqueta As TmpMateriaisEtiquetas In etiquetas
			' Each serial becomes a QR image at size 200, converted to WMF bytes, and each label
			' is inserted individually.
			etiqueta.Qrcode = UtilitarioImagem.ConverterImagemWmf(UtilitarioImagem.GerarQRCode(etiqueta.NumeroSerie, 200)).ToArray()
			_buscaEstoqueServico.InserirTmpMateriaisEtiquetas(etiqueta)
		Next
	End Sub

	''' <summary>
	''' Mirrors Get_NFEntrada for sale invoices keyed by CD_LANCAMENTO and writes CD_NF_VENDA. It
	''' has no converted quantity, so a Yes answer always uses NR_QUANTIDADE.
	''' </summary>
	Private Sub Get_NFVenda()
		Dim _Rst_Rotina As ADODB.Recordset = Nothing
		Try
			If Not IsNumeric(txt_NFVenda.Text.Replace(";", String.Empty)) Then Exit Sub


			Dim _Qtde As String = 0
			Dim flag_Produto_Sem_Quantidade As Boolean = False

			frm_Principal.st_Status.Text = "Aguarde... Pesquisando NF Venda."
			Application.DoEvents()

			_Rst_Rotina = New ADODB.Recordset
			Dim _Cmd_Insert As String

			With _Rst_Rotina
				.ActiveConnection = CnBanco
				.CursorLocation = ADODB.CursorLocationEnum.adUseClient

				_Cmd_Insert = "SELECT CD_MATERIAL, " &
									   "DS_MATERIAL, " &
									   "CD_ITEM, " &
									   "CD_LOTE, " &
									   "DS_LOTE, " &
									   "NR_QUANTIDADE, " &
									   "CD_LANCAMENTO " &
							   "FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS " &
							   "WHERE CD_LANCAMENTO IN (" & txt_NFVenda.Text.Replace(";", ",") & ")"

				Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, _Rst_Rotina, _Cmd_Insert)

				_Cmd_Insert = String.Empty

				If .RecordCount > 0 Then

					If MsgBox("Gerar Quantidades de Acordo com a Nota Fiscal?", MsgBoxStyle.YesNo + MsgBoxStyle.Question,
						  My.Application.Info.Title) = MsgBoxResult.Yes Then
						flag_Produto_Sem_Quantidade = True
					End If

					frm_Principal.st_Status.Text = "Aguarde... Gravando Etiquetas NF Venda."
					Application.DoEvents()

					' Each item line is handled like the entry version: the material goes into
					' txt_Produto for the INSERT's WHERE, then one row is inserted per copy.
					Do While Not .EOF

						txt_Produto.Text = .Fields("CD_MATERIAL").Value
						lbl_Produto.Text = .Fields("DS_MATERIAL").Value

						If flag_Produto_Sem_Quantidade Then
							_Qtde = CDbl(.Fields("NR_QUANTIDADE").Value)
						Else
							_Qtde = 1
						End If


						For _Soma As Integer = 0 To _Qtde - 1
							CnBanco.Execute(("INSERT INTO DBO.TMP_MATERIAIS_ETIQUETAS (CD_NF_VENDA, " &
																			"CD_MATERIAL, " &
																			"CD_USUARIO, " &
																			"CD_ITEM, " &
																			"CD_LOTE, " &
																			"DS_LOTE, " &
																			"CD_CODBARRA, " &
																			"CD_IDENTIFICACAO, " &
																			"CD_INTELIGENTE, " &
																			"CD_UNIDADE, " &
																			"DS_UNIDADE, " &
																			"DS_MATERIAL, " &
																			 "DS_LOCALIZACAO_ESTOQUE, " &
																			 "DS_LOCALIZACAO_ESTOQUE_CADASTRO, " &
																			"DS_GRUPO, " &
																			"DS_SUBGRUPO, " &
																			"X_IMPRIMIR, " &
																			"VL_VENDA, " &
																			"NR_QUANTIDADE, " &
																   "DS_CODBARRA)" &
									"SELECT " &
									  (.Fields("CD_LANCAMENTO").Value) & ", " &
									  "CD_MATERIAL, " &
									  Codigo_Usuario & ", " &
									  (.Fields("CD_ITEM").Value) & ", " &
									  IIf(IsNumeric(.Fields("CD_LOTE").Value), (.Fields("CD_LOTE").Value), "NULL") & ", " &
									  IIf(Not IsDBNull(.Fields("DS_LOTE").Value), "'" & Replace(Convert.ToString(.Fields("DS_LOTE").Value), "'", "''") & "'", "NULL") & ", " &
									  "CD_CODBARRA, " &
									  "CD_IDENTIFICACAO, " &
									  "CD_INTELIGENTE, " &
									  "CD_UNIDADE, " &
									  "DS_ABREVIATURA, " &
									  "DS_MATERIAL, " &
									  "DS_LOCALIZACAO_ESTOQUE, " &
									  "DS_LOCALIZACAO_ESTOQUE_CADASTRO, " &
									  "DS_GRUPO, " &
									  "DS_SUBGRUPO, " &
									  "1, " &
									   "VL_VENDA, " &
									   (Replace(_Qtde, ",", ".")) & " " &
									   ",DS_CODBARRA " &
									  "FROM DBO.SEL_MATERIAIS " &
									  "WHERE (CD_MATERIAL = " & txt_Produto.Text & ")"))
						Next

						.MoveNext()
						txt_Produto.Text = "" ' Limpa Box 
						lbl_Produto.Text = ""
					Loop

				End If

				.Close()
				_Rst_Rotina = Nothing

			End With

			Exit Sub

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " &
									   System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
			' Closes a recordset left open when an error interrupts the loop.
			If _Rst_Rotina IsNot Nothing AndAlso _Rst_Rotina.State <> ADODB.ObjectStateEnum.adStateClosed Then _Rst_Rotina.Close()
		End Try
	End Sub

End Class
