' Part of an inbound purchase-invoice form that turns an entry's withheld taxes into payable
' titles, fills in a missing electronic invoice key, and supports cash opening.
' Gera_Contas_APagar_Retidos reads the withheld-tax row(s) for the entry shown in lbl_Cod and, for
' each withheld tax type configured for the company, inserts one payable title header plus a
' single installment. Atualiza_ChaveNFe_Entrada copies the key from TBL_NOTAS_EMITIDAS onto the
' entry, but only when the entry points to a note there and has no key of its own. The last two
' members build a cash-opening prompt and save a cash history record for the current user.
#Region "Imports"

Imports System.Reflection
Imports System.Text
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Enumeradores
Imports Mivorio.Empresarial.BD.Tabelas.Estoque
Imports Mivorio.Empresarial.BD.Tabelas.Faturamentos
Imports Mivorio.Empresarial.BD.Tabelas.Finaceiro
Imports Mivorio.Empresarial.BD.Tabelas.Gestao
Imports Mivorio.Empresarial.Entities.Faturamentos.NotaFiscalEntradaEstoqueItem
Imports Mivorio.Empresarial.Integracao.BigData
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports Mivorio.Empresarial.Negocios.Contabilidade.Processo
Imports Mivorio.Empresarial.Negocios.DocumentosEletronicos.Processo
Imports Mivorio.Empresarial.Negocios.DocumentosEletronicos.ValueObject
Imports Mivorio.Empresarial.Negocios.Faturamentos.Calculo
Imports Mivorio.Empresarial.Negocios.Faturamentos.Processo
Imports Mivorio.Empresarial.Negocios.Faturamentos.ValueObject
Imports Mivorio.Empresarial.Negocios.Financeiro.Processo
Imports Mivorio.Empresarial.Negocios.Gestao.Processo
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Gestao
Imports Mivorio.Empresarial.UI.Faturamentos.Processo
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enumeradores
Imports Mivorio.Livro
Imports Mivorio.Modelo
Imports Mivorio.Negocios.Estoque
Imports Mivorio.Negocios.Faturamentos
Imports Mivorio.ServicosBancarios

#End Region

Partial Public Class frm_NotaFiscal_Entrada
	Inherits System.Windows.Forms.Form

#Region "Atributos"

#End Region

