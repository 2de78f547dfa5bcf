' Runs the checks used while entering orders and stock movements: discount restrictions on an
' order, a customer's credit limit and remaining balance, serial-number reuse, lookup of materials
' by identification code, a fallback for salesperson commission, and closed accounting periods.
' Get_Limite_Credito_Extenso builds its text from the DataSet filled by Get_Saldo_Limite_Credito,
' and Get_Situacao_Periodo_Contabil_Fiscal wraps Get_Periodo_Contabil_Fiscal_Fechado and shows the
' text from Get_Mensagem_Periodo_Contabil_Fechado. The functions share the CnBanco connection, the
' current Codigo_Empresa and Codigo_Filial, the status bar of frm_Principal and the in-memory
' Lista_Fechamento_Periodo_Contabil. Each function catches its own errors, passes them to
' Trata_Erros and returns a fallback value instead of throwing.
Option Explicit On

Imports System.Data.SqlClient
Imports ADODB
Imports dalroLor.Procedures
Imports Mivorio.AutoPartes.Integracao.FTP
Imports ADODB.CommandTypeEnum
Imports CrystalDecisions.Shared
Imports linq2db
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Extern.BeyondCompare
Imports Mivorio.MercosMobile
Imports Newtonsoft.Json
Imports MRG.Controls.UI
Imports CrystalDecisions.CrystalReports.Engine
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.PequenasEmpresas
Imports dalroLor.Funcoes
Imports Mivorio.Empresaria.DBO
Imports Mivorio.Empresaria.DBO.Repositorios
Imports nMivorio.funcoes
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Enums.OrigemCopiaDadosProdutos
Imports MapperQst
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.IntegracaoApiPEViews
Imports System.Net.Http.Headers
Imports System.Net.Http
Imports dalroLor.cTabelas
Imports Mivorio.FormBase
Imports recurso = Mivorio.Empresarial.Utilitarios.Recurso
Imports Mivorio.Extern.Array.Extends
Imports Mivorio.Extern.Array
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities.Enums

