' Holds three procedures of the report module that deal with report forms, boleto records and the
' printing of a DANFE. Centra_Relatorio_Rapido, the one public routine, works from the global
' frm_Chamou, which names the calling note form. For that form it reads the invoice's printed
' flag, deletes this session's temporary PDFs and re-exports them. It then prints the Crystal
' report with Nr_Copias_Danfe copies, writes back the printed flag and MD5, and triggers the DANFE
' email. CarregarImagemBotoes and SalvarBoletoBancoDados are private helpers, and neither is
' called by the routines shown here.
Imports System.Drawing.Printing
Imports System.IO
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports MRG.Controls.UI
Imports Ninject
Imports nMivorio.Feed
Imports jalneMex
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Administracao
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Financeiro
Imports Mivorio.Empresarial.UI.IntegraBoleto
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.FormBase.ViewModel

Partial Public Module Procedures

	''' <summary>
	''' Assigns toolbar icons to a report form by index from the main form's shared image list. An
	''' index outside the list throws, so Trata_Erros gets the error and every button after the
	''' failing one keeps no image.
	''' </summary>
	Private Sub CarregarImagemBotoes(frmRelatorio As frm_Relatorio_Padrao)
		Try

			frmRelatorio.bar_Menu.ImageList = frm_Principal.img_Menus

			frmRelatorio.btn_Exportar.Image = frm_Principal.img_Menus.Images.Item(5)
			frmRelatorio.btn_Grupo.Image = frm_Principal.img_Menus.Images.Item(108)
			frmRelatorio.btn_Refresh.Image = frm_Principal.img_Menus.Images.Item(110)

			frmRelatorio.btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)

			frmRelatorio.btn_Primeiro.Image = frm_Principal.img_Menus.Images.Item(104)
			frmRelatorio.btn_Anterior.Image = frm_Principal.img_Menus.Images.Item(105)
			frmRelatorio.btn_Proximo.Image = frm_Principal.img_Menus.Images.Item(106)
			frmRelatorio.btn_Ultimo.Image = frm_Principal.img_Menus.Images.Item(107)
			frmRelatorio.btn_Navegar_Pagina.Image = frm_Principal.img_Menus.Images.Item(109)

			frmRelatorio.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)

			frmRelatorio.btn_Localizar_Texto.Image = frm_Principal.img_Menus.Images.Item(106)

			frmRelatorio.btn_Abrir_Relatorio_Crystal.Image = frm_Principal.img_Menus.Images.Item(78)
			frmRelatorio.btn_Duplicar_Relatorio_Crystal.Image = frm_Principal.img_Menus.Images.Item(31)
			frmRelatorio.btn_Fechamento_Inventario.Image = frm_Principal.img_Menus.Images.Item(166)
			frmRelatorio.btn_Exportar_txt.Image = frm_Principal.img_Menus.Images.Item(148)
			frmRelatorio.btnEnviarEDoc.Image = frm_Principal.img_Menus.Images(175)

		Catch ex As Exception
			Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod().Name), "", Nothing)
		End Try
	End Sub

	Private Sub SalvarBoletoBancoDados(dadosBoleto As DadosBoleto, caminhoPdf As String, Cod_Lancamento As Integer)

		' The database context comes from the Ninject kernel, and the finance service is built
		' around it together with the shared repository instance.
		Dim contexto = IoC.Kernel.Get(Of BancoContexto)()
		Dim _servicoFinanceiro = New FinanceiroServico(RepositorioBaseEmpresarial.ObterInstancia, contexto)

		' The PDF path, company and branch are overwritten with the caller's path and the
		' module-wide Codigo_Empresa and Codigo_Filial before saving.
		dadosBoleto.CaminhoPdf = caminhoPdf
		dadosBoleto.CodigoEmpresa = Codigo_Empresa
		dadosBoleto.CodigoFilial = Codigo_Filial

		' The launch code is filled only when the caller passes a positive one, the boleto has
		' none yet and it lists no parcel ids. With Cod_Lancamento = 57, CodigoLancamento = 0 and
		' an empty list, it becomes 57. If the list holds two ids, it stays 0, so the boleto stays
		' bound to its parcels.
		If Cod_Lancamento > 0 AndAlso dadosBoleto.CodigoLancamento = 0 AndAlso
		   (dadosBoleto.listaIdsParcelas Is Nothing OrElse dadosBoleto.listaIdsParcelas.Count() = 0) Then
			dadosBoleto.CodigoLancamento = Cod_Lancamento
		End If

		_servicoFinanceiro.SalvarPdfBoletoBancoDados(dadosBoleto)

	End Sub

	''' <summary>
	''' Decides from the receivable linked to invoice cod whether a boleto can be generated. With no
	''' positive launch code it returns True. Otherwise it returns False as soon as any parcel of
	''' that launch has X_BOLETO_AGRUPADO = 1.
	''' </summary>
	Private Function verificaGeracaoBoleto(cod As Integer)
		Dim cod_lcto As Integer = retornarValorConsulta(Of Integer)($"SELECT CD_LANCAMENTO FROM TBL_FINANCEIRO_TITULOS_ARECEBER WHERE CD_NOTA_FATURAMENTO = {cod}", 0, False)
		If cod_lcto > 0 Then
			' TOP (1) 1 only tests whether such a row exists, and the result is negated so that an
			' existing grouped parcel blocks generation.
			Return Not retornarValorConsulta(Of Boolean)($"SELECT TOP (1) 1 FROM TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WHERE CD_LANCAMENTO = {cod_lcto} AND X_BOLETO_AGRUPADO = 1", False, False)
		Else
			Return True
		End If
	End Function

	''' <summary>
	''' Exports, prints and records a Crystal report. Its special handling applies only when
	''' frm_Chamou is one of the two DANFE form names; any other caller just gets the printer,
	''' margins and print steps. Any exception outside the inner print block, such as CInt on a
	''' non-numeric lbl_Cod.Text, ends the whole routine through Trata_Erros, and the printed flag,
	''' email and Imp_Destino are then not set.
	''' </summary>
	Public Sub Centra_Relatorio_Rapido(report As ReportDocument)
		Try

			frm_Principal.st_Status.Text = "Aguarde... Gerando Relatório."
			' DoEvents lets the status bar repaint before the blocking database and export work;
			' the same pattern repeats before each step below.
			Application.DoEvents()

			Dim nao_imprimiu As Boolean = False
			If X_Controla_Impressao Then
				frm_Principal.st_Status.Text = "Aguarde... Verificando se Danfe foi Impressa."
				Application.DoEvents()
				Select Case frm_Chamou
					Case "frm_Notas_Faturamento_Danfe"
						' Despite its name, nao_imprimiu holds the invoice's
						' X_NOTA_FISCAL_IMPRESSA value, so True means the document was already
						' printed. It stays False when X_Controla_Impressao is off.
						nao_imprimiu = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_NOTA_FISCAL_IMPRESSA", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & CInt(frm_Notas_Faturamento.lbl_Cod.Text), "", "")
					Case "frm_Outras_Notas_Danfe"
						nao_imprimiu = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_NOTA_FISCAL_IMPRESSA", "TBL_NOTAS_EMITIDAS", "CD_NOTA = " & CInt(frm_Outras_Notas.lbl_Cod.Text), "", "")
				End Select
			End If

			Dim imprimiu_danfe As Boolean = False

			Select Case frm_Chamou
				Case "frm_Notas_Faturamento_Danfe"
					Dim CD_LANCAMENTO = CInt(frm_Notas_Faturamento.lbl_Cod.Text)
					frm_Principal.st_Status.Text = "Aguarde... Excluindo Arquivos Temporários."
					Application.DoEvents()
					' File names carry Sessao_ID so sessions do not collide. Deleting first
					' matters because Danfe_ is re-exported only when the customer asks for it, so
					' no stale PDF from an earlier run can remain.
					If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf") Then File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf")
					If File.Exists(My.Application.Info.DirectoryPath & String.Format("\Arquivos\Boleto_{0}_", CD_LANCAMENTO) & Sessao_ID & ".pdf") Then File.Delete(My.Application.Info.DirectoryPath & String.Format("\Arquivos\Boleto_{0}_", CD_LANCAMENTO) & Sessao_ID & ".pdf")
					If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Sessao_ID & ".pdf") Then File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Sessao_ID & ".pdf")
					If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf") Then File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf")
					If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_ONLINE_" & Sessao_ID & ".pdf") Then File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_ONLINE_" & Sessao_ID & ".pdf")
					' Exports and XML storage run only when the NF-e status text starts with
					' "100"; for any other status this branch just deletes the temporary files.
					If Mid(frm_Notas_Faturamento.ed_Status_NFE.Text, 1, 3) = "100" Then
						frm_Principal.st_Status.Text = "Aguarde... Verificando se Envia Danfe."
						Application.DoEvents()
						' Danfe_ is written only when the customer's X_ENVIAR_DANFE_PDF flag is
						' true, while Danfe_ONLINE_ below is always written inside this status
						' branch.
						If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_ENVIAR_DANFE_PDF", "TBL_ENTIDADES", "CD_ENTIDADE = " & CInt(frm_Notas_Faturamento.txt_Cliente.Text), "", "") Then report.ExportToDisk(ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf")
						frm_Principal.st_Status.Text = "Aguarde... Verificando se Envia Boleto."
						Application.DoEvents()
						If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_ENVIAR_BOLETO_PDF", "TBL_ENTIDADES", "CD_ENTIDADE = " & CInt(frm_Notas_Faturamento.txt_Cliente.Text), "", "") Then
							Abrir_Imagem_Boleto("TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & CD_LANCAMENTO, CD_LANCAMENTO)
						End If

						frm_Principal.st_Status.Text = "Aguarde... Exportando Relatório PDF."
						Application.DoEvents()
						report.ExportToDisk(ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_ONLINE_" & Sessao_ID & ".pdf")
						If X_Armazena_XML = "True" Then
							' The first argument is 0 here and 1 in the other-notes branch; the
							' XML is stored only when the global X_Armazena_XML holds the text
							' "True".
							Armazena_XML_WCF(0, frm_Notas_Faturamento.ed_NFE.Text, frm_Notas_Faturamento.txt_Cliente.Text, CD_LANCAMENTO, Nothing)
						End If
					End If

				' Unlike the invoicing branch, this branch checks no NF-e status, so its exports
				' always run. It also attaches no boleto.
				Case "frm_Outras_Notas_Danfe"

					frm_Principal.st_Status.Text = "Aguarde... Excluindo Arquivos Temporários."
					Application.DoEvents()

					Dim CD_NOTA As Integer = CInt(frm_Outras_Notas.lbl_Cod.Text)

					If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf") Then File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf")
					If File.Exists(My.Application.Info.DirectoryPath & String.Format("\Arquivos\Boleto_{0}_", CD_NOTA) & Sessao_ID & ".pdf") Then File.Delete(My.Application.Info.DirectoryPath & String.Format("\Arquivos\Boleto_{0}_", CD_NOTA) & Sessao_ID & ".pdf")
					If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Sessao_ID & ".pdf") Then File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Dacte_" & Sessao_ID & ".pdf")
					If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf") Then File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Boleto_" & Sessao_ID & ".pdf")
					If File.Exists(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_ONLINE_" & Sessao_ID & ".pdf") Then File.Delete(My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_ONLINE_" & Sessao_ID & ".pdf")

					frm_Principal.st_Status.Text = "Aguarde... Verificando se Envia Danfe."
					Application.DoEvents()

					If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", "X_ENVIAR_DANFE_PDF", "TBL_ENTIDADES", "CD_ENTIDADE = " & CInt(frm_Outras_Notas.txt_Entidade.Text), "", "") Then report.ExportToDisk(ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_" & Sessao_ID & ".pdf")

					frm_Principal.st_Status.Text = "Aguarde... Verificando Exportando Relatório PDF."
					Application.DoEvents()

					report.ExportToDisk(ExportFormatType.PortableDocFormat, My.Application.Info.DirectoryPath & "\RelatoriosPDF\Danfe_ONLINE_" & Sessao_ID & ".pdf")

					If X_Armazena_XML = "True" Then
						Armazena_XML_WCF(1, frm_Outras_Notas.ed_NFE.Text, frm_Outras_Notas.txt_Entidade.Text, frm_Outras_Notas.lbl_Cod.Text, Nothing)
					End If
			End Select

			' A configured default printer counts only when Ds_Impressora_Padrao is non-empty and
			' equals the name of an installed printer. This applies only to the two DANFE callers.
			Dim Tem_Impressora_Padrao As Boolean = False

			If (frm_Chamou = "frm_Notas_Faturamento_Danfe") OrElse (frm_Chamou = "frm_Outras_Notas_Danfe") Then
				If Ds_Impressora_Padrao <> "" Then
					For Each Printer As String In PrinterSettings.InstalledPrinters
						If Printer = Ds_Impressora_Padrao Then Tem_Impressora_Padrao = True
					Next
				End If
			End If

			' The dialog is never shown. Its PrinterSettings supply the system's printer name when
			' no configured printer matched, and its FromPage and ToPage keep their initial values
			' for the print call.
			Dim objFrmImpressao As New PrintDialog()
			objFrmImpressao.AllowCurrentPage = True
			objFrmImpressao.AllowSomePages = True

			If Tem_Impressora_Padrao Then
				If (frm_Chamou = "frm_Notas_Faturamento_Danfe") OrElse (frm_Chamou = "frm_Outras_Notas_Danfe") Then
					report.PrintOptions.PrinterName = Ds_Impressora_Padrao
				Else
					report.PrintOptions.PrinterName = objFrmImpressao.PrinterSettings.PrinterName
				End If
			Else
				report.PrintOptions.PrinterName = objFrmImpressao.PrinterSettings.PrinterName
			End If

			' Format Printer Margins
			Dim objCrPageMargins As CrystalDecisions.Shared.PageMargins = Nothing

			' Copy the print options Page Margins
			objCrPageMargins = report.PrintOptions.PageMargins

			' Zeroing the top margin and widening the left one by 20 report units moves the
			' content on the page. For example, a left margin of 360 becomes 380. The new margins
			' take effect only through ApplyPageMargins.
			objCrPageMargins.topMargin = 0
			objCrPageMargins.leftMargin = objCrPageMargins.leftMargin + 20

			' Set the Report's print option "Page Margins"
			report.PrintOptions.ApplyPageMargins(objCrPageMargins)

			' Print errors are reported here. imprimiu_danfe then stays False, so the printed
			' flag is not written, but the email below is still sent.
			Try
				Dim imprimir_danfe As Boolean = True
				If nao_imprimiu Then
					' An already-printed document gets the X_IMPRESSO formula set to 1 before
					' printing, so a reprint carries that mark.
					report.DataDefinition.FormulaFields("X_IMPRESSO").Text = 1
					Application.DoEvents()
					' Without reprint permission the print is skipped, imprimiu_danfe stays False,
					' and the printed flag is not rewritten. With permission the user is only
					' warned and printing goes ahead.
					If Not X_Permitir_Reimpressao_Danfe Then
						imprimir_danfe = False

						MsgBox("Documento Atual já foi Impresso Anteriormente!" & vbNewLine &
						"Usuário Atual sem Permissão para Reimpressão.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
					Else
						MsgBox("Documento Atual já foi Impresso Anteriormente!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
					End If
				End If

				If imprimir_danfe Then
					If Tem_Impressora_Padrao Then
						report.PrintToPrinter(Nr_Copias_Danfe, False, objFrmImpressao.PrinterSettings.FromPage, objFrmImpressao.PrinterSettings.ToPage)
						imprimiu_danfe = True
					Else
						report.PrintToPrinter(Nr_Copias_Danfe, False, objFrmImpressao.PrinterSettings.FromPage, objFrmImpressao.PrinterSettings.ToPage)
						imprimiu_danfe = True
					End If
				End If

			Catch ex As Exception
				Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
			End Try

			' The flag is written only when printing succeeded and print control is on. GravarMD5
			' runs right after the UPDATE, on the same row filter, so the stored hash is computed
			' after the change.
			If imprimiu_danfe AndAlso X_Controla_Impressao Then
				Select Case frm_Chamou
					Case "frm_Notas_Faturamento_Danfe"
						frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Impressão Danfe."
						Application.DoEvents()
						ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET X_NOTA_FISCAL_IMPRESSA = 1 WHERE CD_LANCAMENTO = " & CInt(frm_Notas_Faturamento.lbl_Cod.Text))
						GravarMD5(String.Format("CD_LANCAMENTO = {0}", CInt(frm_Notas_Faturamento.lbl_Cod.Text)), "TBL_NOTAS_FATURAMENTO", "")
					Case "frm_Outras_Notas_Danfe"
						frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Impressão Danfe."
						Application.DoEvents()
						ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET X_NOTA_FISCAL_IMPRESSA = 1 WHERE CD_NOTA = " & CInt(frm_Outras_Notas.lbl_Cod.Text))
						GravarMD5(String.Format("CD_NOTA = {0}", CInt(frm_Outras_Notas.lbl_Cod.Text)), "TBL_NOTAS_EMITIDAS", "")
				End Select
			End If

			If (frm_Chamou = "frm_Notas_Faturamento_Danfe") OrElse (frm_Chamou = "frm_Outras_Notas_Danfe") Then
				' The email goes out for both DANFE callers whether or not printing succeeded or
				' was refused.
				Enviar_Email_Danfe()
			End If

			' Imp_Destino is reset to 2 before finishing, and the status bar returns to "Pronto.".
			Imp_Destino = 2

			frm_Principal.st_Status.Text = "Pronto."

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
		End Try
	End Sub

End Module
