' Part of the batch invoice printing form: a routine that applies cumulative PIS/COFINS/CSLL
' withholding to one billing entry and writes a summary into the invoice notes, plus input
' handlers for the document type, the file-name combo and the first/last document number range.
' The withholding routine calls the retention service, reads the resulting amounts back through
' ADODB, and updates TBL_NOTAS_FATURAMENTO. Handlers share the helpers ComFocus/SemFocus for focus
' styling, Provider_Erro on the main form's ErrorProvider for field errors and Trata_Erros for
' exceptions. Long steps report progress in frm_Principal's status bar and call
' Application.DoEvents so the text repaints before the work continues.
Option Explicit On

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Windows.Forms.VisualStyles
Imports ADODB
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios
Imports CrystalDecisions
Imports Mivorio.Empresarial.IntegracaoBigData
Imports System.Data.Linq.SqlClient

Partial Public Class frm_Impressao_Coletiva_Notas_Fiscais
	Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Methods"

	''' <summary>
	''' Groups a list of integer entry codes with a list of origin strings; the two lists are
	''' independent, so any pairing by position is up to the code that fills them.
	''' </summary>
	Public Structure LancamentoNotasEmail
		Dim CodigoLancamento As List(Of Integer)
		Dim Origem As List(Of String)
	End Structure

#End Region

