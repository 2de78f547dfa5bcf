' Copies an existing billing note into a new one, and releases the form's recordsets when the form
' closes. Copiar_Registro first runs its checks and the period-date step, all before any
' transaction. Inside one transaction it then copies the header, product items, service items,
' grouped commissions and, if the user chooses, the standard messages, all keyed to the new
' identity. Tax rules and totals run before the transaction is finalized. Payments, service tax
' bases and optional IRRF reprocessing run after it. The form closed handler closes the shared
' recordsets, resets the installment totals and frees the form.
Imports ADODB

Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.BD.Faturamento
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Enumerador
Imports Mivorio.Empresarial.Servico.RegrasImpostoServico
Imports Mivorio.Empresarial.Entities.Estoque
Imports Mivorio.Empresarial.Design.Servico
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.UI.Interface
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.Design.ViewModels.Faturamento
Imports Mivorio.Empresarial.Entities
Imports dalroLor.Padrao

Partial Public Class frm_Notas_Faturamento_NFSe
	Inherits System.Windows.Forms.Form

	'//==========================================================================================================================================================================
	' Componentes Usado Para Navegacao do Grid Itens da Nota
	'//==========================================================================================================================================================================

	' Controle de Permissão de Acesso

	' Controle de Permissão de Copiar NF de Venda

	'Controle de Reprocessamento de Imposto para Serviço

	' Controle de Parcelas de NF

	Private Sub Copiar_Registro()
		' Declared outside the Try so both catch blocks can reach it and close it. The same
		' recordset is used first for product items and then for service items.
		Dim TbNotaFaturamentoItens As ADODB.Recordset = Nothing
		' The first catch shows a PeriodoContabilFechadoExcecao as plain information. Any other
		' exception closes the recordset, cancels the transaction and logs the error.
		Try
			' lbl_Cod holds the code of the loaded note. Every copy query below concatenates it
			' into its WHERE clause, so a non-numeric value stops the copy before any SQL runs.
			If Not IsNumeric(Me.lbl_Cod.Text) Then
				MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
				Return
			End If

			' Only this early exit also calls Loading_Fim(False). The other early returns leave
			' that state alone.
			If Not Me.X_Permitir_Copiar_NF_Venda Then
				MsgBox("Usuário sem permissão para efetuar cópia de NF de venda!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
				Loading_Fim(False)
				Return
			End If

			' If Get_Entidade_Inativa returns False for the client in txt_Cliente, the copy ends
			' without a message from this method.
			If Not Funcoes.Get_Entidade_Inativa(Me.txt_Cliente.Text, Me.Name) Then
				Return
			End If

			' Answering No returns before any transaction starts, so nothing is left to roll back.
			If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
				Return
			End If

			' The service is built from the current note's code. This step runs before
			' Transacao_Iniciar, so an exception here leaves nothing written.
			Dim NotaFiscalServico = New LancamentoServico(Of Mivorio.Empresarial.Entities.Faturamento.NotaFiscal.NotaFiscal)(RepositorioBaseEmpresarial.ObterInstancia, CInt(Me.lbl_Cod.Text))
			NotaFiscalServico.RetornarDataEmissaoConformePeriodoContabil()

			' Every insert and stored procedure call from here up to Transacao_Finalizar runs
			' inside this transaction. If the transaction cannot be started, the method returns
			' quietly.
			If Transacao_Iniciar(Me) = False Then
				Return
			End If

			' Application.DoEvents after each status change lets the status bar repaint during the
			' long run of database calls.
			frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Cabeçalho."
			Application.DoEvents()

			' Copies the header with INSERT ... SELECT from the source row. CD_STATUS and
			' CD_ORIGEM_DADOS are forced to 1, and both user columns get Codigo_Usuario. Emission,
			' exit, registration, update and competence dates come from the server clock, not from
			' the source. Every other listed column, including the CBS, IBS and selective tax
			' totals, is carried over unchanged.
			CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO (" & _
							  "CD_EMPRESA, " & _
							  "CD_FILIAL, " & _
							  "CD_CLIENTE, " & _
							  "CD_SERIE, " & _
							  "CD_TRANSPORTADOR, " & _
							  "CD_CARTEIRA, " & _
							  "CD_FORMA_PAGAMENTO, " & _
							  "CD_FRETE, " & _
							  "CD_STATUS, " & _
							  "CD_VENDEDOR, " & _
							  "CD_USUARIO, " & _
							  "CD_USUARIOAT, " & _
							  "DS_LOCAL_EMBARQUE_EXPORTACAO, " & _
							  "DS_UF_EMBARQUE_EXPORTACAO, " & _
							  "DT_EMISSAO, " & _
							  "DT_SAIDA, " & _
							  "HR_SAIDA, " & _
							  "DS_ESPECIE, " & _
							  "DS_MARCA, " & _
							  "DS_OBS, " & _
							  "DT_CADASTRO, " & _
							  "DT_ATUALIZACAO, " & _
							  "NR_PLACA, " & _
							  "NR_QUANTIDADE, " & _
							  "NR_PESO_BRUTO, " & _
							  "NR_PESO_LIQUIDO, " & _
							  "NR_ITENS, " & _
							  "VL_FRETE, " & _
							  "VL_SEGURO, " & _
							  "VL_OUTRAS, " & _
							  "VL_DESCONTO, " & _
							  "CD_VEICULO," & _
							  "NR_FINALIDADE_NFE," & _
							  "NR_TIPO_NFE," & _
							  "CD_SINTEGRA," & _
							  "CD_SERIE_NF," & _
							  "VL_FRETE_FOB," & _
							  "CD_TRANSPORTADOR_REDESPACHO," & _
							  "NR_IE_ST," & _
							  "CD_ORIGEM_DADOS," &
							  "DT_COMPETENCIA," &
							  "VL_BASE_CBS," &
							  "VL_CBS," &
							  "VL_BASE_IMPOSTO_SELETIVO," &
							  "VL_IMPOSTO_SELETIVO," &
							  "VL_BASE_IBS_ESTADUAL," &
							  "VL_IBS_ESTADUAL," &
							  "VL_BASE_IBS_MUNICIPAL," &
							  "VL_IBS_MUNICIPAL," & _
							  "VL_DIFERIMENTO_IBS_MUNICIPAL," &
							  "VL_DIFERIMENTO_IBS_ESTADUAL," &
							  "VL_DIFERIMENTO_CBS)" & _
							"SELECT " & _
								 "CD_EMPRESA, " & _
								 "CD_FILIAL, " & _
								 "CD_CLIENTE, " & _
								 "CD_SERIE, " & _
								 "CD_TRANSPORTADOR, " & _
								 "CD_CARTEIRA, " & _
								 "CD_FORMA_PAGAMENTO, " & _
								 "CD_FRETE, " & _
								 "1," & _
								 "CD_VENDEDOR, " & _
								 Codigo_Usuario & ", " & _
								 Codigo_Usuario & ", " & _
								 "DS_LOCAL_EMBARQUE_EXPORTACAO, " & _
								 "DS_UF_EMBARQUE_EXPORTACAO, " & _
								 "CONVERT(DATE, GETDATE())," & _
								 "CONVERT(DATE, GETDATE())," & _
								 "CONVERT(TIME, GETDATE())," & _
								 "DS_ESPECIE, " & _
								 "DS_MARCA, " & _
								 "DS_OBS, " & _
								 "GETDATE(), " & _
								 "  GETDATE(), " & _
								 "NR_PLACA, " & _
								 "NR_QUANTIDADE, " & _
								 "NR_PESO_BRUTO, " & _
								 "NR_PESO_LIQUIDO, " & _
								 "NR_ITENS, " & _
								 "VL_FRETE, " & _
								 "VL_SEGURO, " & _
								 "VL_OUTRAS, " & _
								 "VL_DESCONTO, " & _
								 "CD_VEICULO," & _
								 "NR_FINALIDADE_NFE," & _
								 "NR_TIPO_NFE," & _
								 "CD_SINTEGRA," & _
								 "CD_SERIE_NF," & _
								 "VL_FRETE_FOB," & _
								 "CD_TRANSPORTADOR_REDESPACHO," & _
								 "NR_IE_ST," & _
								 "1," &
								 "CONVERT(DATE, GETDATE())," &
								 "VL_BASE_CBS," &
								 "VL_CBS," &
								 "VL_BASE_IMPOSTO_SELETIVO," &
								 "VL_IMPOSTO_SELETIVO," &
								 "VL_BASE_IBS_ESTADUAL," &
								 "VL_IBS_ESTADUAL," &
								 "VL_BASE_IBS_MUNICIPAL," &
								 "VL_IBS_MUNICIPAL," & _
								 "VL_DIFERIMENTO_IBS_MUNICIPAL," &
							 "VL_DIFERIMENTO_IBS_ESTADUAL," &
							 "VL_DIFERIMENTO_CBS" &
							  " FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = " & Me.lbl_Cod.Text & ")")

			' Must run right after the header insert. It returns the new note's key, which then
			' becomes CD_LANCAMENTO for every copied item, service, commission, message and
			' procedure call.
			Codigo_Pesquisado = Busca_Identity("TBL_NOTAS_FATURAMENTO")

			' Copiar Itens da Nota
			TbNotaFaturamentoItens = New ADODB.Recordset

			' The recordset is bound to the same connection the transaction was started on, so the
			' reads see the same session as the inserts.
			TbNotaFaturamentoItens.ActiveConnection = CnBanco
			' A client-side cursor makes ADO fill RecordCount with the real row count. The If
			' .RecordCount > 0 checks below depend on that.
			TbNotaFaturamentoItens.CursorLocation = CursorLocationEnum.adUseClient

			frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Produtos."
			Application.DoEvents()

			With TbNotaFaturamentoItens
				' 1 is the ADO open state. An already open recordset would raise an error when
				' reopened, so it is closed first.
				If .State = 1 Then
					.Close()
				End If

				' Reads the source note's product items only to walk their CD_ITEM values. The
				' column data itself is copied by the server in the INSERT ... SELECT below.
				Dim S_Sql As String = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = " & Me.lbl_Cod.Text

				Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name,
									 Me.Name,
									 0, TbNotaFaturamentoItens,
									 S_Sql)
				' S_Sql is only a local holder for the query text, and clearing it has no effect
				' on the open recordset.
				S_Sql = String.Empty

				' A note with no product items skips the loop and goes straight to the services
				' step.
				If .RecordCount > 0 Then
					Do While Not .EOF
						' Runs one INSERT ... SELECT per source row, filtered by CD_LANCAMENTO and
						' that row's CD_ITEM, so each copy keeps its item number. For example,
						' source items 1 and 3 produce new rows 1 and 3 under Codigo_Pesquisado.
						' Only the key, the user columns and the two timestamps are replaced.
						CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS (" & _
										  "CD_LANCAMENTO, " & _
										  "CD_ITEM, " & _
										  "CD_MATERIAL, " & _
										  "CD_CME, " & _
										  "CD_VENDEDOR, " & _
										  "CD_USUARIO, " & _
										  "CD_USUARIOAT, " & _
										  "DS_MATERIAL, " & _
										  "DS_UNIDADE, " & _
										  "DS_SITTRIBUTARIA, " & _
										  "DS_NATUREZA, " & _
										  "DS_CFOP, " & _
										  "DS_CME, " & _
										  "NR_QUANTIDADE, " & _
										  "VL_UNITARIO, " & _
										  "VL_TOTAL, " & _
										  "Al_ICMS, " & _
										  "Al_ICMS_SUBST, " & _
										  "AL_MARGEM_SUBST, " & _
										  "AL_IPI, " & _
										  "AL_PIS, " & _
										  "AL_COFINS, " & _
										  "PR_REDUCAO, " & _
										  "PR_COMISSAO, " & _
										  "PR_DESCONTO, " & _
										  "VL_BASE_ICMS, " & _
										  "VL_BASE_ICMS_SUBST, " & _
										  "VL_ICMS, " & _
										  "VL_ICMS_SUBST, " & _
										  "VL_BASE_IPI, " & _
										  "Vl_IPI, " & _
										  "Vl_PIS, " & _
										  "Vl_COFINS, " & _
										  "VL_COMISSAO, " & _
										  "VL_DESCONTO_ITEM, " & _
										  "VL_FRETE, " & _
										  "VL_SEGURO, " & _
										  "VL_OUTRAS, " & _
										  "VL_DESCONTO_RATEADO, " & _
										  "DT_CADASTRO, " & _
										  "DT_ATUALIZACAO, " & _
										  "VL_PRE_EMPREGO, " & _
										  "CD_LOTE," & _
										  "VL_ROYLATIE," & _
										  "NR_CERTIFICADO," & _
										  "DS_UF_CERTIFICADO," & _
										  "DS_INFO_ADICIONAL_NFE," & _
										  "DS_MOTIVO_VL_UNITARIO," & _
										  "CD_CONTA_CTB," & _
										  "CD_TIPO_EMBALAGEM," & _
										  "CD_ALMOXARIFADO," & _
										  "AL_CBS," &
										  "AL_IBS_ESTADUAL," &
										  "AL_IBS_MUNICIPAL," &
										  "AL_IMPOSTO_SELETIVO," &
										  "AL_REDUCAO_IBS_ESTADUAL," &
										  "AL_REDUCAO_IBS_MUNICIPAL," &
										  "AL_REDUCAO_CBS," &
										  "VL_BASE_CBS," &
										  "VL_BASE_IBS_ESTADUAL," &
										  "VL_BASE_IBS_MUNICIPAL," &
										  "VL_BASE_IMPOSTO_SELETIVO," &
										  "VL_CBS," &
										  "VL_IBS_ESTADUAL," &
										  "VL_IBS_MUNICIPAL," &
										  "VL_IMPOSTO_SELETIVO," &
										  "AL_DIFERIMENTO_IBS_MUNICIPAL," &
										  "VL_DIFERIMENTO_IBS_MUNICIPAL," &
										  "AL_DIFERIMENTO_IBS_ESTADUAL," &
										  "VL_DIFERIMENTO_IBS_ESTADUAL," &
										  "AL_DIFERIMENTO_CBS," &
										  "VL_DIFERIMENTO_CBS" &
										")" & _
									"SELECT " & _
										  Codigo_Pesquisado & ", " & _
										  "CD_ITEM, " & _
										  "CD_MATERIAL, " & _
										  "CD_CME, " & _
										   "CD_VENDEDOR, " & _
										  Codigo_Usuario & ", " & _
										  Codigo_Usuario & ", " & _
										  "DS_MATERIAL, " & _
										  "DS_UNIDADE, " & _
										  "DS_SITTRIBUTARIA, " & _
										  "DS_NATUREZA, " & _
										  "DS_CFOP, " & _
										  "DS_CME, " & _
										  "NR_QUANTIDADE, " & _
										  "VL_UNITARIO, " & _
										  "VL_TOTAL, " & _
										  "Al_ICMS, " & _
										  "Al_ICMS_SUBST, " & _
										  "AL_MARGEM_SUBST, " & _
										  "AL_IPI, " & _
										  "AL_PIS, " & _
										  "AL_COFINS, " & _
										  "PR_REDUCAO, " & _
										  "PR_COMISSAO, " & _
										  "PR_DESCONTO, " & _
										  "VL_BASE_ICMS, " & _
										  "VL_BASE_ICMS_SUBST, " & _
										  "VL_ICMS, " & _
										  "VL_ICMS_SUBST, " & _
										  "VL_BASE_IPI, " & _
										  "Vl_IPI, " & _
										  "Vl_PIS, " & _
										  "Vl_COFINS, " & _
										  "VL_COMISSAO, " & _
										  "VL_DESCONTO_ITEM, " & _
										  "VL_FRETE, " & _
										  "VL_SEGURO, " & _
										  "VL_OUTRAS, " & _
										  "VL_DESCONTO_RATEADO, " & _
										  "GETDATE(), " & _
										  "  GETDATE(), " & _
								  "VL_PRE_EMPREGO, " & _
								  "CD_LOTE," & _
								  "VL_ROYLATIE," & _
								  "NR_CERTIFICADO," & _
								  "DS_UF_CERTIFICADO," & _
								  "DS_INFO_ADICIONAL_NFE," & _
								  "DS_MOTIVO_VL_UNITARIO," & _
								  "CD_CONTA_CTB," & _
								  "CD_TIPO_EMBALAGEM," & _
								  "CD_ALMOXARIFADO," & _
								  "AL_CBS," &
								  "AL_IBS_ESTADUAL," &
								  "AL_IBS_MUNICIPAL," &
								  "AL_IMPOSTO_SELETIVO," &
								  "AL_REDUCAO_IBS_ESTADUAL," &
								  "AL_REDUCAO_IBS_MUNICIPAL," &
								  "AL_REDUCAO_CBS," &
								  "VL_BASE_CBS," &
								  "VL_BASE_IBS_ESTADUAL," &
								  "VL_BASE_IBS_MUNICIPAL," &
								  "VL_BASE_IMPOSTO_SELETIVO," &
								  "VL_CBS," &
								  "VL_IBS_ESTADUAL," &
								  "VL_IBS_MUNICIPAL," &
								  "VL_IMPOSTO_SELETIVO," &
								  "AL_DIFERIMENTO_IBS_MUNICIPAL," &
								  "VL_DIFERIMENTO_IBS_MUNICIPAL," &
								  "AL_DIFERIMENTO_IBS_ESTADUAL," &
								  "VL_DIFERIMENTO_IBS_ESTADUAL," &
								  "AL_DIFERIMENTO_CBS," &
								  "VL_DIFERIMENTO_CBS" &
									 " " &
									 " FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE (CD_LANCAMENTO = " & Me.lbl_Cod.Text & ")  AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
						' Advancing is required, or the Do While Not .EOF loop would repeat the
						' same item forever.
						.MoveNext()
					Loop
				End If
			End With

			' The service step reuses the same recordset object, which is why it is closed and
			' reopened before the new query.
			frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Serviços."
			Application.DoEvents()

			With TbNotaFaturamentoItens
				If .State = 1 Then
					.Close()
				End If

				' Here each row's CD_ITEM, CD_CME and CD_SERVICO are read from the recordset. They
				' are passed to the tax procedure after each insert.
				Dim S_Sql As String = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_SERVICOS WHERE CD_LANCAMENTO = " & Me.lbl_Cod.Text

				Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name,
					 Me.Name,
					 0, TbNotaFaturamentoItens,
					 S_Sql)
				S_Sql = String.Empty

				' The tax, total and withheld-tax procedures below run only when the source note
				' had at least one service.
				If .RecordCount > 0 Then
					Do While Not .EOF
						' Copies one service line per source row, with the same pattern as the
						' items. It carries over ISS, PIS, COFINS, IRRF, INSS and CSLL bases,
						' rates and withheld values, the reduction amounts and the CBS and IBS
						' fields, while setting the new key, the user and the server timestamps.
						CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_SERVICOS (" & _
										  "CD_LANCAMENTO, " & _
										  "CD_ITEM, " & _
										  "CD_CME, " & _
										  "CD_SERVICO, " & _
										  "CD_VENDEDOR, " & _
										  "CD_USUARIO, " & _
										  "CD_USUARIOAT, " & _
										  "DS_CME, " & _
										  "DS_SERVICO, " & _
										  "DS_UNIDADE, " & _
										  "DS_NATUREZA, " & _
										  "DS_CFOP, " & _
										  "NR_QUANTIDADE, " & _
										  "VL_UNITARIO, " & _
										  "VL_TOTAL, " & _
										  "VL_BASE_ISS, " & _
										  "AL_ISS, " & _
										  "AL_PIS, " & _
										  "AL_COFINS, " & _
										  "VL_ISS, " & _
										  "VL_PIS, " & _
										  "VL_COFINS, " & _
										  "VL_COMISSAO, " & _
										  "PR_COMISSAO, " & _
										  "VL_INSS, " & _
										  "VL_ISS_RETIDO, " & _
										  "VL_IRRF, " & _
										  "DT_CADASTRO, " & _
										  "DT_ATUALIZACAO, " & _
										  "DS_INFO_ADICIONAL_NFE," & _
										  "AL_IRRF," & _
										  "AL_INSS," & _
										  "AL_CSLL," & _
										  "VL_CSLL," & _
										  "VL_INSS_RETIDO," & _
										  "VL_CSLL_RETIDO," & _
										  "VL_PIS_RETIDO," & _
										  "VL_COFINS_RETIDO," & _
										  "VL_IRRF_RETIDO," & _
										  "VL_BASE_PIS," & _
										  "VL_BASE_COFINS," & _
										  "VL_BASE_IRRF," & _
										  "VL_BASE_CSLL," & _
										  "VL_BASE_INSS," & _
										  "PR_DESCONTO_ITEM," & _
										  "VL_DESCONTO_ITEM," & _
										  "VL_OUTRAS_RETENCOES," &
										  "VL_REDUCAO_ALIMENTACAO," &
										  "VL_REDUCAO_TRANSPORTE," &
										  "VL_REDUCAO_SUBCONTRATADO," &
										  "VL_REDUCAO_ASSISTENCIAMEDICA," &
										  "VL_REDUCAO_MATERIAIS," &
											"AL_CBS," &
										  "AL_IBS_ESTADUAL," &
										  "AL_IBS_MUNICIPAL," &
										  "AL_IMPOSTO_SELETIVO," &
										  "AL_REDUCAO_IBS_ESTADUAL," &
										  "AL_REDUCAO_IBS_MUNICIPAL," &
										  "AL_REDUCAO_CBS," &
										  "VL_BASE_CBS," &
										  "VL_BASE_IBS_ESTADUAL," &
										  "VL_BASE_IBS_MUNICIPAL," &
										  "VL_BASE_IMPOSTO_SELETIVO," &
										  "VL_CBS," &
										  "VL_IBS_ESTADUAL," &
										  "VL_IBS_MUNICIPAL," &
										  "VL_IMPOSTO_SELETIVO ," &
										  "AL_DIFERIMENTO_IBS_MUNICIPAL," &
										  "VL_DIFERIMENTO_IBS_MUNICIPAL," &
										  "AL_DIFERIMENTO_IBS_ESTADUAL," &
										  "VL_DIFERIMENTO_IBS_ESTADUAL," &
										  "AL_DIFERIMENTO_CBS," &
										  "VL_DIFERIMENTO_CBS " &
										")" & _
									  "SELECT " & _
										  Codigo_Pesquisado & ", " & _
										  "CD_ITEM, " & _
										  "CD_CME, " & _
										  "CD_SERVICO, " & _
										   "CD_VENDEDOR, " & _
										  Codigo_Usuario & ", " & _
										  Codigo_Usuario & ", " & _
										  "DS_CME, " & _
										  "DS_SERVICO, " & _
										  "DS_UNIDADE, " & _
										  "DS_NATUREZA, " & _
										  "DS_CFOP, " & _
										  "NR_QUANTIDADE, " & _
										  "VL_UNITARIO, " & _
										  "VL_TOTAL, " & _
										  "VL_BASE_ISS, " & _
										  "AL_ISS, " & _
										  "AL_PIS, " & _
										  "AL_COFINS, " & _
										  "VL_ISS, " & _
										  "VL_PIS, " & _
										  "VL_COFINS, " & _
										  "VL_COMISSAO, " & _
										  "PR_COMISSAO, " & _
										  "VL_INSS, " & _
										  "VL_ISS_RETIDO, " & _
										  "VL_IRRF, " & _
										  "GETDATE(), " & _
										  "  GETDATE(), " & _
										  "DS_INFO_ADICIONAL_NFE," & _
										  "AL_IRRF," & _
										  "AL_INSS," & _
										  "AL_CSLL," & _
										  "VL_CSLL," & _
										  "VL_INSS_RETIDO," & _
										  "VL_CSLL_RETIDO," & _
										  "VL_PIS_RETIDO," & _
										  "VL_COFINS_RETIDO," & _
										  "VL_IRRF_RETIDO," & _
										  "VL_BASE_PIS," & _
										  "VL_BASE_COFINS," & _
										  "VL_BASE_IRRF," & _
										  "VL_BASE_CSLL," & _
										  "VL_BASE_INSS," & _
										  "PR_DESCONTO_ITEM," & _
										  "VL_DESCONTO_ITEM," & _
										  "VL_OUTRAS_RETENCOES," &
										  "VL_REDUCAO_ALIMENTACAO," &
										  "VL_REDUCAO_TRANSPORTE," &
										  "VL_REDUCAO_SUBCONTRATADO," &
										  "VL_REDUCAO_ASSISTENCIAMEDICA," &
										  "VL_REDUCAO_MATERIAIS," &
										  "AL_CBS," &
										  "AL_IBS_ESTADUAL," &
										  "AL_IBS_MUNICIPAL," &
										  "AL_IMPOSTO_SELETIVO," &
										  "AL_REDUCAO_IBS_ESTADUAL," &
										  "AL_REDUCAO_IBS_MUNICIPAL," &
										  "AL_REDUCAO_CBS," &
										  "VL_BASE_CBS," &
										  "VL_BASE_IBS_ESTADUAL," &
										  "VL_BASE_IBS_MUNICIPAL," &
										  "VL_BASE_IMPOSTO_SELETIVO," &
										  "VL_CBS," &
										  "VL_IBS_ESTADUAL," &
										  "VL_IBS_MUNICIPAL," &
										  "VL_IMPOSTO_SELETIVO ," &
										  "AL_DIFERIMENTO_IBS_MUNICIPAL," &
										  "VL_DIFERIMENTO_IBS_MUNICIPAL," &
										  "AL_DIFERIMENTO_IBS_ESTADUAL," &
										  "VL_DIFERIMENTO_IBS_ESTADUAL," &
										  "AL_DIFERIMENTO_CBS," &
										  "VL_DIFERIMENTO_CBS" &
									 " " &
									 " FROM DBO.TBL_NOTAS_FATURAMENTO_SERVICOS WHERE (CD_LANCAMENTO = " & Me.lbl_Cod.Text & ")  AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

						' Recalculates taxes for the service line just inserted. It passes the new
						' note key with the item, CME and service codes read from the source row,
						' so it runs once per service, in source order.
						CnBanco.Execute("    EXEC SP_CALCULA_IMPOSTOS_NOTAS_FATURAMENTO_SERVICOS " & Codigo_Pesquisado & "," & .Fields("CD_ITEM").Value & "," & .Fields("CD_CME").Value & "," & .Fields("CD_SERVICO").Value)
						.MoveNext()
					Loop

					' Totals are computed once, after all service lines and their taxes exist. The
					' withheld-tax apportionment then runs on those totals.
					CnBanco.Execute("    EXEC SP_TOTAL_NOTAS_FATURAMENTO " & Codigo_Pesquisado)
					' The apportionment runs only after the totals step has finished.
					CnBanco.Execute("    EXEC SP_RATEIO_IMPOSTO_RETIDO_NOTAS_FATURAMENTO " & Codigo_Pesquisado)
				End If
			End With

			frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Comissões Agrupada."
			Application.DoEvents()

			' Copies all grouped commission rows in one statement, whether or not any items or
			' services were copied. A source with no commissions inserts zero rows without error.
			CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES (" & _
							"CD_LANCAMENTO, " & _
							"CD_ITEM_VENDA, " & _
							"CD_ITEM, " & _
							"CD_VENDEDOR, " & _
							"CD_USUARIO, " & _
							"CD_USUARIOAT, " & _
							"DT_CADASTRO, " & _
							"DT_ATUALIZACAO, " & _
							"PR_COMISSAO)" & _
						  "SELECT " & _
							 Codigo_Pesquisado & ", " & _
							 "CD_ITEM_VENDA, " & _
							 "CD_ITEM, " & _
							 "CD_VENDEDOR, " & _
							 Codigo_Usuario & ", " & _
							 Codigo_Usuario & ", " & _
							 "GETDATE(), " & _
							 "  GETDATE(), " & _
							 "PR_COMISSAO" & _
							  " FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES WHERE (CD_LANCAMENTO = " & Me.lbl_Cod.Text & ")")

			' The question is asked only when the source note has messages. DefaultButton2 makes
			' No the default answer, so pressing Enter skips the copy.
			If Busca_Count("TBL_NOTAS_FATURAMENTO_MENSAGENS", "CD_LANCAMENTO = " & Me.lbl_Cod.Text) > 0 Then
				If MsgBox("Copiar Mensagens Padronizadas?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
					frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Mensagens."
					Application.DoEvents()

					' Copies only the message code and text. There are no user or date columns in
					' this table.
					CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_MENSAGENS " & _
									"(CD_LANCAMENTO, " & _
									 "CD_MENSAGEM, " & _
									 "DS_MENSAGEM)" & _
									"SELECT " & _
									Codigo_Pesquisado & ", " & _
									 "CD_MENSAGEM, " & _
									 "DS_MENSAGEM" & _
									  " FROM DBO.TBL_NOTAS_FATURAMENTO_MENSAGENS WHERE (CD_LANCAMENTO = " & Me.lbl_Cod.Text & ")")
				End If
			End If

			' Applies the tax rules to the new note once all its lines and commissions exist.
			Verifica_Regra_Impostos(Me, Codigo_Pesquisado, 1)

			frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais."
			Application.DoEvents()

			' Recomputes totals again, unconditionally, so notes without services also get totals.
			' It also picks up any change made by Verifica_Regra_Impostos.
			CnBanco.Execute("SP_TOTAL_NOTAS_FATURAMENTO " & Codigo_Pesquisado)

			' Released here on the success path. The catch block handles release when an exception
			' occurs first.
			TbNotaFaturamentoItens.Close()
			TbNotaFaturamentoItens = Nothing

			' If finalizing fails, the method exits without the payment copy, the tax base
			' generation and the success message.
			If Transacao_Finalizar(Me) = False Then
				Exit Sub
			End If

			'copia os pagamentos da NF
			Call New PagamentoLancamentoServico(OrigemPagamento.NotaFiscal, TipoPagamento.Receber, txt_Codigo.Text).CopiarPagamentos(OrigemPagamento.NotaFiscal, Codigo_Pesquisado, False)

			' The service tax bases for the new note are built only after Transacao_Finalizar has
			' returned True. Payments are copied from txt_Codigo to the new key just before this
			' step.
			Call New LancamentoImpostoServico(TipoLancamentoImpostoServico.NotaFiscal).GerarBaseCalculoImpostosServicos(Codigo_Pesquisado)

			'Reprocessar impostos conforme Parametrização
			If X_Reprocessar_IRRF_NF = True Then
				' Runs only when the X_Reprocessar_IRRF_NF parameter flag is set.
				Call Reprocessar_IRRF_Retido(Codigo_Pesquisado)
			End If

			' The success message is shown before Localizar, while Codigo_Pesquisado still holds
			' the new note's key.
			MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

			' Localizar runs with Codigo_Pesquisado set to the new key. The status bar reads
			' Pronto only after it returns.
			Call Localizar()

			frm_Principal.st_Status.Text = "Pronto."
		Catch EPeriodocontabil As PeriodoContabilFechadoExcecao
			' This exception skips the generic handler below, so no transaction cancel or error
			' log happens for it.
			MsgBox(EPeriodocontabil.Message, MsgBoxStyle.Information, My.Application.Info.Title)
		Catch ex As Exception
			Try
				' The nested Try blocks keep a failure while closing from hiding the original
				' exception, which is the one logged below.
				If TbNotaFaturamentoItens IsNot Nothing AndAlso TbNotaFaturamentoItens.State = 1 Then
					TbNotaFaturamentoItens.Close()
				End If
			Catch
			End Try
			TbNotaFaturamentoItens = Nothing

			Try
				' Cancelling is attempted even if the failure happened before the transaction
				' began, and any error from it is swallowed.
				Transacao_Cancelar(Me)
			Catch
			End Try
			' The log includes the method name taken by reflection, along with the exception
			' message and the form name.
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Closes each shared recordset only if its state is 1, then drops the reference. It then
	''' resets the installment-control totals to 0 and releases the form through Libera_Form.
	''' </summary>
	Private Sub frm_Notas_Faturamento_NFSe_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		Try
			' Desloga Tabelas do Banco
			If TbNotaFaturamento.State = 1 Then
				' If a recordset reference is already Nothing, reading State throws. The catch
				' then logs the error and the remaining steps, including Libera_Form, are skipped.
				TbNotaFaturamento.Close()
			End If

			' Clearing the field after Close drops this form's reference to the recordset.
			TbNotaFaturamento = Nothing

			' Desloga Tabelas do Banco
			If TbNotaFaturamento_Total.State = 1 Then
				TbNotaFaturamento_Total.Close()
			End If

			' The same close-and-clear order as above is applied to the totals recordset.
			TbNotaFaturamento_Total = Nothing

			' Desloga Tabelas do Banco
			If TbPermissoes.State = 1 Then
				TbPermissoes.Close()
			End If
			' The permissions recordset is released last of the three.
			TbPermissoes = Nothing

			'Inicialização das Variaveis que Controlam Parcelas de NF
			Vl_Pre_Emprego = 0
			' Both installment totals go back to 0, so no value from this form's session stays in
			' them after it closes.
			Vl_ICMS_Total_NF = 0

			' Libera Formulario
			Call Libera_Form(Me)

		Catch ex As Exception
			' Any failure while closing is logged with this handler's name and the form name, and
			' the exception goes no further.
			Trata_Erros(ex.Message & vbNewLine _
						& "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name _
						, Me.Name, Nothing)
		End Try
	End Sub

End Class