Partial Public Module Funcoes

	''' <summary>
	''' Returns True when the order must be treated as restricted, so a non-numeric order code
	''' counts as blocked. It returns False when no restriction is found or when a user authorizes
	''' the order.
	''' </summary>
	Public Function Get_Restricoes_Pedido(ByVal Cod_Pedido As String) As Boolean
		Try
			If Not IsNumeric(Cod_Pedido) Then Return True
			Dim X_Restricao As Boolean = False
			Dim DsRestricoes As String = ""
			Dim SQL As String = ""
			Dim Rst As Recordset = Nothing
			' Setting the status text and calling DoEvents lets the status bar repaint before the
			' blocking queries run.
			frm_Principal.st_Status.Text = "Aguarde... Verificando Restrições do Pedido está Autorizado."
			Application.DoEvents()
			' If the order already stores a numeric authorizing user, every check is skipped and
			' X_Restricao stays False.
			If Not IsNumeric(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", "CD_USUARIO_AUTORIZOU_RESTRICAO", "TBL_PEDIDOS", "CD_PEDIDO = " & Cod_Pedido, "", "")) Then
				Dim Rst_Configuracoes_Pedido As New ADODB.Recordset
				Dim X_RESTRICAO_PR_DESCONTO_ITEM_FORMA_PAGAMENTO As Boolean = False
				Dim SQL_Configuracoes_Pedido As String = ""
				With Rst_Configuracoes_Pedido
					.ActiveConnection = CnBanco
					.CursorLocation = CursorLocationEnum.adUseClient
				End With
				' The discount rule is switched on per company and branch, so an order from a
				' branch with no configuration row is never restricted.
				SQL_Configuracoes_Pedido = "SELECT X_RESTRICAO_PR_DESCONTO_ITEM_FORMA_PAGAMENTO FROM DBO.TBL_CONFIGURACOES_PEDIDOS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa
				Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", 0, Rst_Configuracoes_Pedido, SQL_Configuracoes_Pedido)
				SQL_Configuracoes_Pedido = String.Empty
				If Rst_Configuracoes_Pedido.RecordCount > 0 Then
					Dim Rst_Itens_Pedido As New ADODB.Recordset
					With Rst_Itens_Pedido
						.ActiveConnection = CnBanco
						.CursorLocation = CursorLocationEnum.adUseClient
					End With
					SQL_Configuracoes_Pedido = "SELECT CD_ITEM, CD_FORMA_PAGAMENTO, PR_MAXIMO_DESCONTO, PR_DESCONTO FROM DBO.SEL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & Cod_Pedido
					Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", 0, Rst_Itens_Pedido, SQL_Configuracoes_Pedido)
					SQL_Configuracoes_Pedido = String.Empty
					If Rst_Itens_Pedido.RecordCount > 0 Then
						Do While Not Rst_Itens_Pedido.EOF
							' The configuration flag is read from the same single row on every
							' pass of the item loop.
							If Rst_Configuracoes_Pedido.Fields("X_RESTRICAO_PR_DESCONTO_ITEM_FORMA_PAGAMENTO").Value = True Then
								' Each item whose discount exceeds its payment-method maximum adds
								' one message. For example, item 12 at 15% against a 10% maximum
								' is flagged. The messages are concatenated with no separator
								' between them.
								If Rst_Itens_Pedido.Fields("PR_DESCONTO").Value > Rst_Itens_Pedido.Fields("PR_MAXIMO_DESCONTO").Value Then
									X_Restricao = True
									DsRestricoes += "% Desconto do Item " & Rst_Itens_Pedido.Fields("CD_ITEM").Value & " Superior ao Limite de  " & Rst_Itens_Pedido.Fields("PR_MAXIMO_DESCONTO").Value & "% da Fr. Pagamento"
								End If
							End If
							Rst_Itens_Pedido.MoveNext()
						Loop
					End If
					Rst_Itens_Pedido.Close()
					Rst_Itens_Pedido = Nothing
				End If
				Rst_Configuracoes_Pedido.Close()
				Rst_Configuracoes_Pedido = Nothing

				If X_Restricao Then
					' DefaultButton2 makes No the default answer, and answering No keeps the order
					' restricted.
					If MsgBox("Pedido Atual Possui Restrições!" & vbNewLine & vbNewLine & DsRestricoes & vbNewLine & vbNewLine & "Deseja Autorizar o Pedido?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
						X_Restricao = True
					Else
						' Shows the authorization form and then reads the shared
						' X_Autorizou_Credito flag to decide the result.
						Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
						If Not X_Autorizou_Credito Then
							X_Restricao = True
						Else
							X_Restricao = False
						End If
					End If
				End If
			End If

			' "Pronto." is only set on the normal path, so after an error the status bar keeps the
			' last "Aguarde..." text.
			frm_Principal.st_Status.Text = "Pronto."

			Return X_Restricao
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
			' On any error the order is reported as restricted.
			Return True
		End Try
	End Function

	''' <summary>
	''' Returns a display line with the limit and the remaining balance. It returns an empty string
	''' when the code is not numeric, when the limit is zero or negative, or when any table it reads
	''' is missing from the DataSet, because the lookup then throws and the catch returns "".
	''' </summary>
	Public Function Get_Limite_Credito_Extenso(ByVal Cod_Entidade As String) As String
		Try
			If Not IsNumeric(Cod_Entidade) Then Return ""

			Dim X_Extenso As String = ""
			Dim X_Vl_Limite As String = "0"
			Dim X_Vl_Titulos_ARec As String = "0"
			Dim X_Vl_Cheques_ARec As String = "0"
			Dim X_Dt_Servidor As String = ""
			Dim Ds As New DataSet

			Ds = Get_Saldo_Limite_Credito(Cod_Entidade)

			If Ds.Tables.Count > 0 Then
				If Ds.Tables("TBL_ANALISE_CREDITO").Rows.Count > 0 Then
					' The "Standard" format adds thousands separators and two decimals in the
					' current culture. The IsNumeric check below still accepts that text.
					X_Vl_Limite = Strings.Format((CDbl(Ds.Tables("TBL_ANALISE_CREDITO").Rows(0)("VL_LIMITE").ToString())), "Standard")

					'VALIDANDO
					If Not IsNumeric(X_Vl_Limite) Then X_Vl_Limite = "0"
				End If

				If CDbl(X_Vl_Limite) > 0 Then

					' The SUM queries always return one row, so a customer with no open titles
					' gets DBNull here. ToString turns it into "", and IsNumeric then resets the
					' value to "0".
					If Ds.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS").Rows.Count > 0 Then
						X_Vl_Titulos_ARec = Ds.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS").Rows(0)("VL_SALDO").ToString
						If Not IsNumeric(X_Vl_Titulos_ARec) Then X_Vl_Titulos_ARec = "0"
					End If

					If Ds.Tables("SEL_FINANCEIRO_CHEQUES_RECEBIDOS").Rows.Count > 0 Then
						X_Vl_Cheques_ARec = Ds.Tables("SEL_FINANCEIRO_CHEQUES_RECEBIDOS").Rows(0)("VL_SALDO").ToString
						If Not IsNumeric(X_Vl_Cheques_ARec) Then X_Vl_Cheques_ARec = "0"
					End If

					' Balance is the limit minus the sum of open receivable parcels and pending
					' cheques. For example, a limit of 1000, open titles of 300 and cheques of 200
					' gives a balance of 500.00.
					X_Extenso = Space(3) & "Limite de Crédito: " & Strings.Format(CDbl(X_Vl_Limite), "Standard") _
								 & "  Saldo : " & Strings.Format(CDbl(X_Vl_Limite) - (CDbl(X_Vl_Titulos_ARec) + CDbl(X_Vl_Cheques_ARec)), "Standard")
				End If
			End If

			Return X_Extenso

		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
			Return ""
		End Try
	End Function

	''' <summary>
	''' Fills one DataSet with three tables under fixed names: open receivable parcels, pending
	''' cheques and the credit limit. Get_Limite_Credito_Extenso reads these same names. When the
	''' caller passes an empty Vl_Saldo_Limite, the computed balance is also written back through
	''' it.
	''' </summary>
	Public Function Get_Saldo_Limite_Credito(ByVal Cod_Entidade As String, Optional ByRef Vl_Saldo_Limite As String = "0") As DataSet
		Dim Ds_Saldo_Lmite_Credito As New DataSet
		Try
			If Not IsNumeric(Cod_Entidade) Then Return Ds_Saldo_Lmite_Credito

			Dim Dt_Servidor As String = ""
			Dim SQL As String = ""

			frm_Principal.st_Status.Text = "Aguarde... Buscando Data Atual Servidor - Saldo Limite Crédito."
			Application.DoEvents()
			Dt_Servidor = Busca_DataHora_Servidor(1)
			frm_Principal.st_Status.Text = "Aguarde... Carregando Saldo Limite Crédito."
			Application.DoEvents()

			Dim Rst As Recordset = Nothing

			SQL = String.Empty
			' Parcels that are grouped into a combined boleto are excluded, and only parcels with
			' a positive balance are summed.
			SQL = "(CD_CLIENTE = " & Cod_Entidade & ") AND (X_BOLETO_AGRUPADO = 0)"

			'Aberto Vencidos e Não Vencidos
			SQL = SQL & " AND VL_SALDO > 0"
			Call Set_Data_Pesquisa("SELECT SUM(VL_SALDO) AS VL_SALDO FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS_PESQUISA_LIMITE_CREDITO WHERE (" & SQL & ")", Ds_Saldo_Lmite_Credito, "SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", 0)

			SQL = String.Empty
			SQL = "(CD_CLIENTE = " & Cod_Entidade & ") AND (X_BAIXADO = 0)"

			SQL = SQL & " AND VL_CHEQUE > 0"
			' The cheque sum is aliased as VL_SALDO so that both totals are read through the same
			' column name. Only cheques that are not yet cleared and are marked to count against
			' the limit are included.
			Call Set_Data_Pesquisa("SELECT SUM(VL_CHEQUE) AS VL_SALDO FROM DBO.SEL_FINANCEIRO_CHEQUES_RECEBIDOS_PESQUISA_LIMITE_CREDITO WHERE (" & SQL & ") AND (X_LIMITE_CREDITO = 1)", Ds_Saldo_Lmite_Credito, "SEL_FINANCEIRO_CHEQUES_RECEBIDOS", 0)

			Call Set_Data_Pesquisa("SELECT VL_LIMITE FROM DBO.TBL_ANALISE_CREDITO WHERE (CD_ENTIDADE = " & Cod_Entidade & ")", Ds_Saldo_Lmite_Credito, "TBL_ANALISE_CREDITO", 0)

			SQL = String.Empty

			' This block runs only when the caller passed an empty string. With the default "0",
			' the balance is not computed and the DataSet is returned as it is.
			If Trim(Vl_Saldo_Limite = "") Then
				Dim X_Vl_Limite As String = "0"
				Dim X_Vl_Titulos_ARec As String = "0"
				Dim X_Vl_Cheques_ARec As String = "0"

				If Ds_Saldo_Lmite_Credito.Tables("TBL_ANALISE_CREDITO").Rows.Count > 0 Then X_Vl_Limite = CType(Ds_Saldo_Lmite_Credito.Tables("TBL_ANALISE_CREDITO").Rows(0)("VL_LIMITE").ToString(), System.String)
				If Not IsNumeric(X_Vl_Limite) Then X_Vl_Limite = "0"
				If Not IsNumeric(Vl_Saldo_Limite) Then Vl_Saldo_Limite = "0"

				If CDbl(X_Vl_Limite) > 0 Then
					If Ds_Saldo_Lmite_Credito.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS").Rows.Count > 0 Then
						X_Vl_Titulos_ARec = Ds_Saldo_Lmite_Credito.Tables("SEL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS").Rows(0)("VL_SALDO").ToString
						If Not IsNumeric(X_Vl_Titulos_ARec) Then X_Vl_Titulos_ARec = "0"
					End If

					If Ds_Saldo_Lmite_Credito.Tables("SEL_FINANCEIRO_CHEQUES_RECEBIDOS").Rows.Count > 0 Then
						X_Vl_Cheques_ARec = Ds_Saldo_Lmite_Credito.Tables("SEL_FINANCEIRO_CHEQUES_RECEBIDOS").Rows(0)("VL_SALDO").ToString
						If Not IsNumeric(X_Vl_Cheques_ARec) Then X_Vl_Cheques_ARec = "0"
					End If

					' Same formula as in Get_Limite_Credito_Extenso, but the number is stored
					' without formatting, for example "500".
					Vl_Saldo_Limite = CStr(CDbl(X_Vl_Limite) - (CDbl(X_Vl_Titulos_ARec) + CDbl(X_Vl_Cheques_ARec)))
				End If
			End If
			' Guarantees the ByRef result is always numeric text. It becomes "0" when the limit is
			' not positive or the computation was skipped with non-numeric input.
			If Not IsNumeric(Vl_Saldo_Limite) Then Vl_Saldo_Limite = "0"

			frm_Principal.st_Status.Text = "Pronto."

			Return Ds_Saldo_Lmite_Credito
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
			Return Ds_Saldo_Lmite_Credito
		End Try
	End Function

	''' <summary>
	''' Returns True when the serial number may be used. A non-numeric material or a blank serial
	''' skips every check. On an exception nothing is returned explicitly, so the function yields
	''' False.
	''' </summary>
	Public Function Verifica_Numero_Serie(ByVal Cod_Material As String, ByVal Nr_Serie As String, ByVal Campo As Control, ByVal Grid As DataGridView) As Boolean
		Try
			If Not IsNumeric(Cod_Material) Then Return True
			If Trim(Nr_Serie) = "" Then Return True

			' Rejects a serial number already typed in another row of the current grid before
			' going to the database.
			If Grid.RowCount > 0 Then
				For Cont_Linha As Integer = 0 To Grid.RowCount - 1
					If Grid.Rows(Cont_Linha).Cells("DS_NR_SERIE").Value = Nr_Serie Then
						Call Provider_Erro(frm_Principal.ErrorProvider, Campo, "Número de Série já Utilizado no Lançamento Atual!", ErrorIconAlignment.MiddleLeft)
						Return False
					End If
				Next
			End If

			Dim Rst As New ADODB.Recordset
			Dim SQL As String = ""
			Dim X_Verifica_Status As Boolean = False

			frm_Principal.st_Status.Text = "Aguarde... Pesquisando Número de Série."
			Application.DoEvents()

			With Rst
				.ActiveConnection = CnBanco
				.CursorLocation = CursorLocationEnum.adUseClient
				If .State = 1 Then .Close()
			End With

			' Single quotes are doubled so that a serial number containing a quote does not break
			' the string literal.
			SQL = String.Format("SELECT CD_LANCAMENTO, DS_ORIGEM, DS_NR_SERIE, X_SAIU FROM TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE WHERE (DS_NR_SERIE = '{0}') AND (CD_MATERIAL = {1}) AND (CD_LANCAMENTO > 0) ", Replace(Nr_Serie, "'", "''"), Cod_Material)
			Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Campo.FindForm.Name, 0, Rst, SQL)
			SQL = String.Empty

			' A serial number with no stock record for this material is refused.
			If Rst.RecordCount <= 0 Then
				Call Provider_Erro(frm_Principal.ErrorProvider, Campo, "Nenhum Número de Série não Localizado.", ErrorIconAlignment.MiddleLeft)
				X_Verifica_Status = False
			Else
				' Rows from the origins NFE, OPE and NFOE are left out of the reuse check. If only
				' such rows exist, the serial is accepted.
				Rst.Filter = "(DS_ORIGEM <> 'NFE') AND (DS_ORIGEM <> 'OPE') AND (DS_ORIGEM <> 'NFOE')"
				Rst.Requery()

				If Rst.RecordCount > 0 Then
					' Only the first remaining row decides the result. A set X_SAIU reports the
					' origin and launch code of that row.
					If Rst.Fields("X_SAIU").Value Then
						Call Provider_Erro(frm_Principal.ErrorProvider, Campo, "Número de Série já Utilizado em Outro Lançamento!" & vbNewLine _
								  & "Origem: " & Rst.Fields("DS_ORIGEM").Value & vbNewLine _
								  & "Cód. Lançamento: " & Rst.Fields("CD_LANCAMENTO").Value, ErrorIconAlignment.MiddleLeft)
						X_Verifica_Status = False
					Else
						' An empty message clears any error icon left on the field by an earlier
						' check.
						Call Provider_Erro(frm_Principal.ErrorProvider, Campo, "", ErrorIconAlignment.MiddleLeft)
						X_Verifica_Status = True
					End If
				Else
					Call Provider_Erro(frm_Principal.ErrorProvider, Campo, "", ErrorIconAlignment.MiddleLeft)
					X_Verifica_Status = True
				End If
			End If

			Rst.Close()
			Rst = Nothing
			Return X_Verifica_Status
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Campo.FindForm.Name, Nothing)
		End Try
	End Function

	''' <summary>
	''' Returns an OR-chained SQL fragment of the matching material codes, meant to be appended to
	''' another WHERE clause. X_Like switches to a prefix match, and X_Contem with X_Like switches
	''' to a substring match. A blank code or no match returns "".
	''' </summary>
	Public Function Get_Materiais_Codigo_Identificacao(ByVal Cod_Identificacao As String, Optional ByVal X_Like As Boolean = False, Optional ByVal X_Contem As Boolean = False) As String
		Dim DsMateriais As String = ""
		Try
			If Trim(Cod_Identificacao) <> "" Then
				Dim Rst As New ADODB.Recordset
				Dim SQL As String = ""
				Dim Cod_Identificacao_Sql As String = Replace(Cod_Identificacao, "'", "''")
				frm_Principal.st_Status.Text = "Aguarde... Pesquisando Códigos de Identificação."
				Application.DoEvents()
				With Rst
					.ActiveConnection = CnBanco
					.CursorLocation = CursorLocationEnum.adUseClient
					If .State = 1 Then .Close()
				End With

				If X_Like Then
					If X_Contem Then
						SQL = "SELECT CD_MATERIAL FROM DBO.TBL_MATERIAIS_CODIGOS_IDENTIFICACAO WHERE (CD_IDENTIFICACAO Like '%" & Cod_Identificacao_Sql & "%')"
					Else
						SQL = "SELECT CD_MATERIAL FROM DBO.TBL_MATERIAIS_CODIGOS_IDENTIFICACAO WHERE (CD_IDENTIFICACAO Like '" & Cod_Identificacao_Sql & "%')"
					End If
				Else
					SQL = "SELECT CD_MATERIAL FROM DBO.TBL_MATERIAIS_CODIGOS_IDENTIFICACAO WHERE (CD_IDENTIFICACAO = '" & Cod_Identificacao_Sql & "')"
				End If

				Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", 0, Rst, SQL)
				SQL = String.Empty
				If Rst.RecordCount > 0 Then
					Do While Not Rst.EOF
						If Trim(DsMateriais) = "" Then
							' The first match opens with " OR " and every match ends with " OR ".
							' The Mid call below then removes the last four characters. For
							' example, codes 5 and 9 give " OR CD_MATERIAL = 5 OR  CD_MATERIAL =
							' 9".
							DsMateriais = " OR CD_MATERIAL = " & Rst("CD_MATERIAL").Value & " OR "
						Else
							DsMateriais += " CD_MATERIAL = " & Rst("CD_MATERIAL").Value & " OR "
						End If
						Rst.MoveNext()
					Loop
					If Trim(DsMateriais) <> "" Then DsMateriais = Mid(DsMateriais, 1, Len(DsMateriais) - 4)
				End If
				Rst.Close()
				Rst = Nothing
			End If

			Return DsMateriais
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
			Return DsMateriais
		End Try
	End Function

	''' <summary>
	''' Keeps the given percentage unless it is zero or negative and the seller code is numeric. In
	''' that case it uses the seller's own product or service commission. For example, an item at 0%
	''' with a seller whose PR_COMISSAO is 3 yields "3". A non-numeric percentage throws in CDbl,
	''' and the input is returned unchanged.
	''' </summary>
	Public Function Get_Comissao_Vendedor_Produto_Servico(ByVal Cod_Vendedor As String, ByVal Pr_Comissao_Produto_Servico As String, ByVal X_Servico As Boolean) As String
		Dim Pr_Comissao_Vendedor As String = Pr_Comissao_Produto_Servico
		Try
			frm_Principal.st_Status.Text = "Aguarde... Pesquisando Comissão do Vendedor."
			Application.DoEvents()
			If CDbl(Pr_Comissao_Produto_Servico) <= 0 AndAlso IsNumeric(Cod_Vendedor) Then
				Dim Rst As New ADODB.Recordset
				Dim SQL As String = ""
				With Rst
					.ActiveConnection = CnBanco
					.CursorLocation = CursorLocationEnum.adUseClient
					If .State = 1 Then .Close()
				End With
				' X_VENDEDOR = 1 limits the lookup to entities flagged as sellers, so other codes
				' keep the original percentage.
				SQL = "SELECT PR_COMISSAO, PR_COMISSAO_SERV FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & Cod_Vendedor & " AND X_VENDEDOR = 1"
				Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", 0, Rst, SQL)
				SQL = String.Empty
				If Rst.RecordCount > 0 Then
					If X_Servico = False Then
						Pr_Comissao_Vendedor = Rst.Fields("PR_COMISSAO").Value
					Else
						Pr_Comissao_Vendedor = Rst.Fields("PR_COMISSAO_SERV").Value
					End If
				End If
				Rst.Close()
				Rst = Nothing
			End If
			Return Pr_Comissao_Vendedor
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
			Return Pr_Comissao_Vendedor
		End Try
	End Function


	''' <summary>
	''' Ordena o vetor de string informado pelo tamanho da string
	''' </summary>
	''' <param name="e">Vetor de string a ser ordenado</param>
	''' <returns>Vetor de string ordenado</returns>
	Private Function Ordena_Vetor_String_Por_Tamanho(e As IEnumerable(Of String)) As IEnumerable(Of String)
		' The longest strings come first. OrderByDescending is stable, so strings of equal length
		' keep their input order.
		Return e.OrderByDescending(Function(s) s.Length)
	End Function

	''' <summary>
	''' Checks the date against closed periods and, if it falls in one, shows the standard warning.
	''' An invalid date exits early and returns False.
	''' </summary>
	Public Function Get_Situacao_Periodo_Contabil_Fiscal(ByVal Cod_Empresa As Integer, Cod_Filial As Integer, ByVal Dt_Lancamento As String) As Boolean
		Dim X_Periodo_Fechado As Boolean = False
		Try
			frm_Principal.st_Status.Text = "Aguarde... Verificando Periodo Contábil."
			Application.DoEvents()
			If Not IsDate(Dt_Lancamento) Then Exit Function
			X_Periodo_Fechado = Get_Periodo_Contabil_Fiscal_Fechado(Cod_Empresa, Cod_Filial, Dt_Lancamento)
			If X_Periodo_Fechado Then MsgBox(Get_Mensagem_Periodo_Contabil_Fechado(), MsgBoxStyle.Information, My.Application.Info.Title)
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
		End Try
		Return X_Periodo_Fechado
	End Function

	Public Function Get_Periodo_Contabil_Fiscal_Fechado(Cod_Empresa As Integer, Cod_Filial As Integer, ByVal Dt_Lancamento As String) As Boolean
		Dim X_Periodo_Fechado As Boolean = False
		Try
			' Works only on the already loaded Lista_Fechamento_Periodo_Contabil, without querying
			' the database, so its result depends on that list being filled.
			If Not IsDate(Dt_Lancamento) Then Exit Function
			' The time part is dropped so a timestamp on the last day still falls inside the period.
			Dt_Lancamento = Strings.Format(CDate(Dt_Lancamento), "dd/MM/yyyy")
			Dim lfechamento_periodo_contabil = From p As Fechamento_Periodo_Contabil In Lista_Fechamento_Periodo_Contabil Where p.Cd_Empresa = Cod_Empresa And p.Cd_Filial = Cod_Filial And CDate(Dt_Lancamento) >= p.Dt_Inicio.Date And CDate(Dt_Lancamento) <= p.Dt_Fim.Date
			If lfechamento_periodo_contabil.Count > 0 Then
				' When several periods overlap the date, only the first match in list order
				' decides the result.
				X_Periodo_Fechado = lfechamento_periodo_contabil(0).X_Periodo_Fechado
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
		End Try
		Return X_Periodo_Fechado
	End Function

	''' <summary>
	''' Keeps the warning text in one place so that every caller shows the same wording and menu
	''' path.
	''' </summary>
	Public Function Get_Mensagem_Periodo_Contabil_Fechado() As String
		Return "ATENÇÃO!" & vbNewLine & "A Data Informada encontra-se dentro do Período Contábil/Fiscal Fechado para esta Empresa / Filial." _
				& vbNewLine & "Verifique as configurações pelo Menu: " & vbNewLine & " [Gerenciador de Empresas / Configuração do Período Contábil/Fiscal]"

	End Function

	''' <summary>
	''' Returns the per-company, per-branch ICMS rate of the material as text. It returns an empty
	''' string for a non-numeric material or when no numeric rate is stored, so callers can tell a
	''' missing rate apart from "0".
	''' </summary>
	Public Function Get_ICMS_Detalhamento_Empresa_Filial(Cod_Material As String) As String
		Dim X_ICMS = ""
		If Not IsNumeric(Cod_Material) Then Return X_ICMS

		Dim Pr_ICMS As String = Busca_Campo_Tabela("", "", "AL_ICMS", "TBL_MATERIAIS_ICMS_EMPRESA_FILIAL", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial & "AND CD_MATERIAL = " & Cod_Material, "", "")
		If IsNumeric(Pr_ICMS) Then X_ICMS = Pr_ICMS

		Return X_ICMS
	End Function

End Module