#Region "Métodos"

	''' <summary>
	''' Loops the entry's withheld-tax rows and, inside that loop, the company's withheld-tax
	''' configuration rows. It picks the amount and dates for each configured tax and works out a
	''' due date. A header and an installment are written only when the amount is positive.
	''' </summary>
	Private Sub Gera_Contas_APagar_Retidos()
		Dim oRsNotasFiscaisItens As New ADODB.Recordset
		Dim rsCadastroTitulos As New ADODB.Recordset
		Try

			' The whole method does nothing unless this form flag is set.
			If Not Me.X_Gerar_CP_Imposto_Retido Then
				Return
			End If

			Dim Sql As String = ""
			Dim lngCD_Titulo As Long
			Dim X_Valor As String = "0"
			Dim X_DT_Vencimento As String = ""
			Dim X_DT_Emissao As String = ""
			Dim X_DT_Pagamento As String = ""

			With oRsNotasFiscaisItens
				.ActiveConnection = ConexaoBd.CnBanco
				.CursorLocation = ADODB.CursorLocationEnum.adUseClient
			End With

			' CLng fails on a non-numeric code, and the Catch below reports it before anything is
			' inserted.
			Sql = "SELECT * FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO WHERE " &
				  "CD_ENTRADA  = " & CStr(CLng(Me.lbl_Cod.Text))
			Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, oRsNotasFiscaisItens, Sql)
			Sql = String.Empty

			If oRsNotasFiscaisItens.RecordCount > 0 Then

				With rsCadastroTitulos
					.ActiveConnection = ConexaoBd.CnBanco
					.CursorLocation = ADODB.CursorLocationEnum.adUseClient
				End With

				Do While oRsNotasFiscaisItens.EOF = False

					' The configuration query does not depend on the current entry row, so the
					' same rows are read again on each outer pass. The recordset is closed first
					' so it can be reopened.
					If rsCadastroTitulos.State = ADODB.ObjectStateEnum.adStateOpen Then rsCadastroTitulos.Close()

					Sql = "SELECT * FROM DBO.SEL_EMPRESAS_CONFIGURACAO_IMPOSTOS_RETIDOS_GERAR_CP WHERE CD_EMPRESA = " & Codigo_Empresa
					Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsCadastroTitulos, Sql)
					Sql = String.Empty

					If rsCadastroTitulos.RecordCount > 0 Then

						Do While rsCadastroTitulos.EOF = False

							' A null NR_TIPO_DATA falls back to EmissaoLancamento, which makes the
							' launch date equal the emission date further down.
							Dim DataBase As TipoDataImpostoRetido = TipoDataImpostoRetido.EmissaoLancamento
							If Not IsDBNull(rsCadastroTitulos.Fields("NR_TIPO_DATA").Value) Then
								DataBase = CType(rsCadastroTitulos.Fields("NR_TIPO_DATA").Value, TipoDataImpostoRetido)
							End If

							' A tax name not listed here leaves X_Valor at 0 from the reset below,
							' so no title is written for that configuration row. A null VL_ column
							' makes CDbl throw and ends the method in the Catch.
							Select Case rsCadastroTitulos.Fields("DS_TIPO_IMPOSTO_RETIDO").Value

								Case "INSS"
									X_Valor = CDbl(oRsNotasFiscaisItens.Fields("VL_INSS").Value)
									X_DT_Vencimento = If(IsDBNull(oRsNotasFiscaisItens.Fields("DT_PAGAMENTO_INSS").Value), "", oRsNotasFiscaisItens.Fields("DT_PAGAMENTO_INSS").Value)
									X_DT_Emissao = If(IsDBNull(oRsNotasFiscaisItens.Fields("DT_PAGAMENTO_INSS").Value), "", oRsNotasFiscaisItens.Fields("DT_PAGAMENTO_INSS").Value)

								Case "ISSQN"
									X_Valor = CDbl(oRsNotasFiscaisItens.Fields("VL_ISSQN").Value)
									X_DT_Vencimento = If(IsDBNull(oRsNotasFiscaisItens.Fields("DT_PAGAMENTO_ISSQN").Value), "", oRsNotasFiscaisItens.Fields("DT_PAGAMENTO_ISSQN").Value)
									X_DT_Emissao = If(IsDBNull(oRsNotasFiscaisItens.Fields("DT_PAGAMENTO_ISSQN").Value), "", oRsNotasFiscaisItens.Fields("DT_PAGAMENTO_ISSQN").Value)

								Case "IRRF"
									X_Valor = CDbl(oRsNotasFiscaisItens.Fields("VL_IRRF").Value)
									X_DT_Emissao = If(IsDBNull(oRsNotasFiscaisItens.Fields("DT_PAGAMENTO_IRRF").Value), "", oRsNotasFiscaisItens.Fields("DT_PAGAMENTO_IRRF").Value)
									X_DT_Vencimento = If(IsDBNull(oRsNotasFiscaisItens.Fields("DT_PAGAMENTO_IRRF").Value), "", oRsNotasFiscaisItens.Fields("DT_PAGAMENTO_IRRF").Value)

								Case "PIS"
									X_Valor = CDbl(oRsNotasFiscaisItens.Fields("VL_PIS").Value)
									X_DT_Emissao = If(IsDBNull(oRsNotasFiscaisItens.Fields("DT_PAGAMENTO_PIS").Value), "", oRsNotasFiscaisItens.Fields("DT_PAGAMENTO_PIS").Value)
									X_DT_Vencimento = If(IsDBNull(oRsNotasFiscaisItens.Fields("DT_PAGAMENTO_PIS").Value), "", oRsNotasFiscaisItens.Fields("DT_PAGAMENTO_PIS").Value)

								Case "COFINS"
									X_Valor = CDbl(oRsNotasFiscaisItens.Fields("VL_COFINS").Value)
									X_DT_Emissao = If(IsDBNull(oRsNotasFiscaisItens.Fields("DT_PAGAMENTO_COFINS").Value), "", oRsNotasFiscaisItens.Fields("DT_PAGAMENTO_COFINS").Value)
									X_DT_Vencimento = If(IsDBNull(oRsNotasFiscaisItens.Fields("DT_PAGAMENTO_COFINS").Value), "", oRsNotasFiscaisItens.Fields("DT_PAGAMENTO_COFINS").Value)

								Case "CSLL"
									X_Valor = CDbl(oRsNotasFiscaisItens.Fields("VL_CSLL").Value)
									X_DT_Emissao = If(IsDBNull(oRsNotasFiscaisItens.Fields("DT_PAGAMENTO_CSLL").Value), "", oRsNotasFiscaisItens.Fields("DT_PAGAMENTO_CSLL").Value)
									X_DT_Vencimento = If(IsDBNull(oRsNotasFiscaisItens.Fields("DT_PAGAMENTO_CSLL").Value), "", oRsNotasFiscaisItens.Fields("DT_PAGAMENTO_CSLL").Value)

								' CSRF is one title for the sum of three taxes, e.g. CSLL 10 + PIS
								' 6.5 + COFINS 30 = 46.5. Its dates are taken from the PIS date.
								Case "CSRF"
									X_Valor = CDbl(oRsNotasFiscaisItens.Fields("VL_CSLL").Value) +
											  CDbl(oRsNotasFiscaisItens.Fields("VL_PIS").Value) +
											  CDbl(oRsNotasFiscaisItens.Fields("VL_COFINS").Value)
									X_DT_Emissao = If(IsDBNull(oRsNotasFiscaisItens.Fields("DT_PAGAMENTO_PIS").Value), "", oRsNotasFiscaisItens.Fields("DT_PAGAMENTO_PIS").Value)
									X_DT_Vencimento = If(IsDBNull(oRsNotasFiscaisItens.Fields("DT_PAGAMENTO_PIS").Value), "", oRsNotasFiscaisItens.Fields("DT_PAGAMENTO_PIS").Value)

							End Select

							' This overrides the dates taken from the view. Any other value of
							' NR_CALCULO_VENCIMENTO keeps the view's dates.
							Select Case rsCadastroTitulos.Fields("NR_CALCULO_VENCIMENTO").Value

								Case = DataCalculoVencimento.DataEmissaoNF
									' The due date is one month after the form's emission date.
									' AddMonths clamps the day, so the 31st of one month becomes
									' the last day of the next month.
									X_DT_Emissao = Me.txt_DtEmissao.Text
									X_DT_Pagamento = Me.txt_DtEntrada.Text
									X_DT_Vencimento = Format(CDate(X_DT_Emissao).AddMonths(+1), "yyyy-MM-dd")

								Case = DataCalculoVencimento.DataVencimentoNF 'Acrescenta os Dias por Condições de Pagamentos

									' Uses the Dias of the first payment interval for the form's
									' payment method. Example: emission on the 10th with 20 days
									' gives the 30th, then one month is added. If no interval
									' matches, reading Dias throws and the Catch handles it.
									Dim dias As Integer = _contextoIoc.BuscarTodosRegistros(Of InvervaloFormaPagamento)(Function(x) x.CodigoFormaPagamento = CDbl(txt_FrPagto.Text)).FirstOrDefault().Dias
									Dim calculo As Date = CDate(Me.txt_DtEmissao.Text).AddDays(dias)
									X_DT_Vencimento = Format(calculo.AddMonths(+1), "yyyy-MM-dd")

							End Select
							' X_DT_Pagamento is only set in the DataEmissaoNF branch. Otherwise it
							' stays empty and is replaced here by the emission date.
							If DataBase = TipoDataImpostoRetido.EmissaoLancamento OrElse X_DT_Pagamento = "" Then
								X_DT_Pagamento = X_DT_Emissao
							End If

							' A zero or negative amount produces no title, which also skips taxes
							' with nothing withheld.
							If CDbl(X_Valor) > 0 Then

								If CDbl(rsCadastroTitulos.Fields("NR_DIA_VENCIMENTO").Value) > 0 Then
									' Forces the configured day of month, capped at the month's
									' length. Day 31 on a due date in a 30-day month gives the
									' 30th. The result is rebuilt as day/month/year text.
									X_DT_Vencimento = Format$(Math.Min(CDbl(rsCadastroTitulos.Fields("NR_DIA_VENCIMENTO").Value), DateTime.DaysInMonth(Year(X_DT_Vencimento), Month(X_DT_Vencimento))), "00") & "/" &
													  Format$(CDbl(Month(X_DT_Vencimento)), "00") & "/" &
													  Year((X_DT_Vencimento))
								End If

								frm_Principal.st_Status.Text = "Aguarde... Gerando Cabeçalho Titulos a Pagar."
								' Lets the status bar repaint while the loop keeps running on the
								' UI thread.
								Call System.Windows.Forms.Application.DoEvents()

								Dim X_ObsFins As String = String.Format("Imposto Retido NF Compra {0}", rsCadastroTitulos.Fields("DS_TIPO_IMPOSTO_RETIDO").Value)
								' The supplier name comes from the repository by the code in
								' txt_Fornecedor. The combined text goes into DS_REFERENTE.
								Dim ObsLancamento As String = String.Format("{0}, Doc: {1}, Fornecedor: {2}", X_ObsFins, txt_Documento.Text, _repositorioFaturamento.BuscarEntidadeLancamento(CInt(txt_Fornecedor.Text)).Nome)

								' Text values have their single quotes doubled. The amount's
								' decimal comma is turned into a dot so the SQL literal parses,
								' e.g. 46,5 becomes 46.5.
								ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TBL_FINANCEIRO_TITULOS_APAGAR( " &
											"     CD_EMPRESA, " &
											"        CD_FILIAL, " &
											"           CD_FORNECEDOR, " &
											"      CD_CARTEIRA, " &
											"       CD_FORMA_PAGAMENTO, " &
											"         CD_ORIGEM_DADOS, " &
											"          CD_USUARIO, " &
											"       CD_USUARIOAT, " &
											"          DT_EMISSAO, " &
											"        DT_LANCAMENTO, " &
											"            DS_OBS, " &
											"        DS_REFERENTE, " &
											"      CD_ENTRADA_COMPRA, " &
											"        NR_DOCUMENTO, " &
											"          VL_TITULO, " &
											"          DS_ESPECIE) " &
										   $"VALUES 	    		       		          ({Codigo_Empresa}, {CLng(txt_Filial.Text)}, {rsCadastroTitulos.Fields("CD_ENTIDADE").Value}, {rsCadastroTitulos.Fields("CD_CARTEIRA").Value}, {rsCadastroTitulos.Fields("CD_FORMA_PAGAMENTO").Value}, 	36, {Codigo_Usuario}, {Codigo_Usuario}, {FormatStandardDateTime(X_DT_Emissao)}, {FormatStandardDateTime(X_DT_Pagamento)}, '{X_ObsFins.Replace("'", "''")}',  '{ObsLancamento.Replace("'", "''")}', {CLng(lbl_Cod.Text)} , {CLng(txt_Documento.Text)},  {Replace(CStr(CDbl(X_Valor)), ",", ".")}, '{Convert.ToString(oRsNotasFiscaisItens.Fields("DS_ESPECIE").Value).Replace("'", "''")}')", Missing.Value)

								' This must run straight after the header insert, because the
								' installment below is keyed to the identity it returns.
								lngCD_Titulo = Busca_Identity("TBL_FINANCEIRO_TITULOS_APAGAR")

								frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas do Titulos a Pagar."
								Call System.Windows.Forms.Application.DoEvents()

								' Each title gets exactly one installment, number 1, carrying the
								' full amount and the computed due date.
								ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS(
														    CD_LANCAMENTO,
														    NR_PARCELA,
														    CD_USUARIO,
														    CD_USUARIOAT,
														    DT_VENCIMENTO,
														    VL_PARCELA)
														VALUES								  	
														($" & CStr(lngCD_Titulo) & " ,
														 1,		
														 " & Codigo_Usuario & ",
														 " & Codigo_Usuario & ",					
														 " & FormatStandardDateTime(X_DT_Vencimento) & ", " & Replace(CStr(CDbl(X_Valor)), ",", ".") & ")", Missing.Value)

							End If

							' Reset so the next configuration row does not inherit this row's
							' amount or launch date. The emission and due dates are not reset.
							X_Valor = 0
							X_DT_Pagamento = ""

							rsCadastroTitulos.MoveNext()

						Loop

					End If

					' Advances to the next withheld-tax row for the same entry.
					oRsNotasFiscaisItens.MoveNext()

				Loop

			End If

			If oRsNotasFiscaisItens.State = ADODB.ObjectStateEnum.adStateOpen Then oRsNotasFiscaisItens.Close()
			oRsNotasFiscaisItens = Nothing
			lngCD_Titulo = Nothing

			frm_Principal.st_Status.Text = "Pronto. Titulos Gerados com Sucesso."
			Call System.Windows.Forms.Application.DoEvents()


		Catch ex As System.Exception
			' Errors are reported, not rethrown. Titles inserted before the failure stay in place,
			' since the inserts run directly on the connection with no transaction here.
			Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		Finally
			' After a normal run the items recordset is already Nothing, hence the check. The
			' configuration recordset is only closed here.
			If oRsNotasFiscaisItens IsNot Nothing AndAlso oRsNotasFiscaisItens.State = ADODB.ObjectStateEnum.adStateOpen Then oRsNotasFiscaisItens.Close()
			If rsCadastroTitulos.State = ADODB.ObjectStateEnum.adStateOpen Then rsCadastroTitulos.Close()
		End Try
	End Sub

	''' <summary>
	''' Fills NR_CHAVE_NFE on the entry from the linked issued note. It does nothing when the entry
	''' has no linked note, already has a non-blank key, or the note has no key.
	''' </summary>
	Private Sub Atualiza_ChaveNFe_Entrada(codigoEntrada As String)

		Dim rsChaveNota As New ADODB.Recordset
		Dim rsChaveEntrada As New ADODB.Recordset
		Try

			Dim Sql As String = String.Empty

			With rsChaveEntrada
				.ActiveConnection = ConexaoBd.CnBanco
				.CursorLocation = ADODB.CursorLocationEnum.adUseClient

				If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

				Sql = "SELECT CD_NOTA_EMITIDA, NR_CHAVE_NFE FROM dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = " & CStr(CLng(codigoEntrada))

				Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rsChaveEntrada, Sql)
				Sql = String.Empty

				If .RecordCount > 0 Then

					' Only entries with a CD_NOTA_EMITIDA reference have a source to copy the key
					' from.
					If Not IsDBNull(rsChaveEntrada.Fields("CD_NOTA_EMITIDA").Value) Then

						Dim chaveNfe As String = String.Empty

						If Not IsDBNull(rsChaveEntrada.Fields("NR_CHAVE_NFE").Value) Then
							chaveNfe = CType(rsChaveEntrada.Fields("NR_CHAVE_NFE").Value, String)
						End If

						' A key that is already present, ignoring spaces, is kept as it is. The
						' Finally block still closes the open recordset.
						If Trim(chaveNfe) <> "" Then
							Return
						End If

						With rsChaveNota
							.ActiveConnection = ConexaoBd.CnBanco
							.CursorLocation = ADODB.CursorLocationEnum.adUseClient

							If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

							Sql = "SELECT NR_CHAVE_NFE FROM dbo.TBL_NOTAS_EMITIDAS WHERE CD_NOTA = " & rsChaveEntrada.Fields("CD_NOTA_EMITIDA").Value
							Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rsChaveNota, Sql)
							Sql = String.Empty

							If .RecordCount > 0 Then
								If Not IsDBNull(rsChaveNota.Fields("NR_CHAVE_NFE").Value) Then
									' Quotes in the key are doubled before it is placed in the
									' UPDATE literal.
									ConexaoBd.CnBanco.Execute("UPDATE dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA SET NR_CHAVE_NFE = '" & Replace(CStr(rsChaveNota.Fields("NR_CHAVE_NFE").Value), "'", "''") & "' WHERE CD_ENTRADA = " & CStr(CLng(codigoEntrada)), Missing.Value)
								End If
							End If
						End With

					End If


				End If

			End With

		Catch ex As System.Exception
			Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		Finally
			If rsChaveNota.State = ADODB.ObjectStateEnum.adStateOpen Then rsChaveNota.Close()
			If rsChaveEntrada.State = ADODB.ObjectStateEnum.adStateOpen Then rsChaveEntrada.Close()
		End Try
	End Sub

	''' <summary>
	''' Message for asking whether to open the cash register when none is open. Each sentence ends
	''' with a line break.
	''' </summary>
	Private Function RetornarTextoAberturaCaixa() As String
		Dim sb As New StringBuilder

		sb.AppendLine("Não foi encontrado um Caixa em Aberto")
		sb.AppendLine("Deseja realizar a Abertura do Caixa?")

		Return sb.ToString
	End Function

	''' <summary>
	''' Saves an open cash record for the current user. The record has the current time as opening
	''' date, no closing date and a closing value of 0. The opening value is whatever the repository
	''' returns for this user.
	''' </summary>
	Private Sub CadastrarHistoricoCaixa()
		Dim historico As Mivorio.Empresarial.Entities.Financeiro.HistoricoCaixa

		historico = New Mivorio.Empresarial.Entities.Financeiro.HistoricoCaixa With
					{
						.CodigoUsuario = CInt(Codigo_Usuario),
						.DataAbertura = Now,
						.DataFechamento = Nothing,
						.ValorAbertura = _financeiroRepositorio.ObterValorAberturaCaixa(CInt(Codigo_Usuario)),
						.ValorFechamento = 0
					}
		_financeiroRepositorio.CadastrarEntidade(historico)
	End Sub

#End Region

End Class
