' Drives the cost apportionment screen: it filters purchase entry notes and issued notes into the
' temporary table DBO.TMP_RATEIO_FRETE, which the notes grid is reloaded from, while chosen notes
' live in DBO.TMP_RATEIO_FRETE_SELECIONADAS. On load the form checks permissions, aligns grid
' headers, empties both temporary tables, normalizes its numeric fields and creates the two
' repositories. The company, branch and entity boxes filter keystrokes and open lookup forms on a
' shortcut key. Company and branch codes are also confirmed against the database before focus may
' leave the box. A search shortcut on the notes tab runs Gera_Notas, whose filter uses the code
' boxes only when they hold numbers.
Imports System.Math

Imports Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas
Imports Mivorio.Empresarial.Entities.Faturamentos.OutrasNotas
Imports Mivorio.Empresarial.Repositorio.Contabilidade
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Rateio_Custos
	Inherits System.Windows.Forms.Form

#Region "Rotinas"

	''' <summary>
	''' Rebuilds TMP_RATEIO_FRETE from the filter fields and refreshes the grid; while any field has
	''' an error icon it returns early and touches no table.
	''' </summary>
	Public Sub Gera_Notas()

		Try

			frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gerando Filtros."
			System.Windows.Forms.Application.DoEvents()

			' A zero or negative amount gets an error icon here, so the Verifica_ErrorProvider
			' check below stops the run just as a failed lookup field would.
			If txt_VlRatear.Text <= 0 Then
				Provider_Erro(frm_Principal.ErrorProvider, txt_VlRatear, "Valor a Ratear deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
			End If

			' Running this check before any DELETE means a rejected run leaves both temporary
			' tables and both grids as they were.
			If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
				MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
				Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
				Exit Sub
			End If

			' Base filter: only notes with an entry code and a positive total. Each clause below
			' is appended with AND, so both source views must expose every column named in the
			' filter.
			Dim strCondicao As String = "(CD_ENTRADA > 0) AND (VL_TOTAL > 0)"

			' When a user code is set, the text returned by Funcoes is appended right after the
			' last parenthesis, so it has to be empty or begin with its own connector.
			If Codigo_Usuario <> 0 Then
				strCondicao = strCondicao & Funcoes.ValidarConfiguracaoUsuarioComprasVisualizacaoLancamentosOutrosUsuarios()
			End If

			' The date range is added only when the final date parses; both dates are written as
			' yyyy-MM-dd for CONVERT style 102.
			If IsDate(txt_DtFinal.Text) Then
				strCondicao = strCondicao & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
			End If

			' The number range depends on the final box being filled; Val reads leading digits, so
			' a blank initial box gives 0, e.g. initial blank and final 50 yields BETWEEN 0 AND
			' 50.
			If Trim(txt_NrDocumento_Final.Text) <> "" Then
				strCondicao = strCondicao & " AND (NR_DOCUMENTO BETWEEN " & CLng(Val(txt_NrDocumento_Inicial.Text)) & " AND " & CLng(Val(txt_NrDocumento_Final.Text)) & ")"
			End If

			' Company, branch and entity clauses are added only for numeric text, the same case
			' their Validating handlers look up; a blank box widens the search.
			If IsNumeric(txt_Empresa.Text) Then
				strCondicao = strCondicao & " AND (CD_EMPRESA =" & txt_Empresa.Text & ")"
			End If

			If IsNumeric(txt_Filial.Text) Then
				strCondicao = strCondicao & " AND (CD_FILIAL =" & txt_Filial.Text & ")"
			End If

			If IsNumeric(txt_Entidade.Text) Then
				strCondicao = strCondicao & " AND (CD_ENTIDADE =" & txt_Entidade.Text & ")"
			End If

			' The user chooses whether previously selected notes survive; answering No keeps
			' TMP_RATEIO_FRETE_SELECIONADAS and its grid intact while the candidate list below is
			' still rebuilt.
			If dgv_Notas_Selecionadas.RowCount > 0 Then
				If MsgBox("Limpar Notas Fiscais Selecionadas?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
					frm_Principal.st_Status.Text = "Aguarde... Limpando Notas Fiscais Selecionadas."
					System.Windows.Forms.Application.DoEvents()
					CnBanco.Execute("DELETE FROM DBO.TMP_RATEIO_FRETE_SELECIONADAS")
					Carrega_Grid_Notas_Selecionadas()
				End If
			End If

			frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
			System.Windows.Forms.Application.DoEvents()
			' The candidate table is emptied on every run so the two inserts below don't pile onto
			' rows from earlier searches.
			CnBanco.Execute("DELETE FROM DBO.TMP_RATEIO_FRETE")

			frm_Principal.st_Status.Text = "Aguarde... Gerando Notas a Ratear."
			System.Windows.Forms.Application.DoEvents()
			' Entry notes and issued notes are loaded by two inserts sharing one filter, so the
			' candidate table holds rows from both views; each column list must stay in the same
			' order on both sides.
			CnBanco.Execute("INSERT INTO DBO.TMP_RATEIO_FRETE (CD_ENTRADA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_TRANSPORTADOR, DS_ENTIDADE, DS_TRANSPORTADOR, DT_EMISSAO, NR_DOCUMENTO, NR_ITENS, VL_TOTAL, DS_ORIGEM)SELECT                            CD_ENTRADA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_TRANSPORTADOR, DS_ENTIDADE, DS_TRANSPORTADOR, DT_EMISSAO, NR_DOCUMENTO, NR_ITENS, VL_TOTAL, DS_ORIGEM FROM DBO.SEL_GERA_RATEIO_FRETE_COMPRAS_NOTAFISCAL_ENTRADA WHERE " & strCondicao)
			CnBanco.Execute("INSERT INTO DBO.TMP_RATEIO_FRETE (CD_ENTRADA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_TRANSPORTADOR, DS_ENTIDADE, DS_TRANSPORTADOR, DT_EMISSAO, NR_DOCUMENTO, NR_ITENS, VL_TOTAL, DS_ORIGEM)SELECT                            CD_ENTRADA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_TRANSPORTADOR, DS_ENTIDADE, DS_TRANSPORTADOR, DT_EMISSAO, NR_DOCUMENTO, NR_ITENS, VL_TOTAL, DS_ORIGEM FROM DBO.SEL_GERA_RATEIO_FRETE_NOTAS_EMITIDAS WHERE " & strCondicao)

			' Reloaded only after both inserts so the grid shows rows from both sources.
			Carrega_Grid_Notas()

			' The selection counters go back to zero because the candidate set has just been
			' replaced.
			lbl_NrQuantidade.Text = "0,00"
			lbl_NrDocumentos.Text = "0,00"

			frm_Principal.st_Status.Text = "Pronto."

		Catch ex As Exception
			' Any failure, including amount text that can't be compared with zero, is passed to
			' Trata_Erros with the method name.
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub
	''' <summary>
	''' Header alignment is set by column index, skipping index 6 in both grids, so these indices
	''' must match the designer's column order.
	''' </summary>
	Private Sub Alinha_Header()

		Try

			dgv_Notas.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			dgv_Notas.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			dgv_Notas.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			dgv_Notas.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			dgv_Notas.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			dgv_Notas.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			dgv_Notas.Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
			dgv_Notas.Columns(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			' Turning off auto-generation keeps later data binding to the designer's columns
			' instead of adding new ones.
			dgv_Notas.AutoGenerateColumns = False

			dgv_Notas_Selecionadas.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			dgv_Notas_Selecionadas.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			dgv_Notas_Selecionadas.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			dgv_Notas_Selecionadas.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			dgv_Notas_Selecionadas.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			dgv_Notas_Selecionadas.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			dgv_Notas_Selecionadas.Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
			dgv_Notas_Selecionadas.Columns(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			dgv_Notas_Selecionadas.Columns(9).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
			dgv_Notas_Selecionadas.AutoGenerateColumns = False

			' Runs from the Load handler, so both tables are emptied without asking, unlike the
			' prompt Gera_Notas shows for the selected notes.
			frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
			System.Windows.Forms.Application.DoEvents()
			CnBanco.Execute("DELETE FROM DBO.TMP_RATEIO_FRETE")
			CnBanco.Execute("DELETE FROM DBO.TMP_RATEIO_FRETE_SELECIONADAS")

			frm_Principal.st_Status.Text = "Pronto."

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub

	''' <summary>
	''' Non-numeric text becomes 0 first, so the formatting calls that follow always receive text
	''' they can convert.
	''' </summary>
	Private Sub Formata_Campos()

		Try

			frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
			System.Windows.Forms.Application.DoEvents()

			If IsNumeric(txt_VlRatear.Text) = False Then txt_VlRatear.Text = 0
			If IsNumeric(lbl_NrQuantidade.Text) = False Then lbl_NrQuantidade.Text = 0
			If IsNumeric(lbl_VlTotal_Selecionado.Text) = False Then lbl_VlTotal_Selecionado.Text = 0

			' Any amount at or below zero is replaced by the conversion of 0, a positive one by
			' its own conversion, e.g. -5 becomes the conversion of 0 and 12 that of 12, both with
			' numeroCasasDecimais decimals.
			txt_VlRatear.Text = IIf(ToDecimal(txt_VlRatear.Text, 0) <= 0, ConverterValorCasasDecimais(numeroCasasDecimais, 0), ConverterValorCasasDecimais(numeroCasasDecimais, txt_VlRatear.Text))

			' "Standard" writes the already numeric text with thousand separators and two
			' decimals.
			lbl_NrQuantidade.Text = Format(lbl_NrQuantidade.Text, "Standard")
			lbl_VlTotal_Selecionado.Text = Format(lbl_VlTotal_Selecionado.Text, "Standard")

			frm_Principal.st_Status.Text = "Pronto."

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub

#End Region

#Region "frm_Compras_Distribuicao_Frete"

	''' <summary>
	''' Form-level shortcuts for search, table information and closing, each acting only when Shift
	''' is not held.
	''' </summary>
	Private Sub frm_Compras_Distribuicao_Frete_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

		Try

			If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
				e.Handled = False

				' The search key is routed by the selected tab's caption, so changing that tab
				' text stops the keyboard from reaching Gera_Notas.
				Select Case tab_Notas.SelectedTab.Text
					Case "Relação de Notas Fiscais"
						Gera_Notas()
				End Select

			End If

			If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
				e.Handled = False
				' The information shortcut points at TBL_HISTORICOS_RATEIO_CUSTOS, not at the
				' temporary tables this form fills.
				Informacao_Tabelas(Me, "TBL_HISTORICOS_RATEIO_CUSTOS", "")
				Exit Sub
			End If

			If e.KeyCode = Cd_Sair And e.Shift = 0 Then
				e.Handled = False
				Me.Close()
				Exit Sub
			End If

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub
	Private Sub frm_Compras_Distribuicao_Frete_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

		Try

			Enter_Tab(Me, e)

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub
	''' <summary>
	''' Alinha_Header runs before Carrega_Configuracoes_Formulario and Formata_Campos. The
	''' repositories are created last, so an exception in any earlier step goes to Trata_Erros and
	''' leaves them unset.
	''' </summary>
	Private Sub frm_Compras_Distribuicao_Frete_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

		Try

			Linha_Atual = 999

			Get_Permissao_Usuario(TbPermissoes, Me)

			Dicas_BarraMenu(Me, nav_Bar)

			Alinha_Header()
			Carrega_Imagens()

			Carrega_Configuracoes_Formulario(Me)

			Formata_Campos()
			_outrasNotasRepositorio = New OutrasNotasRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
			_contabilidadeRepositorio = New ContabilidadeRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub

#End Region

#Region "Empresa"

	Private Sub txt_Empresa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.GotFocus

		Try

			' Focus enter and leave go through ComFocus and SemFocus with the same mode value 1;
			' ComFocus also receives the hint text.
			ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub
	Private Sub txt_Empresa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.LostFocus

		Try

			SemFocus(Me, txt_Empresa, 1)

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub
	Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress

		' Each typed character is swapped for the one whose code NumerosP returns, so that
		' function alone decides what reaches the box.
		e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))

	End Sub
	Private Sub txt_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown

		Try

			' The lookup key opens the company search by calling the button handler directly,
			' passing the KeyEventArgs as its EventArgs.
			If e.KeyCode = Cd_Campo_Pesq Then btn_Empresa_Click(sender, e)

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub
	''' <summary>
	''' Holds focus until a numeric code matches a company. Non-numeric or empty text clears the
	''' name and error icon and is accepted, which Gera_Notas reads as no company filter.
	''' </summary>
	Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating

		Try

			' Text equal to txt_DescCampo is neither looked up nor cleared.
			If txt_Empresa.Text = txt_DescCampo Then Exit Sub

			If IsNumeric(txt_Empresa.Text) = True Then

				frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
				System.Windows.Forms.Application.DoEvents()

				Dim rec_Consulta__ As New ADODB.Recordset
				Dim strSelect__ As String

				With rec_Consulta__
					.ActiveConnection = CnBanco
					' A client-side cursor makes RecordCount exact, which the zero-row test below
					' relies on.
					.CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

					strSelect__ = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & txt_Empresa.Text

					Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rec_Consulta__, strSelect__)
					strSelect__ = ""

					' Setting e.Cancel keeps focus here, and the error icon also makes Gera_Notas
					' refuse to run.
					If .RecordCount = 0 Then
						Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
						e.Cancel = True
					Else
						lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
						Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
					End If

					.Close()
					rec_Consulta__ = Nothing
				End With

			Else
				lbl_Empresa.Text = ""
				Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
			End If

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub
	''' <summary>
	''' Stores this form's name in frm_Nome before Centra_Pesquisa shows frm_PesqEmpresa; it has no
	''' Handles clause and is reached here through the KeyDown shortcut.
	''' </summary>
	Private Sub btn_Empresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

		Try

			frm_Nome = Me.Name
			Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub

#End Region

#Region "Filial"

	Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus

		Try

			' Same focus handling as the company box, with the branch hint text.
			ComFocus(Me, txt_Filial, "Código da Filial.", 1)

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub
	Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus

		Try

			SemFocus(Me, txt_Filial, 1)

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub
	Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress

		e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))

	End Sub
	Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown

		Try

			If e.KeyCode = Cd_Campo_Pesq Then btn_Filial_Click(sender, e)

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub
	''' <summary>
	''' Mirrors the company check, but the branch is checked only when leaving this box, against
	''' whatever company is typed at that moment.
	''' </summary>
	Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating

		Try

			If txt_Filial.Text = txt_DescCampo Then Exit Sub

			If IsNumeric(txt_Filial.Text) = True Then

				frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
				System.Windows.Forms.Application.DoEvents()

				Dim rec_Consulta__ As New ADODB.Recordset
				Dim strSelect__ As String

				With rec_Consulta__
					.ActiveConnection = CnBanco
					.CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

					' The branch is looked up under the company typed in txt_Empresa, or under
					' Codigo_Empresa when none is typed.
					strSelect__ = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & If(IsNumeric(txt_Empresa.Text), txt_Empresa.Text, CStr(Codigo_Empresa))
					Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rec_Consulta__, strSelect__)
					strSelect__ = ""

					' A branch missing for that company gets an error icon and cancel, blocking
					' Gera_Notas like a bad company code.
					If .RecordCount = 0 Then
						Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
						e.Cancel = True
					Else
						lbl_Filial.Text = .Fields("DS_FILIAL").Value
						Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
					End If

					.Close()
					rec_Consulta__ = Nothing
				End With

			Else
				lbl_Filial.Text = ""
				Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
			End If

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub
	Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

		Try

			' Same pattern as btn_Empresa_Click, opening frm_PesqFilial instead.
			frm_Nome = Me.Name
			Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub

#End Region

#Region "Entidade"

	Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus

		Try

			' The entity box shares the focus, keystroke and lookup-key handling of the company
			' and branch boxes.
			ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub
	Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus

		Try

			SemFocus(Me, txt_Entidade, 1)

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub
	Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress

		' Same NumerosP filtering as the other code boxes; Gera_Notas adds the entity clause
		' whenever this text is numeric.
		e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))

	End Sub
	Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown

		Try

			' The lookup key opens the entity search through btn_Entidade_Click, as the other code
			' boxes do with their buttons.
			If e.KeyCode = Cd_Campo_Pesq Then btn_Entidade_Click(sender, e)

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try

	End Sub
#End Region

End Class
