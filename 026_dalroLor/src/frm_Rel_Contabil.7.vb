' Fills per-user temporary tables (TMP_CUSTOS, TMP_CUSTOS_ORCADO, TMP_RECEITA_REALIZAR) that feed
' the accounting cost report, all through the shared connection ConexaoBd.CnBanco and keyed by
' Codigo_Usuario. Filters typed into the form are turned into SQL WHERE fragments, rows are copied
' from views or base tables into the temporary tables, and then client-side recordset loops
' revisit each copied row to write a derived value. The budget and revenue follow-up updates sum
' VL_SAIDA minus VL_ENTRADA from TMP_CUSTOS, so that table has to be filled for the user before
' they run, or the sums come out as zero.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Mivorio.Empresarial.UI.Relatorio
Imports Mivorio.Empresarial.Design.ViewModels
Imports System.Text
Imports Mivorio.Empresarial.Entities
Imports System.Reflection

Partial Public Class frm_Rel_Contabil
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' For rows whose configuration flag is 1, a value recorded only as an exit is moved to entry;
	''' flag 2 does the reverse. Example: flag 1, VL_ENTRADA 0, VL_SAIDA 150 becomes VL_ENTRADA 150,
	''' VL_SAIDA 0. Other flag values are left as they are.
	''' </summary>
	Private Sub ValidarConfiguracaoOrigemMovimentacaoCentroCusto()
		Dim Rst As New ADODB.Recordset
		Dim Titulo As String

		With Rst
			.ActiveConnection = dalroLor.ConexaoBd.CnBanco
			.CursorLocation = ADODB.CursorLocationEnum.adUseClient
			Titulo = "SELECT * FROM DBO.TMP_CUSTOS WHERE CD_USUARIO = " & Codigo_Usuario
			Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Titulo)

			Titulo = ""

			' The tests below read the client-side snapshot, while the UPDATEs go straight to the
			' table by CD_ID, so the open recordset never sees the new values.
			If .RecordCount > 0 Then

				Do While Not .EOF

					'ATRIBUIR VALOR À VL_ENTRADA PARA CONTAS INVERTIDAS 
					'Codigo Empresarial alterando o cadastro de contas de creto para debito (Inverter a conta)
					If .Fields("NR_CONFIG_MOVIMENTACAO").Value = 1 Then
						If .Fields("VL_ENTRADA").Value = 0 AndAlso .Fields("VL_SAIDA").Value > 0 Then
							' The copy must run before the zeroing UPDATE; in the other order
							' VL_ENTRADA would receive 0.
							Dim SQLConta As String = $"UPDATE DBO.TMP_CUSTOS SET VL_ENTRADA = VL_SAIDA  " &
																			$" FROM DBO.TMP_CUSTOS WHERE CD_ID = {.Fields("CD_ID").Value} "
							ConexaoBd.CnBanco.Execute(SQLConta)


							SQLConta = $"UPDATE DBO.TMP_CUSTOS SET VL_SAIDA = 0  " &
																			$" FROM DBO.TMP_CUSTOS WHERE CD_ID = {.Fields("CD_ID").Value} "
							ConexaoBd.CnBanco.Execute(SQLConta)

						End If
					End If


					If .Fields("NR_CONFIG_MOVIMENTACAO").Value = 2 Then
						If .Fields("VL_SAIDA").Value = 0 AndAlso .Fields("VL_ENTRADA").Value > 0 Then
							Dim SQLConta As String = $"UPDATE DBO.TMP_CUSTOS SET VL_SAIDA = VL_ENTRADA " &
																											$"FROM DBO.TMP_CUSTOS WHERE CD_ID = {.Fields("CD_ID").Value} "
							ConexaoBd.CnBanco.Execute(SQLConta)

							SQLConta = $"UPDATE DBO.TMP_CUSTOS SET VL_ENTRADA = 0 " &
																			$"FROM DBO.TMP_CUSTOS WHERE CD_ID = {.Fields("CD_ID").Value} "
							ConexaoBd.CnBanco.Execute(SQLConta)

						End If
					End If

					.MoveNext()
				Loop
			End If

			.Close()
		End With

		Rst = Nothing

	End Sub


	''' <summary>
	''' Appends cost-of-goods-sold rows (origin 49, tagged 'CMV') to TMP_CUSTOS, putting VL_CUSTO
	''' into VL_SAIDA with entity 0. Nothing here clears the user's earlier rows.
	''' </summary>
	Private Sub GerarDadosCustoMedioVenda(filtro As String)

		' The joined tables share column names, so the caller's filter is qualified with
		' TBL_CUSTOS_DESDOBRADOS first to keep the columns unambiguous.
		filtro = CorrigirFiltroRelatorioCusto(filtro, "TBL_CUSTOS_DESDOBRADOS")

		frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Custo médio Venda."
		System.Windows.Forms.Application.DoEvents()

		' The inner joins drop cost rows that have no matching cost center or branch for the same
		' company; the left join keeps rows with no management account, leaving DS_CONTA_GERENCIAL
		' null.
		ConexaoBd.CnBanco.Execute($"INSERT INTO DBO.TMP_CUSTOS (CD_USUARIO     ,CD_LANCAMENTO, CD_OBRA, CD_ORIGEM, DS_ORIGEM, CD_ITEM,CD_EMPRESA                         ,CD_FILIAL                          ,CD_ENTIDADE, CD_VEICULO, CD_CENTRO_CUSTO                       , DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_PERCENTUAL, VL_SAIDA, DT_PAGAMENTO, CD_CONTA_GERENCIAL                       , DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO                                              , DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, NR_CONFIG_MOVIMENTACAO) 
                          SELECT                     {Codigo_Usuario},CD_LANCAMENTO, CD_OBRA, CD_ORIGEM,'CMV'     , CD_ITEM,TBL_CUSTOS_CENTRO_CUSTOS.CD_EMPRESA, TBL_CUSTOS_DESDOBRADOS.CD_FILIAL, 0         , CD_VEICULO, TBL_CUSTOS_DESDOBRADOS.CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, ''         ,DT_COMPETENCIA, DT_LANCAMENTO, NR_PERCENTUAL, VL_CUSTO  , DT_PAGAMENTO, TBL_CUSTOS_DESDOBRADOS.CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL ,TBL_CUSTOS_CENTRO_CUSTOS.DS_CLASSIFICACAO as  DS_CLASSIFICACAO_CENTRO_CUSTO, TBL_CUSTOS_CENTRO_CUSTOS.DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, CD_ITEM_PARCELA, dbo.TBL_CUSTOS_CENTRO_CUSTOS.NR_CONFIG_MOVIMENTACAO
                          FROM TBL_CUSTOS_DESDOBRADOS
                          INNER JOIN TBL_CUSTOS_CENTRO_CUSTOS on TBL_CUSTOS_CENTRO_CUSTOS.CD_CENTRO_CUSTO = TBL_CUSTOS_DESDOBRADOS.CD_CENTRO_CUSTO AND
                                                                 TBL_CUSTOS_CENTRO_CUSTOS.CD_EMPRESA = TBL_CUSTOS_DESDOBRADOS.CD_EMPRESA
                          INNER JOIN TBL_EMPRESAS_FILIAIS on TBL_EMPRESAS_FILIAIS.CD_FILIAL = TBL_CUSTOS_DESDOBRADOS.CD_FILIAL and
                                                             TBL_EMPRESAS_FILIAIS.CD_EMPRESA = TBL_CUSTOS_DESDOBRADOS.CD_EMPRESA
                          LEFT JOIN TBL_CONTABIL_PLANO_CONTAS_GERENCIAL on TBL_CONTABIL_PLANO_CONTAS_GERENCIAL.CD_CONTA_GERENCIAL = TBL_CUSTOS_DESDOBRADOS.CD_CONTA_GERENCIAL and
                                                  TBL_CONTABIL_PLANO_CONTAS_GERENCIAL.CD_EMPRESA = TBL_CUSTOS_DESDOBRADOS.CD_EMPRESA  
                          WHERE CD_ORIGEM = 49 and {filtro}")

	End Sub

	''' <summary>
	''' Prefixes known column names in a WHERE fragment with the given table name. Example:
	''' "CD_EMPRESA = 1" with TBL_CUSTOS_DESDOBRADOS becomes "TBL_CUSTOS_DESDOBRADOS.CD_EMPRESA =
	''' 1". Plain text replacement changes every occurrence of each name.
	''' </summary>
	Private Function CorrigirFiltroRelatorioCusto(filtro As String, tabelaDados As String)

		filtro = filtro.Replace("CD_EMPRESA", $"{tabelaDados}.CD_EMPRESA")
		filtro = filtro.Replace("CD_FILIAL", $"{tabelaDados}.CD_FILIAL")

		filtro = filtro.Replace("CD_CENTRO_CUSTO", $"{tabelaDados}.CD_CENTRO_CUSTO")
		filtro = filtro.Replace("CD_CONTA_GERENCIAL", $"{tabelaDados}.CD_CONTA_GERENCIAL")
		filtro = filtro.Replace("CD_ENTIDADE", $"{tabelaDados}.CD_ENTIDADE")

		' The collaborator column is swapped for the constant 1, so any comparison on it no longer
		' refers to a column.
		filtro = filtro.Replace("CD_COLABORADOR", "1")

		Return filtro
	End Function

	''' <summary>
	''' Example: "1; 3a" becomes "1; 3". Input with no digits, semicolons or spaces returns an empty
	''' string.
	''' </summary>
	Private Function SomenteCodigos(texto As String) As String
		'Mantém apenas dígitos, separadores e espaços dos códigos informados
		Return New String(texto.Where(Function(ch) (ch >= "0"c AndAlso ch <= "9"c) OrElse ch = ";"c OrElse ch = " "c).ToArray())
	End Function

	''' <summary>
	''' Rebuilds the user's TMP_CUSTOS_ORCADO from SEL_CUSTOS_ORCADOS using the form filters, then
	''' fills each row's unfolded cost.
	''' </summary>
	Private Sub Custos_Orcados()

		Try
			Dim wsqlBuilder As New StringBuilder
			Dim Sql As New StringBuilder

			'Filtro para consultar os dados.
			wsqlBuilder.Append(" (CD_ID > 0) ")

			' Only budget periods lying wholly inside the report range qualify: the start must be
			' on or after the initial date and the end on or before the final date.
			wsqlBuilder.Append($" AND ((DT_INICIO >= '{CDate(txt_DtInicial.Text).ToString("yyyyMMdd HH:mm:ss")}') AND (DT_FIM <= '{CDate(txt_DtFinal.Text).ToString("yyyyMMdd HH:mm:ss")}'))")


			If Not String.IsNullOrWhiteSpace(Trim(ed_Empresa.Text)) Then
				' A semicolon list becomes an OR chain. Example: "1;3" gives " AND (CD_EMPRESA = 1
				' OR CD_EMPRESA = 3 ) ".
				wsqlBuilder.Append(" AND (CD_EMPRESA = " & Replace(SomenteCodigos(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") & " ) ")
			End If

			If Not String.IsNullOrWhiteSpace(Trim(ed_Filial.Text)) Then
				wsqlBuilder.Append(" AND (CD_FILIAL = " & Replace(SomenteCodigos(ed_Filial.Text), ";", " OR CD_FILIAL = ") & " ) ")
			End If

			If Not String.IsNullOrWhiteSpace(Trim(txt_Conta_Gerencial.Text)) Then
				wsqlBuilder.Append(" AND (CD_CONTA_GERENCIAL = " & Replace(SomenteCodigos(txt_Conta_Gerencial.Text), ";", " OR CD_CONTA_GERENCIAL = ") & " ) ")
			End If

			If Not String.IsNullOrWhiteSpace(Trim(txt_Centro_Custo.Text)) Then

				' Index 0 filters by the listed cost centers. Any other index expands one
				' synthetic center into the analytic centers under it.
				If cmb_Exibir_Somente_Centros_Custo_Analiticas.SelectedIndex = 0 Then
					wsqlBuilder.Append(" AND (CD_CENTRO_CUSTO = " & Replace(SomenteCodigos(txt_Centro_Custo.Text), ";", " OR CD_CENTRO_CUSTO = ") & " ) ")
				Else
					' A list such as "4;5" is not numeric, so only the warning is shown and no
					' cost-center condition is added; the run still continues.
					If IsNumeric(txt_Centro_Custo.Text) Then
						frm_Principal.st_Status.Text = "Aguarde... Verificando Classificação Conta Gerencial."
						System.Windows.Forms.Application.DoEvents()

						Dim classificacaoCentroCusto = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CLASSIFICACAO", "SEL_CUSTOS_CENTRO_CUSTOS", $"CD_CENTRO_CUSTO = {txt_Centro_Custo.Text} AND CD_EMPRESA = {Codigo_Empresa} ", "", "")

						If Trim(classificacaoCentroCusto) <> "" Then

							' Example: classification "1.02" keeps centers whose classification
							' starts with '1', has length 4 or more and has X_TIPO_CENTRO_CUSTO =
							' 0.
							wsqlBuilder.Append($" AND SUBSTRING(DS_CLASSIFICACAO_CENTRO_CUSTO, 1, 1) = '{Mid(classificacaoCentroCusto, 1, 1)}' AND LEN(DS_CLASSIFICACAO_CENTRO_CUSTO) >= {Len(classificacaoCentroCusto)} AND (X_TIPO_CENTRO_CUSTO = 0) ")

						End If
					Else
						MsgBox("PARA EXIBIR SOMENTE CENTROS DE CUSTO ANALITICOS DEVE SER INFORMADO APENAS UM CENTRO DE CUSTO SINTÉTICO!", vbExclamation + vbOKOnly, My.Application.Info.Title)
					End If
				End If

			End If

			If Not String.IsNullOrWhiteSpace(Trim(txt_Colaborador.Text)) Then
				wsqlBuilder.Append($" AND CD_ENTIDADE = {SomenteCodigos(txt_Colaborador.Text)} ")
			End If

			' Clearing the user's rows first keeps repeated runs from duplicating budget lines.
			Sql.Append($"DELETE FROM dbo.TMP_CUSTOS_ORCADO WHERE CD_USUARIO = {Codigo_Usuario} ")

			ConexaoBd.CnBanco.Execute(Sql.ToString)

			Sql.Clear()

			Sql.Append($"INSERT INTO DBO.TMP_CUSTOS_ORCADO (CD_ID, CD_EMPRESA, CD_FILIAL, CD_CENTRO_CUSTO,       CD_USUARIO, DT_INICIO, DT_FIM, VL_ORCADO,                                                                      DS_CENTRO_CUSTO)")
			' Null or empty descriptions are stored as 'Não Informado' so they can still be
			' grouped on the report.
			Sql.Append($"Select                            CD_ID, CD_EMPRESA, CD_FILIAL, CD_CENTRO_CUSTO, {Codigo_Usuario}, DT_INICIO, DT_FIM, VL_ORCADO, iiF(DS_CENTRO_CUSTO IS NULL OR DS_CENTRO_CUSTO = '', 'Não Informado',DS_CENTRO_CUSTO) FROM dbo.SEL_CUSTOS_ORCADOS WHERE {wsqlBuilder.ToString}")

			ConexaoBd.CnBanco.Execute(Sql.ToString)

			Sql.Clear()

			wsqlBuilder.Clear()

			' Runs only after the INSERT, because it reads back the rows just written.
			Atualiza_Custo_Orcado_Desdobrado()

		Catch ex As Exception
			' Errors are reported through Trata_Erros and not rethrown, so the caller carries on
			' with whatever was already written.
			Call Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento:   " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try

	End Sub

	''' <summary>
	''' For each budget row, sets VL_CUSTO_DESDOBRADO to the user's TMP_CUSTOS exits minus entries
	''' for the same company and cost center. Example: exits 500 and entries 120 give 380. Branch is
	''' not matched, so rows that differ only by branch get the same total.
	''' </summary>
	Private Sub Atualiza_Custo_Orcado_Desdobrado()
		Try

			Dim Rst As New ADODB.Recordset
			Dim wsql As String = ""

			With Rst
				Dim tsql As String

				.ActiveConnection = dalroLor.ConexaoBd.CnBanco
				.CursorLocation = ADODB.CursorLocationEnum.adUseClient
				wsql = "SELECT * FROM DBO.TMP_CUSTOS_ORCADO WHERE CD_USUARIO = " & Codigo_Usuario
				Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, wsql)

				wsql = ""

				Try
				If .RecordCount > 0 Then
					Do While Not .EOF

						' ISNULL turns an empty match into 0 instead of NULL.
						tsql = " UPDATE DBO.TMP_CUSTOS_ORCADO " &
							   "SET  VL_CUSTO_DESDOBRADO = " &
									"(SELECT ISNULL(SUM(VL_SAIDA), 0)  - ISNULL(SUM(VL_ENTRADA), 0) " &
									"FROM DBO.TMP_CUSTOS WHERE " &
									" CD_EMPRESA = " & .Fields("CD_EMPRESA").Value &
									" AND CD_CENTRO_CUSTO = " & .Fields("CD_CENTRO_CUSTO").Value &
									" AND CD_USUARIO = " & Codigo_Usuario & " )" &
								" WHERE CD_ID = " & .Fields("CD_ID").Value

						ConexaoBd.CnBanco.Execute(tsql)

						.MoveNext()
					Loop
				End If

				Finally
					' The Finally closes the recordset even when an UPDATE throws, before the
					' outer Catch reports the error.
					Fechar_Recordset(Rst)
				End Try

			End With

			Rst = Nothing

		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try

	End Sub

	''' <summary>
	''' Rebuilds the user's TMP_RECEITA_REALIZAR from SEL_RECEITA_REALIZAR with the same filters as
	''' the budget, except that there is no management-account filter, and then fills each row's
	''' cost.
	''' </summary>
	Private Sub Receita_Realizar()

		Try
			Dim wsql, wSql2 As String

			wsql = String.Empty
			wSql2 = String.Empty
			wsql = "(CD_ID > 0)"
			' A period qualifies when the initial or the final report date falls inside it.
			' Example: for a report from the 10th to the 20th, a period from the 1st to the 15th
			' is included, but one from the 12th to the 18th contains neither date and is left
			' out.
			wsql = $"{wsql} AND (('{CDate(txt_DtInicial.Text).ToString("yyyyMMdd HH:mm:ss")}' BETWEEN DT_INICIO AND DT_FIM) OR ('{CDate(txt_DtFinal.Text).ToString("yyyyMMdd HH:mm:ss")}' BETWEEN DT_INICIO AND DT_FIM))"
			If Not String.IsNullOrWhiteSpace(Trim(ed_Empresa.Text)) Then
				wsql = $" {wsql} AND (CD_EMPRESA = {Replace(SomenteCodigos(ed_Empresa.Text), ";", " OR CD_EMPRESA = ")} )"
			End If
			If Not String.IsNullOrWhiteSpace(Trim(ed_Filial.Text)) Then
				wsql = $" {wsql} AND (CD_FILIAL = {Replace(SomenteCodigos(ed_Filial.Text), ";", " OR CD_FILIAL = ")} )"
			End If
			'Permitir Exibir Somente os Centros de Custos Analiticos!
			If Not String.IsNullOrWhiteSpace(Trim(txt_Centro_Custo.Text)) Then
				If (cmb_Exibir_Somente_Centros_Custo_Analiticas.SelectedIndex = 0) Then
					wsql = wsql + " AND (CD_CENTRO_CUSTO = " & Replace(SomenteCodigos(txt_Centro_Custo.Text), ";", " OR CD_CENTRO_CUSTO = ") & ")"
				Else
					If IsNumeric(txt_Centro_Custo.Text) Then
						frm_Principal.st_Status.Text = "Aguarde... Verificando Classificação Conta Gerencial."
						System.Windows.Forms.Application.DoEvents()
						Dim Classificacao = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CLASSIFICACAO", "SEL_CUSTOS_CENTRO_CUSTOS", "CD_CENTRO_CUSTO = " & txt_Centro_Custo.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
						If Trim(Classificacao) <> "" Then
							wsql = $" {wsql} AND SUBSTRING(DS_CLASSIFICACAO_CENTRO_CUSTO, 1, 1) = '{Mid(Classificacao, 1, 1)}' AND LEN(DS_CLASSIFICACAO_CENTRO_CUSTO) >= {Len(Classificacao)} AND (X_TIPO_CENTRO_CUSTO = 0)"
						End If
					Else
						MsgBox("PARA EXIBIR SOMENTE CENTROS DE CUSTO ANALITICOS DEVE SER INFORMADO APENAS UM CENTRO DE CUSTO SINTÉTICO!", vbExclamation + vbOKOnly, My.Application.Info.Title)
					End If
				End If
			End If

			If Not String.IsNullOrWhiteSpace(Trim(txt_Colaborador.Text)) Then
				wsql = $" {wsql} AND CD_ENTIDADE = {SomenteCodigos(txt_Colaborador.Text)}"
			End If

			ConexaoBd.CnBanco.Execute($"DELETE FROM dbo.TMP_RECEITA_REALIZAR WHERE CD_USUARIO = {Codigo_Usuario}")

			ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_RECEITA_REALIZAR (CD_ID, CD_EMPRESA, CD_FILIAL, CD_CENTRO_CUSTO,     CD_USUARIO,         DT_INICIO, DT_FIM, VL_RECEITA_REALIZAR,                                                  DS_CENTRO_CUSTO, CD_CONTA_GERENCIAL) " &
						"SELECT                                CD_ID, CD_EMPRESA, CD_FILIAL, CD_CENTRO_CUSTO, " & Codigo_Usuario & ", DT_INICIO, DT_FIM, VL_RECEITA_REALIZAR, iif(DS_CENTRO_CUSTO is null	, 'Não Informado',DS_CENTRO_CUSTO), CD_CONTA_GERENCIAL FROM dbo.SEL_RECEITA_REALIZAR WHERE " & wsql)

			Atualiza_Receita_Realizar_Desdobrado()

		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try

	End Sub

	''' <summary>
	''' For each revenue row, reads the net TMP_CUSTOS value (exits minus entries) for its company
	''' and cost center, passing the aggregate expression as the searched value, and stores it as a
	''' positive number.
	''' </summary>
	Private Sub Atualiza_Receita_Realizar_Desdobrado()
		Try

			Dim Rst As New ADODB.Recordset
			Dim wsql As String = ""
			Dim Valor_Custo As String = String.Empty

			With Rst
				.ActiveConnection = dalroLor.ConexaoBd.CnBanco
				.CursorLocation = ADODB.CursorLocationEnum.adUseClient
				wsql = "SELECT * FROM DBO.TMP_RECEITA_REALIZAR WHERE CD_USUARIO = " & Codigo_Usuario
				Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, wsql)

				wsql = ""

				If .RecordCount > 0 Then
					Do While Not .EOF
						Valor_Custo = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_TOTAL", "TMP_CUSTOS", "CD_EMPRESA = " & Rst.Fields("CD_EMPRESA").Value &
										" AND CD_CENTRO_CUSTO = " & Rst.Fields("CD_CENTRO_CUSTO").Value &
										" AND CD_USUARIO = " & Codigo_Usuario, "ISNULL(SUM(VL_SAIDA), 0)  - ISNULL(SUM(VL_ENTRADA), 0)", "")
						' The text result is compared numerically, and a negative net is flipped.
						' Example: -250 is stored as 250.
						If Valor_Custo < 0 Then
							Valor_Custo = CStr(CDbl(Valor_Custo) * -1)
						End If
						' A comma decimal separator produced by the current culture is turned into
						' a period so SQL reads it as a number. Example: "1234,5" becomes 1234.5.
						ConexaoBd.CnBanco.Execute($" UPDATE DBO.TMP_RECEITA_REALIZAR Set  VL_CUSTO_DESDOBRADO = ({Replace(Valor_Custo, ",", ".")} ) WHERE CD_ID = {Rst.Fields("CD_ID").Value}")

						.MoveNext()
					Loop
				End If

				.Close()

			End With

			Rst = Nothing

		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try

	End Sub

End Class
