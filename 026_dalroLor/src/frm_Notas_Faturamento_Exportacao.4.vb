' Shows and edits the export data for the invoice open in frm_Notas_Faturamento, with a grid of
' its items read from SEL_NOTAS_FATURAMENTO_EXPORTACAO. Load checks permissions, attaches
' recordsets to the shared CnBanco connection and calls Novo(0). Shown then either calls Localizar
' at once or fills the header and loads the grid. Toolbar buttons only send their configured
' keystroke, so the form's KeyDown handler is the single place where Novo, Gravar, Relatorio,
' Alterar, Excluir and Cancelar are dispatched. Codigo_Pesquisado and Linha_Atual carry the chosen
' item between the grid, Localizar and the grid reload.
Imports System.ComponentModel

Partial Public Class frm_Notas_Faturamento_Exportacao
	Inherits System.Windows.Forms.Form

#Region "Variaveis Formulário"

#End Region

#Region "Rotinas Específicas do Formulário"

	''' <summary>
	''' Copies the lançamento code, client and user from the open frm_Notas_Faturamento form. Shown
	''' calls it before Carrega_Grid_Itens because the grid query reads ed_Lancamento.
	''' </summary>
	Private Sub Carrega_Dados_Cabecalho()
		Try
			st_Status.Text = "Aguarde... Carregando dados Padrão."
			' DoEvents lets the status text repaint before the work starts.
			Application.DoEvents()

			ed_Lancamento.Text = dalroLor.frm_Notas_Faturamento.lbl_Cod.Text
			lbl_Cliente.Text = dalroLor.frm_Notas_Faturamento.lbl_Cliente.Text

			' A parseable emission date is rewritten as dd/MM/yyyy; any other text falls back to
			' the server date from Busca_DataHora_Servidor(1).
			If IsDate(dalroLor.frm_Notas_Faturamento.txt_DtEmissao.Text) Then
				ed_DtEmissao.Text = Format(CDate(dalroLor.frm_Notas_Faturamento.txt_DtEmissao.Text), "dd/MM/yyyy")
			Else
				ed_DtEmissao.Text = Busca_DataHora_Servidor(1)
			End If

			ed_Usuario.Text = dalroLor.frm_Notas_Faturamento.lbl_Usuario.Text

			st_Status.Text = "Pronto."
		Catch ex As Exception
			Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Puts the four value fields into display format, and txt_Pais_KeyDown calls it when Enter is
	''' pressed there.
	''' </summary>
	Private Sub Formata_Campos()
		Try
			st_Status.Text = "Aguarde... Formatando Campos."
			Application.DoEvents()

			st_Status.Text = "Pronto."

			' Blank fields become 0 first because CDbl("") throws, and the Catch would then skip
			' every field still left to format.
			If Trim(txt_VlCotacaoDia.Text) = "" Then
				txt_VlCotacaoDia.Text = 0
			End If

			If Trim(txt_VlFrete_NF.Text) = "" Then
				txt_VlFrete_NF.Text = 0
			End If

			If Trim(txt_VlMercadorias.Text) = "" Then
				txt_VlMercadorias.Text = 0
			End If

			If Trim(txt_VlSeguro.Text) = "" Then
				txt_VlSeguro.Text = 0
			End If
			' The exchange rate keeps four decimals (5.1 becomes 5.1000), while freight, goods and
			' insurance keep two with group separators (1234.5 becomes 1,234.50, using the current
			' culture's separators).
			txt_VlCotacaoDia.Text = Format(CDbl(txt_VlCotacaoDia.Text), "#,####0.0000")
			txt_VlFrete_NF.Text = Format(CDbl(txt_VlFrete_NF.Text), "#,##0.00")
			txt_VlMercadorias.Text = Format(CDbl(txt_VlMercadorias.Text), "#,##0.00")
			txt_VlSeguro.Text = Format(CDbl(txt_VlSeguro.Text), "#,##0.00")
		Catch ex As Exception
			Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Rebinds dgv_Detalhamento to the items of the current lançamento, ordered by CD_ITEM.
	''' </summary>
	Private Sub Carrega_Grid_Itens()
		Try
			Dim _DataSet As New DataSet
			Dim _BindingSource As New BindingSource
			Dim _Sql As String

			' CLng(Val(...)) turns the code text into a number before it enters the SQL: Val stops
			' at the first non-numeric character, so "12AB" gives 12 and empty text gives 0.
			_Sql = "SELECT * FROM " +
					"DBO.SEL_NOTAS_FATURAMENTO_EXPORTACAO " +
					"WHERE (CD_LANCAMENTO = " + CLng(Val(ed_Lancamento.Text)).ToString() + ") " +
					"ORDER BY CD_ITEM"

			st_Status.Text = "Aguarde... Pesquisando Itens."
			Application.DoEvents()

			Loading_Inicia(False)

			' Set_Data_Pesquisa fills a DataSet table under the view's name, and the BindingSource
			' is pointed at that same table name.
			Set_Data_Pesquisa(_Sql, _DataSet, "SEL_NOTAS_FATURAMENTO_EXPORTACAO", 0)
			_BindingSource.DataSource = _DataSet
			_BindingSource.DataMember = _DataSet.Tables("SEL_NOTAS_FATURAMENTO_EXPORTACAO").TableName
			dgv_Detalhamento.DataSource = _BindingSource

			If dgv_Detalhamento.RowCount = 0 Then
				st_Status.Text = "Nenhum Registro Localizado."
			Else
				' The grid selects row 0 by default, so it is cleared before the remembered row is
				' selected. Linha_Atual must be below RowCount; otherwise Rows() throws, the Catch
				' reports it and Loading_Fim is not reached.
				If Linha_Atual > 0 Then
					dgv_Detalhamento.Rows(0).Selected = False
					dgv_Detalhamento.Rows(Linha_Atual).Selected = True
				End If
			End If

			Loading_Fim(False)
			Dim _Mensagem As String = ""
			st_Status.Text = "Pronto."
		Catch ex As Exception
			Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Renumbers CD_ITEM for the current lançamento to 1..n, keeping the current order, so codes 2,
	''' 5, 9 become 1, 2, 3.
	''' </summary>
	Private Sub Atualiza_Item()
		Try
			Dim _SQL As String
			Dim Tb_Select As New ADODB.Recordset
			With Tb_Select
				.ActiveConnection = CnBanco
				' CursorLocation 3 is ADO's client-side cursor, which provides RecordCount and a
				' snapshot that the UPDATEs below do not change.
				.CursorLocation = 3

				_SQL = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_EXPORTACAO " +
						"WHERE (CD_LANCAMENTO = " + CLng(Val(ed_Lancamento.Text)).ToString() + ") ORDER BY CD_ITEM"
				Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Select, _SQL)

				_SQL = ""

				If .RecordCount > 0 Then
					Dim _SequenciaItem As Integer = 1

					.MoveFirst()

					While .EOF = False
						' Each row is matched by its old CD_ITEM. With distinct positive codes
						' sorted ascending, the k-th code is at least k, and rows already
						' renumbered hold only 1..k-1, so no UPDATE hits a row that was already
						' renumbered.
						CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_EXPORTACAO " +
										"SET CD_ITEM = " + _SequenciaItem.ToString() + " " +
										"WHERE (CD_LANCAMENTO = " + CLng(Val(ed_Lancamento.Text)).ToString() + ") AND " +
										"(CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

						_SequenciaItem = _SequenciaItem + 1
						.MoveNext()
					End While
				End If
				.Close()
				Tb_Select = Nothing
			End With
		Catch ex As Exception
			Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Sets AutoGenerateColumns to False before Carrega_Grid_Itens binds data, so only the grid's
	''' predefined columns are shown. Column 0's header is centred.
	''' </summary>
	Private Sub Alinha_Header()
		Try
			dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

			dgv_Detalhamento.AutoGenerateColumns = False
		Catch ex As Exception
			Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

#End Region

#Region "Rotinas Padrões do Formulário"

	''' <summary>
	''' Recordsets are closed only when State = 1 (adStateOpen), because Close on a recordset that
	''' is not open raises an ADO error. Libera_Form runs after that.
	''' </summary>
	Private Sub frm_Notas_Faturamento_Exportacao_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		Try
			If TbSolicitacaoItens.State = 1 Then TbSolicitacaoItens.Close()
			TbSolicitacaoItens = Nothing

			If TbSolicitacao_Total.State = 1 Then TbSolicitacao_Total.Close()
			TbSolicitacao_Total = Nothing

			If TbPermissoes.State = 1 Then TbPermissoes.Close()
			TbPermissoes = Nothing

			Libera_Form(Me)
		Catch ex As Exception
			Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Select Case True tests each Case as a boolean and runs only the first one that is true. Each
	''' key counts only without Shift. Handled stays False, so the key still reaches other handlers.
	''' </summary>
	Private Sub frm_Notas_Faturamento_Exportacao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Try
			Select Case True
				Case e.KeyCode = Cd_Novo And e.Shift = False
					e.Handled = False

					' For Novo and Cancelar, focus moves to txt_DtDeclaracao, when it is enabled,
					' before the action runs.
					If txt_DtDeclaracao.Enabled = True Then
						txt_DtDeclaracao.Focus()
					End If

					Novo(0)
					Exit Sub
				Case e.KeyCode = Cd_Salvar And e.Shift = False
					e.Handled = False

					Gravar(0)
					Exit Sub
				Case e.KeyCode = Cd_Imprimir And e.Shift = False
					e.Handled = False

					Relatorio()
					Exit Sub
				Case e.KeyCode = Cd_Editar And e.Shift = False
					e.Handled = False

					Alterar()
					Exit Sub
				Case e.KeyCode = Cd_Excluir And e.Shift = False
					e.Handled = False

					Excluir()
					Exit Sub
				Case e.KeyCode = Cd_Cancelar And e.Shift = False
					e.Handled = False

					If txt_DtDeclaracao.Enabled = True Then
						txt_DtDeclaracao.Focus()
					End If

					Cancelar()
					Exit Sub
				Case e.KeyCode = Cd_InfoTab And e.Shift = False
					e.Handled = False

					' Shows table information for both the base table and its SEL view.
					Informacao_Tabelas(Me, "TBL_NOTAS_FATURAMENTO_EXPORTACAO", "SEL_NOTAS_FATURAMENTO_EXPORTACAO")
					Exit Sub
				Case e.KeyCode = Cd_Sair And e.Shift = False
					e.Handled = False

					Me.Close()
					Exit Sub
			End Select
		Catch ex As Exception
			Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub frm_Notas_Faturamento_Exportacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
		Try
			Enter_Tab(Me, e)
		Catch ex As Exception
			Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' When the caller marked frm_Nome as CHAMOU_CADASTRO with a positive Codigo_Pesquisado, only
	''' Localizar runs. Header load, grid load and maximising are then skipped.
	''' </summary>
	Private Sub frm_Notas_Faturamento_Exportacao_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
		Try
			Select Case frm_Nome
				Case "CHAMOU_CADASTRO"
					If Codigo_Pesquisado > 0 Then
						Localizar()
						Exit Sub
					End If
			End Select

			Alinha_Header()
			Carrega_Dados_Cabecalho()
			Carrega_Grid_Itens()

			Me.WindowState = FormWindowState.Maximized
		Catch ex As Exception
			Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' TbPermissoes is filled first because FormClosing later reads its X_Alterar field. Novo(0)
	''' runs here, before Shown fills the header and grid.
	''' </summary>
	Private Sub frm_Notas_Faturamento_Exportacao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Try
			Get_Permissao_Usuario(TbPermissoes, Me)
			Dicas_BarraMenu(Me, bar_Menu)
			Carrega_Imagens()
			Carrega_Configuracoes_Formulario(Me)
			Cria_TxtFoco(Me)

			' Both recordsets use client-side cursors (3) on the shared CnBanco connection.
			' FormClosed closes them.
			TbSolicitacaoItens.ActiveConnection = CnBanco
			TbSolicitacaoItens.CursorLocation = 3

			TbSolicitacao_Total.ActiveConnection = CnBanco
			TbSolicitacao_Total.CursorLocation = 3

			Novo(0)
		Catch ex As Exception
			Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Only users whose X_Alterar permission is True are asked. A disabled Editar button is taken
	''' to mean a record is being edited. Cancel keeps the form open, Yes calls Gravar(0), and No
	''' clears the error provider and disposes the form when the MDI parent is closing.
	''' </summary>
	Private Sub frm_Notas_Faturamento_Exportacao_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Try
			If TbPermissoes.Fields("X_Alterar").Value = True Then
				If btn_Editar.Enabled = False Then
					Select Case MsgBox(Me.Text + " não salvo." + Chr(13) + "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
						Case MsgBoxResult.Cancel
							e.Cancel = True
							Exit Sub
						Case MsgBoxResult.Yes
							Gravar(0)
						Case MsgBoxResult.No
							frm_Principal.ErrorProvider.Clear()
							If e.CloseReason = CloseReason.MdiFormClosing Then
								Me.Dispose()
							End If
					End Select
				End If
				' This reassigns e.Cancel after any answer except Cancel, so the close is still
				' blocked when Verifica_ErrorProvider reports errors, even after Yes.
				e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
			End If
		Catch ex As Exception
			Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

#End Region

#Region "Botões da Barra de Tarefas"

	''' <summary>
	''' Every toolbar button sends the key that Busca_Descricao_Tecla names for its action, wrapped
	''' in braces in SendKeys syntax, for example "{F2}", so the form's KeyDown handler carries out
	''' the action.
	''' </summary>
	Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
		Try
			SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")
		Catch ex As Exception
			Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
		Try
			SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Editar) + "}")
		Catch ex As Exception
			Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
		Try
			SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Excluir) + "}")
		Catch ex As Exception
			Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
		Try
			SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Imprimir) + "}")
		Catch ex As Exception
			Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
		Try
			SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Salvar) + "}")
		Catch ex As Exception
			Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
		Try
			SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}")
		Catch ex As Exception
			Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' KeyDown has no Case for Cd_Ajuda, so this keystroke triggers nothing in this form's own
	''' handler.
	''' </summary>
	Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
		Try
			SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")
		Catch ex As Exception
			Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
		Try
			SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")
		Catch ex As Exception
			Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
		Try
			SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")
		Catch ex As Exception
			Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

#End Region

#Region "Chaves Estrangeiras"

#End Region

#Region "Campos de Edição"

	''' <summary>
	''' ComFocus receives the hint text shown while the field has focus, and SemFocus is its
	''' counterpart when focus leaves.
	''' </summary>
	Private Sub txt_NrDeclaracao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDeclaracao.GotFocus
		ComFocus(Me, txt_NrDeclaracao, "Número da Declaração.", 0)
	End Sub

	Private Sub txt_NrDeclaracao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDeclaracao.LostFocus
		SemFocus(Me, txt_NrDeclaracao, 1)
	End Sub

	Private Sub txt_NrDeclaracao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDeclaracao.KeyPress
		' Letras filters each typed character, and its returned character replaces the key that
		' was pressed.
		e.KeyChar = Letras(e.KeyChar, False)
	End Sub

	Private Sub txt_NrRegistro_Exportacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrRegistro_Exportacao.GotFocus
		ComFocus(Me, txt_NrRegistro_Exportacao, "Número Registro de Exportação.", 0)
	End Sub

	Private Sub txt_NrRegistro_Exportacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrRegistro_Exportacao.LostFocus
		SemFocus(Me, txt_NrRegistro_Exportacao, 1)
	End Sub

	Private Sub txt_NrRegistro_Exportacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrRegistro_Exportacao.KeyPress
		' Numeros works on the character code; its result is turned back into a Char and replaces
		' the typed key.
		e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub

	Private Sub txt_NrConhecimento_Embarque_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrConhecimento_Embarque.GotFocus
		ComFocus(Me, txt_NrConhecimento_Embarque, "Número Conhecimento de Embarque.", 0)
	End Sub

	Private Sub txt_NrConhecimento_Embarque_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrConhecimento_Embarque.LostFocus
		SemFocus(Me, txt_NrConhecimento_Embarque, 1)
	End Sub

	Private Sub txt_NrConhecimento_Embarque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrConhecimento_Embarque.KeyPress
		e.KeyChar = Letras(e.KeyChar, False)
	End Sub

	Private Sub txt_Pais_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pais.GotFocus
		ComFocus(Me, txt_Pais, "Código do País (SISCOMEX).", 0)
	End Sub

	Private Sub txt_Pais_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Pais.LostFocus
		SemFocus(Me, txt_Pais, 1)
	End Sub

	Private Sub txt_Pais_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Pais.KeyPress
		e.KeyChar = Letras(e.KeyChar, False)
	End Sub

	Private Sub txt_Pais_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Pais.KeyDown
		' Key code 13 is Enter, which reformats the value fields through Formata_Campos.
		If e.KeyCode = 13 Then
			Formata_Campos()
		End If
	End Sub

#End Region

#Region "Grid"

	''' <summary>
	''' Stores the item's CD_ITEM in Codigo_Pesquisado and its row index in Linha_Atual for
	''' Localizar. Carrega_Grid_Itens later uses Linha_Atual to reselect the same row.
	''' </summary>
	Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
		Try
			If dgv_Detalhamento.RowCount > 0 Then
				Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
				Linha_Atual = dgv_Detalhamento.CurrentRow.Index
				Localizar()
			End If
		Catch ex As Exception
			Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

#End Region

	Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
		' Opens the change-log search only when lbl_ID holds a number. frm_Nome is set to this
		' form's name first, the same global that Shown checks.
		If IsNumeric(lbl_ID.Text) Then
			frm_Nome = Me.Name
			Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
		End If
	End Sub

	Private Sub txt_DtAverbacao_Declaracao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtAverbacao_Declaracao.GotFocus
		Call ComFocus(Me, txt_DtAverbacao_Declaracao, "Data de Averbação da Declaração.", 0)
	End Sub

	Private Sub txt_DtAverbacao_Declaracao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtAverbacao_Declaracao.LostFocus
		Call SemFocus(Me, txt_DtAverbacao_Declaracao, 1)
	End Sub

	Private Sub txt_DtAverbacao_Declaracao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtAverbacao_Declaracao.KeyPress
		e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub

	''' <summary>
	''' Text equal to txt_DescCampo skips validation. Non-empty text must pass Format_Data, and on
	''' failure e.Cancel keeps focus in the field. Empty text does not cancel but flags the error
	''' provider, which FormClosing checks through Verifica_ErrorProvider.
	''' </summary>
	Private Sub txt_DtAverbacao_Declaracao_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtAverbacao_Declaracao.Validating
		Try
			If txt_DtAverbacao_Declaracao.Text = txt_DescCampo Then Exit Sub
			If Trim(txt_DtAverbacao_Declaracao.Text) <> "" Then
				If Not Format_Data(txt_DtAverbacao_Declaracao, txt_DtAverbacao_Declaracao.Text) Then
					e.Cancel = True
					Exit Sub
				End If
			Else
				Provider_Erro(frm_Principal.ErrorProvider, txt_DtAverbacao_Declaracao, "Data de Averbação é Obrigatório", ErrorIconAlignment.MiddleLeft)
			End If
		Catch ex As Exception
			Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	Private Sub txt_DtDeclaracao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtDeclaracao.GotFocus
		Call ComFocus(Me, txt_DtDeclaracao, "Data da Declaração.", 0)
	End Sub

	Private Sub txt_DtDeclaracao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtDeclaracao.LostFocus
		Call SemFocus(Me, txt_DtDeclaracao, 1)
	End Sub

	Private Sub txt_DtDeclaracao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtDeclaracao.KeyPress
		' The declaration date takes only the characters Numeros lets through, like the averbação
		' date.
		e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub
End Class