#Region "Functions"

	''' <summary>
	''' Order matters: the retention service runs first, then the retention table is read for the
	''' same entry and the note text is built from it. Cod_Lancamento goes through CInt, so a
	''' non-numeric value throws and ends in Trata_Erros with nothing updated.
	''' </summary>
	Private Sub Gerar_Informacoes_Imposto_Cumulativo(ByVal Cod_Lancamento As String)
		Try

			frm_Principal.st_Status.Text = "Aguarde... Atualizando Valores Retenção Pis/Cofins/Csll."
			Application.DoEvents()

			Dim NegImpostosCumulativos = (New Mivorio.Empresarial.Negocios.Contabilidade.RetencaoImpostosAcumulativosServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, Codigo_Empresa))

			NegImpostosCumulativos.ReterImpostosCumulativosSobreServicos(Cod_Lancamento)

			frm_Principal.st_Status.Text = "Aguarde... Verificando Retenção Pis/Cofins/CSLL."
			Application.DoEvents()

			Dim Rst As Recordset = New Recordset
			Dim SQL As String = ""

			With Rst

				.ActiveConnection = ConexaoBd.CnBanco
				.CursorLocation = CursorLocationEnum.adUseClient

				' Only rows with a positive accumulated value are returned. PIS, COFINS and CSLL
				' apply to VL_ACUMULADO, but IRRF applies to VL_TOTAL_SERVICOS_NF; e.g.
				' VL_ACUMULADO 1000 with AL_PIS 0.65 gives VL_PIS 6.5.
				SQL = "SELECT VL_ACUMULADO, VL_ACUMULADO * (AL_PIS / 100) AS VL_PIS, VL_ACUMULADO * (AL_COFINS / 100) AS VL_COFINS, VL_ACUMULADO * (AL_CSLL / 100) AS VL_CSLL, VL_TOTAL_SERVICOS_NF * (AL_IRRF / 100) AS VL_IRRF, AL_PIS, AL_COFINS, AL_CSLL, AL_IRRF FROM DBO.TBL_NOTAS_FATURAMENTO_RETENCAO_IMPOSTOS_CUMULATIVO WHERE VL_ACUMULADO > 0 AND CD_LANCAMENTO = " & CInt(Cod_Lancamento)

				Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)

				SQL = String.Empty

				' Only the first row's fields are read; with no row the notes are left untouched.
				If .RecordCount > 0 Then

					Dim Texto As String = ""

					' The text is built only if at least one computed amount is positive, so an
					' entry whose rates are all zero gets no note.
					If (CDbl(.Fields("VL_PIS").Value) > 0.0) Or (CDbl(.Fields("VL_COFINS").Value) > 0.0) Or (CDbl(.Fields("VL_CSLL").Value) > 0.0) Or (CDbl(.Fields("VL_IRRF").Value) > 0.0) Then

						Texto = "Retenções de Impostos: Valor Total: " & Format(CDbl(.Fields("VL_ACUMULADO").Value), "Standard")
						' Each tax part is included by its rate, not its amount, and is formatted
						' with "Standard" (two decimals, separators by current culture), e.g. "
						' PIS..: % 0,65 R$ 6,50".
						If CDbl(.Fields("AL_PIS").Value) > 0.0 Then Texto &= " " & "PIS..: % " & Format(CDbl(.Fields("AL_PIS").Value), "Standard") & " " & "R$ " & Format(CDbl(.Fields("VL_PIS").Value), "Standard")
						If CDbl(.Fields("AL_COFINS").Value) > 0.0 Then Texto &= " " & "COFINS..: % " & Format(CDbl(.Fields("AL_COFINS").Value), "Standard") & " " & "R$ " & Format(CDbl(.Fields("VL_COFINS").Value), "Standard")
						If CDbl(.Fields("AL_CSLL").Value) > 0.0 Then Texto &= " " & "CSLL..: % " & Format(CDbl(.Fields("AL_CSLL").Value), "Standard") & " " & "R$ " & Format(CDbl(.Fields("VL_CSLL").Value), "Standard")
						If CDbl(.Fields("AL_IRRF").Value) > 0.0 Then Texto &= " " & "IRRF..: % " & Format(CDbl(.Fields("AL_IRRF").Value), "Standard") & " " & "R$ " & Format(CDbl(.Fields("VL_IRRF").Value), "Standard")

						frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações Retenção Pis/Cofins/CSLL."
						Application.DoEvents()

						' An empty or NULL DS_OBS is replaced, and otherwise the text is appended
						' after a space. SQL LEN ignores trailing blanks, so an all-blank note
						' counts as empty. A note that already holds the text, e.g. on a reprint,
						' is left as it is.
						If InStr("" & Executar_Consulta("SELECT DS_OBS FROM DBO.TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = ?", CInt(Cod_Lancamento)).Fields("DS_OBS").Value, Texto) = 0 Then
							ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = CASE WHEN LEN(DS_OBS) IS NULL OR LEN(DS_OBS) <= 0 THEN '" & Texto & "' ELSE DS_OBS + ' " & Texto & "' END WHERE CD_LANCAMENTO = " & CInt(Cod_Lancamento))

							' The MD5 is recorded only when the UPDATE ran, keyed by the same
							' CD_LANCAMENTO filter as the update.
							Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0}", Cod_Lancamento), "TBL_NOTAS_FATURAMENTO", "")
						End If

					End If

				End If

				.Close()

			End With

			Rst = Nothing

		Catch ex As Exception
			' The exception is reported but not rethrown, so the caller continues as if the
			' withholding step had finished.
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name,
					  Me.Name,
					  Nothing)
		End Try
	End Sub

#End Region

#Region "Txt e Cmb TipoDoc"
	Private Sub txt_TipoDoc_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TipoDoc.GotFocus
		ComFocus(Me, txt_TipoDoc, "Código da Operação - Tipo de Documento.", 1)
	End Sub

	Private Sub txt_TipoDoc_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_TipoDoc.LostFocus
		SemFocus(Me, txt_TipoDoc, 1)
	End Sub

	Private Sub txt_TipoDoc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_TipoDoc.KeyDown
		Try
			' The search key set in Cd_Campo_Pesq opens the same lookup as the button.
			If e.KeyCode = Cd_Campo_Pesq Then
				btn_TipoDoc_Click(sender, e)
			End If
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name,
						 Me.Name,
						 Nothing)
		End Try
	End Sub

	Private Sub txt_TipoDoc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_TipoDoc.KeyPress
		' Each keystroke is replaced by the character Numeros returns for its code.
		e.KeyChar = (Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar))))
	End Sub

	''' <summary>
	''' Non-numeric text is cleared without error and focus may leave. A value equal to
	''' txt_DescCampo skips the lookup and keeps the current label. Any other value is looked up
	''' among active document types of the current company, and an unknown code cancels validation.
	''' </summary>
	Private Sub txt_TipoDoc_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_TipoDoc.Validating
		Try
			' Verifica se o texto é numerico

			If IsNumeric(txt_TipoDoc.Text) = False Then
				txt_TipoDoc.Text = ""
				lbl_TipoDoc.Text = ""
				Provider_Erro(frm_Principal.ErrorProvider,
					txt_TipoDoc,
					"",
					ErrorIconAlignment.MiddleLeft)
				Exit Sub
			End If

			' Se igual a variavel de tela,sai fora
			If txt_TipoDoc.Text = txt_DescCampo Then
				Exit Sub
			End If

			' Foi Alterado o Conteudo
			If IsNumeric(txt_TipoDoc.Text) = True Then

				frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Documento."
				Application.DoEvents()

				Dim rst As Recordset = New Recordset
				Dim sql As String = ""
				Dim Where As String = ""


				' The code is placed straight into the WHERE text; only the IsNumeric check above
				' stands before it.
				Where = "CD_TIPODOCUMENTO = " & txt_TipoDoc.Text & " AND " &
				"CD_EMPRESA = " & Codigo_Empresa & " AND " &
				"X_ATIVO = 1"


				With rst

					.ActiveConnection = ConexaoBd.CnBanco
					.CursorLocation = CursorLocationEnum.adUseClient

					sql = "SELECT CD_TIPODOCUMENTO, DS_TIPODOCUMENTO, CD_OPERACAO FROM DBO.SEL_TIPO_DOCUMENTOS WHERE " & Where

					Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, rst, sql)

					sql = String.Empty

					' Se nao achou o registro
					If .RecordCount = 0 Then
						Provider_Erro(frm_Principal.ErrorProvider,
							txt_TipoDoc,
							"Nenhum Registro com este Código",
							ErrorIconAlignment.MiddleLeft)
						' Cancelling keeps focus in the field until a valid code is typed or the
						' text is made non-numeric.
						e.Cancel = True
					Else
						' The label shows the description of the first matching row.
						lbl_TipoDoc.Text = .Fields("DS_TIPODOCUMENTO").Value
						Provider_Erro(frm_Principal.ErrorProvider,
							txt_TipoDoc,
							"",
							ErrorIconAlignment.MiddleLeft)
					End If

					.Close()

				End With

				rst = Nothing

			Else

				lbl_TipoDoc.Text = ""
				Provider_Erro(frm_Principal.ErrorProvider,
							txt_TipoDoc,
							"",
							ErrorIconAlignment.MiddleLeft)

			End If

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name,
					 Me.Name,
					 Nothing)
		End Try
	End Sub

	Private Sub btn_TipoDoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_TipoDoc.Click
		Try
			' frm_Nome is set before the search window opens, so it names this form while the
			' search is open.
			frm_Nome = Me.Name

			Centra_Pesquisa(frm_PesqTipo_Documentos, "frm_Tipo_Documentos", False, False)
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name,
					 Me.Name,
					 Nothing)
		End Try

	End Sub
