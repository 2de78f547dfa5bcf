' Turns a purchase entry into financial records. One function writes cash-account movements, with
' an optional tax-withholding discount and accounting postings. The other creates a payable title
' header and its instalments inside one database transaction. Both functions return True at once
' if rows tied to the entry already exist, so a repeat call inserts nothing new. They share the
' CnBanco connection, the payment-method text box and the X_Descontar_Retidos and X_Contabilizar
' flags, and update frm_Principal's status bar between steps; any error goes to Trata_Erros and
' gives False.
Imports ADODB.Recordset
Imports System.Reflection
Imports System.Linq.Expressions
Imports Mivorio.Empresarial.TalsaRo.TransmissorNfse
Imports Mivorio.Empresarial.Repositorio.Repositorios
Imports Mivorio.Empresarial.Repositorio.Repositorios.Situacao
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.String
Imports Mivorio.Empresarial.Negocios.Classes
Imports Mivorio.Empresarial.Entidades
Imports System.Collections.Generic
Imports Mivorio.Empresarial.Negocios.Classes.Compras
Imports Mivorio.Empresarial.Entities
Imports System.Linq

Partial Public Class frm_Importar_NFe
	Inherits System.Windows.Forms.Form

#Region "Arquivo de Entrada"

	''' <summary>
	''' Picks one of two posting modes for the entry. If no item carries its own accounting account,
	''' it writes a single cash movement for the whole total; otherwise it writes one movement per
	''' item. Returns False for a non-numeric code, a missing branch setting or an error. If the
	''' configuration view has no row for the entry, nothing is written and the function still
	''' returns True.
	''' </summary>
	Private Function Gera_Caixa_NF_Entrada(ByVal Cod_Entrada As String) As Boolean
		Try
			' The code is concatenated directly into every SQL string below, so only numeric codes
			' go on.
			If IsNumeric(Cod_Entrada) = False Then Return False

			Dim CodContaCorrente As String = ""
			Dim CodContaSaida As String = ""
			Dim CodHistorico As String = ""
			Dim CodItemConta As String = ""
			Dim CodItemHistorico As String = ""
			Dim CodLancamento As String = ""
			Dim VlRetencao As String = ""
			Dim DescontarRetencao As Boolean = False

			Dim Contabiliza_Itens_Entrada As Boolean = True

			Dim RsEntrada As ADODB.Recordset

			frm_Principal.st_Status.Text = "Aguarde... Verificando se Gera Lançamento Único no Caixa."
			Application.DoEvents()

			' One item with an account is enough to switch the whole entry to per-item mode. For
			' example, with three items and only one account set, all three get their own
			' movement; the other two fall back to the branch's account.
			If Busca_Count("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", "CD_ENTRADA = " & Cod_Entrada & " AND CD_CONTA_CONTABIL IS NOT NULL") > 0 Then
				Contabiliza_Itens_Entrada = False
			End If

			RsEntrada = New ADODB.Recordset
			Dim SQL As String = ""

			With RsEntrada
				.ActiveConnection = CnBanco
				.CursorLocation = ADODB.CursorLocationEnum.adUseClient

				SQL = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE CD_ENTRADA_COMPRA  = " & Cod_Entrada
				Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RsEntrada, SQL)
				SQL = String.Empty

				' Existing cash entries for this entry mean the work is already done, in either
				' mode.
				If .RecordCount > 0 Then
					.Close()
					RsEntrada = Nothing
					Return True
				End If

				frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configuração Lançamento no Caixa."
				Application.DoEvents()

				' An open ADODB recordset cannot be reopened with new SQL, so it is closed before
				' each reuse.
				If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

				SQL = "SELECT * FROM DBO.SEL_GERA_CAIXA_COMPRA_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = " & Cod_Entrada
				Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RsEntrada, SQL)
				SQL = String.Empty

				If .RecordCount > 0 Then
					' Each of the three branch settings is required. A null value shows a message
					' and returns before any insert, so nothing is written for the entry.
					If IsDBNull(.Fields("CD_CONTA_CORRENTE").Value) Then
						Call MsgBox("Código da Conta Caixa não Configurado." & vbNewLine & "Verifique o Cadastro da Filial.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.Title)
						.Close()
						RsEntrada = Nothing

						Return False
					Else
						CodContaCorrente = .Fields("CD_CONTA_CORRENTE").Value
					End If

					If IsDBNull(.Fields("CD_HISTORICO").Value) Then
						Call MsgBox("Código do Histórico Contábil de Pagamentos não Configurado." & vbNewLine & "Verifique o Cadastro da Filial.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.Title)
						.Close()
						RsEntrada = Nothing

						Return False
					Else
						CodHistorico = .Fields("CD_HISTORICO").Value
					End If

					If IsDBNull(.Fields("CD_CONTA_ENTRADA").Value) Then
						Call MsgBox("Código da Conta Contábil de Pagamento à Vista não Configurado." & vbNewLine & "Verifique o Cadastro da Filial.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.Title)
						.Close()
						RsEntrada = Nothing

						Return False
					Else
						CodContaSaida = .Fields("CD_CONTA_ENTRADA").Value
					End If

					' In single mode, the row is copied from the configuration view with origin
					' code 16 and the whole VL_TOTAL as the outgoing value.
					If Contabiliza_Itens_Entrada = True Then
						'GERAR LANÇAMENTO GERAL NO CAIXA
						CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS(CD_ENTIDADE,       CD_CONTA_SAIDA,               CD_ORIGEM_DADOS, CD_EMPRESA, CD_FILIAL,     CD_CONTA_CORRENTE,          CD_USUARIO,             CD_USUARIOAT,           CD_HISTORICO,             DT_LANCAMENTO, DT_CONTABIL, DT_CADASTRO, DT_ATUALIZACAO, DS_REFERENTE,                                   DS_OBS, NR_DOCUMENTO, VL_SAIDA, CD_ENTRADA_COMPRA) " & _
																		"SELECT 	    												       CD_FORNECEDOR, " & CodContaSaida & ", 16,              CD_EMPRESA, CD_FILIAL, " & CodContaCorrente & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & CodHistorico & ", DT_ENTRADA,    DT_ENTRADA,  GETDATE(),   GETDATE(),     'Lancamento Automático Nota de Entrada a Vista', DS_OBS, NR_DOCUMENTO, VL_TOTAL, CD_ENTRADA " & _
																		"FROM DBO.SEL_GERA_CAIXA_COMPRA_NOTAFISCAL_ENTRADA " & _
																		"WHERE CD_ENTRADA = " & Cod_Entrada)
						' The identity just generated is used as this movement's key for the
						' retention update and the accounting call that follow.
						CodLancamento = Busca_Identity("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS")

						'GRAVAR VALOR DAS RETENÇÕES
						VlRetencao = ""
						DescontarRetencao = False
						Dim rsFrPagto As New ADODB.Recordset


						frm_Principal.st_Status.Text = "Aguarde... Verificando Forma de Pagamento."
						Application.DoEvents()

						With rsFrPagto
							.ActiveConnection = CnBanco
							.CursorLocation = ADODB.CursorLocationEnum.adUseClient

							' Val turns non-numeric text into 0. If no payment method matches,
							' DescontarRetencao stays False and no retention is taken off.
							SQL = "SELECT X_ENTRADA_PERCENTUAL, X_DESCONTA_RETENCAO_PARCELAS FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE (CD_FORMA_PAGAMENTO = " & Val(txt_FrPagto.Text) & ")"
							Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsFrPagto, SQL)
							SQL = String.Empty

							If rsFrPagto.RecordCount > 0 Then
								DescontarRetencao = rsFrPagto.Fields("X_DESCONTA_RETENCAO_PARCELAS").Value
							End If

							rsFrPagto.Close()
							rsFrPagto = Nothing
						End With

						' Retention is subtracted only when both the global flag and the payment
						' method's own flag are set.
						If X_Descontar_Retidos = True Then
							If DescontarRetencao = True Then
								Dim RsRetido As New ADODB.Recordset

								frm_Principal.st_Status.Text = "Aguarde... Verificando Impostos Retidos."
								Application.DoEvents()

								With RsRetido
									.ActiveConnection = CnBanco
									.CursorLocation = ADODB.CursorLocationEnum.adUseClient

									' ISNULL wraps the whole sum. If the entry has no withheld
									' rows, or any one column sums to NULL, the result becomes 0
									' rather than NULL.
									SQL = "SELECT ISNULL(SUM(VL_INSS) + SUM(VL_ISSQN) + SUM(VL_IRRF) + SUM(VL_PIS) + SUM(VL_COFINS) + SUM(VL_CSLL),0) AS VL_RETIDO FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO WHERE (CD_ENTRADA = " & Cod_Entrada & ")"
									Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RsRetido, SQL)
									SQL = String.Empty

									If .RecordCount > 0 Then
										VlRetencao = CDbl(.Fields("VL_RETIDO").Value)
									End If

									.Close()
									RsRetido = Nothing
								End With
								' VlRetencao holds the text of a double and stays empty when no
								' row came back, so it is reset to "0" before CDbl.
								If IsNumeric(VlRetencao) = False Then VlRetencao = "0"

								If CDbl(VlRetencao) > 0 Then
									frm_Principal.st_Status.Text = "Aguarde... Calculando Desconto Retenção Imposto."
									Application.DoEvents()

									' CDbl formats the value using the machine's locale, so a
									' decimal comma is replaced with a dot for the SQL. For
									' example, a total of 1000 with 150,75 withheld leaves
									' VL_SAIDA at 849.25.
									CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS " & _
													"SET VL_SAIDA = VL_SAIDA - " & Replace(CDbl(VlRetencao), ",", ".") & " " & _
													"WHERE CD_LANCAMENTO = " & CodLancamento)
								End If
							End If
						End If


						' In single mode, accounting runs only when X_Contabilizar is set. The
						' per-item path further down always calls the procedure.
						If X_Contabilizar = True Then
							frm_Principal.st_Status.Text = "Aguarde... Gerando Contabilização do Lançamento [Caixa]."
							Application.DoEvents()
							CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & CodLancamento & ", 2, " & Codigo_Filial & ", 1, 1")
						End If
					Else
						frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens Lançamento no Caixa."
						Application.DoEvents()

						If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

						' RsEntrada is reused for the item list. The branch settings were already
						' copied into local variables, so closing the configuration row loses
						' nothing.
						SQL = "SELECT CD_ITEM, CD_CONTA_CONTABIL, CD_HISTORICO FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = " & Cod_Entrada
						Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RsEntrada, SQL)
						SQL = String.Empty

						If .RecordCount > 0 Then
							While .EOF = False
								' An item without its own history or account inherits the branch
								' values read above.
								If IsDBNull(.Fields("CD_HISTORICO").Value) Then
									CodItemHistorico = CodHistorico
								Else
									CodItemHistorico = .Fields("CD_HISTORICO").Value
								End If

								If IsDBNull(.Fields("CD_CONTA_CONTABIL").Value) Then
									CodItemConta = CodContaSaida
								Else
									CodItemConta = .Fields("CD_CONTA_CONTABIL").Value
								End If

								frm_Principal.st_Status.Text = "Aguarde... Geando Lançamento no Caixa - Itens."
								Application.DoEvents()
								'GERAR LANÇAMENTO PARA CADA ITEM
								CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS(CD_ENTIDADE,       CD_CONTA_SAIDA,             CD_ORIGEM_DADOS, CD_EMPRESA, CD_FILIAL,     CD_CONTA_CORRENTE,          CD_USUARIO,             CD_USUARIOAT,           CD_HISTORICO,           DT_LANCAMENTO, DT_CONTABIL, DT_CADASTRO, DT_ATUALIZACAO, DS_REFERENTE,                                   DS_OBS,    NR_DOCUMENTO, VL_SAIDA,      CD_ENTRADA_COMPRA) " & _
												"SELECT 	    												       CD_FORNECEDOR, " & CodItemConta & ", 16,              CD_EMPRESA, CD_FILIAL, " & CodContaCorrente & ", " & Codigo_Usuario & ", " & Codigo_Usuario & ", " & CodItemHistorico & ", DT_ENTRADA,    DT_ENTRADA,  GETDATE(),   GETDATE(),     'Lancamento Automático Nota de Entrada a Vista', DS_OBS_NF, NR_DOCUMENTO, VL_TOTAL_ITEM, CD_ENTRADA " & _
												"FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " & _
												"WHERE CD_ENTRADA = " & Cod_Entrada & " AND CD_ITEM = " & .Fields("CD_ITEM").Value)
								' Each item's movement is posted to accounting right away using
								' its own new identity. No retention is subtracted in this mode.
								CodLancamento = Busca_Identity("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS")

								frm_Principal.st_Status.Text = "Aguarde... Gerando Contabilização do Lançamento [Caixa - Item]."
								Application.DoEvents()
								CnBanco.Execute("SP_CONTABIL_CONTABILIZAR " & CodLancamento & ", 2, " & Codigo_Filial & ", 1, 1")

								.MoveNext()
							End While
						End If
					End If
				End If
				If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
				RsEntrada = Nothing
			End With

			CodContaSaida = String.Empty
			CodHistorico = String.Empty
			CodItemConta = String.Empty
			CodItemHistorico = String.Empty

			frm_Principal.st_Status.Text = "Pronto."
			Return True
		Catch Ex As Exception
			Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

			Return False
		End Try
	End Function

	''' <summary>
	''' Creates the payable title header and its instalments from the entry. Returns True when they
	''' are created or already exist, and False on a non-numeric code, a missing header or an error.
	''' </summary>
	Private Function Gera_Contas_APagar_NF_Entrada(ByVal Cod_Entrada As String) As Boolean
		' EmTransacao lets the Catch block roll back only when BeginTrans has run. An error during
		' the first existence check therefore makes no rollback call.
		Dim EmTransacao As Boolean = False
		Try
			If IsNumeric(Cod_Entrada) = False Then Return False

			Dim CodLancamento As Long
			Dim SQL As String = ""

			Dim RsEntrada As New ADODB.Recordset

			With RsEntrada
				.ActiveConnection = CnBanco
				.CursorLocation = ADODB.CursorLocationEnum.adUseClient

				SQL = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR WHERE CD_ENTRADA_COMPRA  = " & Cod_Entrada
				Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RsEntrada, SQL)
				SQL = String.Empty

				' A header already linked to the entry means the titles were generated before, so
				' the function returns True without opening a transaction.
				If .RecordCount > 0 Then
					.Close()
					RsEntrada = Nothing
					Return True
				End If

				' The header insert, the retention update and every instalment insert run in one
				' transaction, so a failure partway leaves none of them saved.
				CnBanco.BeginTrans()
				EmTransacao = True

				frm_Principal.st_Status.Text = "Aguarde... Gerando Cabeçalho Titulos a Pagar."
				Application.DoEvents()
				' If the source view returns no row for the entry, nothing is inserted. The lookup
				' below then finds no header.
				CnBanco.Execute("INSERT INTO dbo.TBL_FINANCEIRO_TITULOS_APAGAR(CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, CD_HISTORICO,               CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_ENTRADA_COMPRA, CD_ORIGEM_DADOS,     CD_USUARIO,             CD_USUARIOAT,       CD_PORTADOR, DT_EMISSAO, DT_LANCAMENTO, NR_PARCELAS, DS_OBS, NR_DOCUMENTO, VL_TITULO, DS_ESPECIE) " & _
								"SELECT 	    												       CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR, CD_HISTORICO_CP_AUTOMATICO, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_ENTRADA,        16,              " & Codigo_Usuario & ", " & Codigo_Usuario & ", CD_PORTADOR, DT_EMISSAO, DT_ENTRADA,    NR_PARCELAS, DS_OBS, NR_DOCUMENTO, VL_TOTAL,  DS_ESPECIE " & _
								"FROM DBO.SEL_GERA_TITULOS_APAGAR_COMPRAS_NOTAFISCAL_ENTRADA " & _
								"WHERE CD_ENTRADA = " & Cod_Entrada)

				.Close()
				RsEntrada = Nothing
			End With

			frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Gerado pelo Cabeçalho."
			Application.DoEvents()

			RsEntrada = New ADODB.Recordset

			With RsEntrada
				.ActiveConnection = CnBanco
				.CursorLocation = ADODB.CursorLocationEnum.adUseClient

				' The new header is found again through its link to the entry, not through an
				' identity call. The read runs inside the same transaction.
				SQL = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR WHERE CD_ENTRADA_COMPRA  = " & Cod_Entrada
				Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RsEntrada, SQL)
				SQL = String.Empty

				If .RecordCount = 0 Then
					CodLancamento = 0
				Else
					CodLancamento = .Fields("CD_LANCAMENTO").Value
				End If

				.Close()
				RsEntrada = Nothing
			End With

			' No header means there is nothing to attach instalments to, so the transaction is
			' rolled back and False is returned.
			If CodLancamento = 0 Then
				CnBanco.RollbackTrans()
				EmTransacao = False
				Return False
			End If

			Dim VlRetencao As String = ""
			Dim DescontarRetencao As Boolean = False
			Dim RsFrPagto As New ADODB.Recordset

			frm_Principal.st_Status.Text = "Aguarde... Verificando Forma de Pagamento."
			Application.DoEvents()

			With RsFrPagto
				.ActiveConnection = CnBanco
				.CursorLocation = ADODB.CursorLocationEnum.adUseClient

				' Same payment-method check as in the cash path. With unmatched or non-numeric
				' text, no discount applies.
				SQL = "SELECT X_ENTRADA_PERCENTUAL, X_DESCONTA_RETENCAO_PARCELAS FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE (CD_FORMA_PAGAMENTO = " & Val(txt_FrPagto.Text) & ")"
				Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RsFrPagto, SQL)
				SQL = String.Empty

				If .RecordCount > 0 Then
					DescontarRetencao = .Fields("X_DESCONTA_RETENCAO_PARCELAS").Value
				End If

				.Close()
				RsFrPagto = Nothing
			End With

			'ABATER RETENÇÃO NO TÍTULO
			If X_Descontar_Retidos = True Then
				If DescontarRetencao = True Then
					Dim RsRetido As New ADODB.Recordset

					With RsRetido
						.ActiveConnection = CnBanco
						.CursorLocation = ADODB.CursorLocationEnum.adUseClient

						SQL = "SELECT ISNULL(SUM(VL_INSS) + SUM(VL_ISSQN) + SUM(VL_IRRF) + SUM(VL_PIS) + SUM(VL_COFINS) + SUM(VL_CSLL),0) AS VL_RETIDO FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO WHERE (CD_ENTRADA = " & Cod_Entrada & ")"
						Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RsRetido, SQL)
						SQL = String.Empty

						If .RecordCount > 0 Then
							VlRetencao = CDbl(.Fields("VL_RETIDO").Value)
						End If

						.Close()
						RsRetido = Nothing
					End With
					If IsNumeric(VlRetencao) = False Then VlRetencao = "0"

					If CDbl(VlRetencao) > 0 Then
						frm_Principal.st_Status.Text = "Aguarde... Calculando Desconto Retenção Imposto."
						Application.DoEvents()

						' Only the header's VL_TITULO is reduced. The instalments below copy
						' VL_PARCELA from the entry unchanged, so their sum can differ from the
						' header by the retained amount.
						CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_APAGAR " & _
										"SET VL_TITULO = VL_TITULO - " & Replace(CDbl(VlRetencao), ",", ".") & " " & _
										"WHERE  CD_LANCAMENTO = " & CodLancamento)
					End If
				End If
			End If

			'GERAR AS PARCELAS
			frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas do Títulos a Pagar."
			Application.DoEvents()

			Dim RsTituloParcela As New ADODB.Recordset

			With RsTituloParcela
				.ActiveConnection = CnBanco
				.CursorLocation = ADODB.CursorLocationEnum.adUseClient

				SQL = "SELECT CD_ENTRADA, NR_PARCELA, DT_VENCIMENTO, DT_ACEITE_BOLETO, VL_PARCELA FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS WHERE CD_ENTRADA  = " & Cod_Entrada
				Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RsTituloParcela, SQL)
				SQL = String.Empty

				' An entry with no parcel rows still commits a header without instalments and
				' returns True.
				If .RecordCount > 0 Then
					Dim DT_ACEITE_BOLETO As String = "NULL"

					While .EOF = False
						' A missing acceptance date is sent as the SQL literal NULL. A present one
						' is formatted yyyy-MM-dd, so the text does not depend on the machine's
						' date settings.
						If IsDBNull(.Fields("DT_ACEITE_BOLETO").Value) = True Then
							DT_ACEITE_BOLETO = "NULL"
						Else
							DT_ACEITE_BOLETO = "CONVERT(DATETIME, '" & Format(CDate(.Fields("DT_ACEITE_BOLETO").Value), "yyyy-MM-dd") & "', 102)"
						End If

						' VL_PARCELA is turned into text using the machine's locale, so a decimal
						' comma is swapped for a dot. For example, 250,5 is sent as 250.5.
						CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS(    CD_LANCAMENTO,            NR_PARCELA,                         DT_ACEITE_BOLETO,         CD_USUARIO,             CD_USUARIOAT,                              DT_VENCIMENTO,                                                              VL_PARCELA) " & _
										"VALUES                                                (" & CodLancamento & " , " & _
																										 .Fields("NR_PARCELA").Value & ", " & _
																										 DT_ACEITE_BOLETO & ", " & _
																										 Codigo_Usuario & ", " & _
																										 Codigo_Usuario & ", " & _
																										 "CONVERT(DATETIME, '" & Format(CDate(.Fields("DT_VENCIMENTO").Value), "yyyy-MM-dd") & "', 102), " & _
																									     Replace(.Fields("VL_PARCELA").Value, ",", ".") & ")")
						.MoveNext()
					End While
				End If

				.Close()
				RsTituloParcela = Nothing
			End With

			frm_Principal.st_Status.Text = "Pronto. Títulos Gerados com Sucesso."

			CodLancamento = 0

			' The commit happens only after every instalment is inserted. Clearing EmTransacao
			' afterwards keeps a later exception from trying to roll back a finished transaction.
			CnBanco.CommitTrans()
			EmTransacao = False

			Return True
		Catch Ex As Exception
			' Any failure after BeginTrans undoes the header, the retention update and any
			' instalments already inserted, then returns False.
			If EmTransacao = True Then CnBanco.RollbackTrans()
			Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

			Return False
		End Try
	End Function
#End Region


End Class