#End Region

#Region "Cmb"

	Private Sub cmb_Nome_Arquivos_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Nome_Arquivos.SelectedValueChanged
		' Selecting a file moves focus to the next control, as if the user had pressed TAB.
		System.Windows.Forms.SendKeys.Send("{TAB}")
	End Sub

#End Region

#Region "Txt Doc Inicial"
	Private Sub txt_Doc_Inicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Doc_Inicial.GotFocus
		ComFocus(Me, txt_Doc_Inicial, "Número do Documento Inicial.", 0)
	End Sub

	Private Sub txt_Doc_Inicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Doc_Inicial.KeyPress
		' Document numbers use Numerosp, not the Numeros filter used by the type code.
		e.KeyChar = (Convert.ToChar(Numerosp(Convert.ToInt32(e.KeyChar))))
	End Sub

	Private Sub txt_Doc_Inicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Doc_Inicial.LostFocus
		SemFocus(Me, txt_Doc_Inicial, 1)
	End Sub

	Private Sub txt_Doc_Inicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Doc_Inicial.Validating
		Try
			' Leaving the initial number copies it into the final one, so the range defaults to a
			' single document; edit the final field afterwards to widen it. Errors on both fields
			' are cleared together.
			txt_Doc_Final.Text = txt_Doc_Inicial.Text
			Provider_Erro(frm_Principal.ErrorProvider, txt_Doc_Inicial, "", ErrorIconAlignment.MiddleLeft)
			Provider_Erro(frm_Principal.ErrorProvider, txt_Doc_Final, "", ErrorIconAlignment.MiddleLeft)
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name,
					 Me.Name,
					 Nothing)
		End Try
	End Sub

	Private Sub txt_Doc_Final_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Doc_Final.GotFocus
		Try
			' ComFocus here is guarded by Try, unlike the initial-number focus handlers.
			ComFocus(Me, txt_Doc_Final, "Número do Documento Final.", 0)
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name,
					 Me.Name,
					 Nothing)
		End Try
	End Sub

	Private Sub txt_Doc_Final_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Doc_Final.KeyPress
		e.KeyChar = (Convert.ToChar(Numerosp(Convert.ToInt32(e.KeyChar))))
	End Sub

	Private Sub txt_Doc_Final_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Doc_Final.LostFocus
		Try
			SemFocus(Me, txt_Doc_Final, 1)
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name,
					 Me.Name,
					 Nothing)
		End Try
	End Sub

#End Region

#Region "Controles do Designer"

#End Region

End Class
