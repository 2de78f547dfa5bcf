' Maintains one client's credit-limit entries, which are rows of TBL_ENTIDADES_LIMITE_CREDITO
' keyed by CD_ENTIDADE and CD_ITEM, and shows them in a grid with totals and a balance against the
' client's limit. Load reads permissions, binds the recordsets to the shared connection and starts
' a new entry. Shown then loads the header and totals, or goes straight to Localizar when the
' caller chose an item. Toolbar clicks are turned into shortcut keys, so every action runs through
' the KeyDown dispatcher. Localizar takes its item from the shared Codigo_Pesquisado, which
' callers must set first and which it resets to 0. Several methods treat a disabled btn_Editar as
' a record being edited but not yet saved.
Imports ADODB
Imports System.ComponentModel

Public Class frm_Clientes_Limite_Credito
	''' <summary>
	''' Holds the single entry being edited. Gravar opens it on the base table for inserts,
	''' Localizar reopens it on the SEL view for an existing row, and Novo(2) closes it.
	''' </summary>
	Private TbLimite As New Recordset
	''' <summary>
	''' Aggregate query over the client's entries. It is opened once and then only requeried by
	''' Carrega_Totais_Itens.
	''' </summary>
	Private TbLimite_Total As New Recordset
	''' <summary>
	''' Permission row for this form and user. Its X_INCLUIR, X_EXCLUIR and X_ALTERAR flags drive
	''' Controla_Botoes, Relatorio and FormClosing, so it must be loaded before any of them runs.
	''' </summary>
	Private TbPermissoes As New Recordset
	''' <summary>
	''' Grid row index that Carrega_Grid_Itens reselects after a reload. The double click sets it,
	''' and a deletion lowers it by one.
	''' </summary>
	Private Linha_Atual As Integer

	''' <summary>
	''' Queries the permission view for this form name and user into TbPermissoes and marks the
	''' caption read-only when no change is allowed. Load uses Get_Permissao_Usuario instead.
	''' </summary>
	Private Function Get_Permissao_User_OLD() As Byte
		Try
			st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
			Application.DoEvents()

			With TbPermissoes
				.ActiveConnection = ConexaoBd.CnBanco
				.CursorLocation = CursorLocationEnum.adUseClient
			End With

			Dim strSql As String = "SELECT * " &
									"FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
									"WHERE (DS_NOMEFORM = '" & Name & "') AND " &
									"(CD_CODUSUARIO = " & Codigo_Usuario & ")"
			Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbPermissoes, strSql)

			'Define Pemissões de Acesso
			strSql = ""
			' All three flags must be False for the " - SOMENTE LEITURA" suffix. Any one allowed
			' operation keeps the normal caption.
			If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
				Text = Text & " - SOMENTE LEITURA"
			End If
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Function

	''' <summary>
	''' Toolbar images come by fixed index from the main form's shared image list, so reordering
	''' that list changes these buttons.
	''' </summary>
	Private Sub Carrega_Imagens()
		Try
			'Barra de Botões
			bar_Menu.ImageList = frm_Principal.img_Menus
			btn_Novo.Image = frm_Principal.img_Menus.Images(0)
			btn_Editar.Image = frm_Principal.img_Menus.Images(1)
			btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
			btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
			btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
			btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
			btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
			btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
			btn_Sair.Image = frm_Principal.img_Menus.Images(9)
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Sets buttons and field editing for a mode: 1 starts a new entry, 3 edits a loaded entry and
	''' 4 shows a saved entry. The read-only branch overrides every mode when no permission flag is
	''' set. Any other Comando value changes nothing except the status text.
	''' </summary>
	Private Sub Controla_Botoes(Comando As Byte)
		Try
			st_Status.Text = "Aguarde... Configurando Menu."
			Application.DoEvents()

			' No insert, delete or change permission, so fields are locked and every editing
			' button stays off whatever mode was asked for.
			If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
				Habilita_Campo(2, Me)

				btn_Novo.Enabled = False
				btn_Salvar.Enabled = False
				btn_Editar.Enabled = False
				btn_Excluir.Enabled = False
			Else
				Select Case Comando
					' New entry. Salvar and Excluir are enabled together because Excluir on an
					' unsaved entry asks to cancel it instead of deleting.
					Case 1
						If TbPermissoes.Fields("X_INCLUIR").Value = True Then
							'Butões/Campos
							Habilita_Campo(1, Me)

							btn_Salvar.Enabled = True
							btn_Excluir.Enabled = True
						Else
							Habilita_Campo(2, Me)

							btn_Salvar.Enabled = False
							btn_Excluir.Enabled = False
						End If
						btn_Novo.Enabled = False
						btn_Editar.Enabled = False
						btn_Cancelar.Enabled = True

						If txt_DtLancamento.Enabled = True Then
							txt_DtLancamento.Focus()
						End If

						' The item number is fixed here, before saving, using the client code on
						' frm_Clientes. Gravar writes it unchanged as CD_ITEM.
						ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_ENTIDADES_LIMITE_CREDITO", "CD_ENTIDADE = " & frm_Clientes.lbl_Cod.Text)

						'Zera Formatação dos Campos
						Formata_Campos()

						frm_Principal.ErrorProvider.Clear()
					' Edit mode. Without X_ALTERAR this branch leaves every button as it was.
					Case 3
						If TbPermissoes.Fields("X_ALTERAR").Value = True Then
							'Butões/Campos
							Habilita_Campo(1, Me)

							btn_Salvar.Enabled = True
							btn_Editar.Enabled = False
							If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
								btn_Excluir.Enabled = True
							Else
								btn_Excluir.Enabled = False
							End If
							btn_Cancelar.Enabled = True
						End If
					' View mode after a load or save. Novo and Editar follow their own
					' permissions, and Salvar, Excluir and Cancelar are off because nothing is
					' pending.
					Case 4
						'Butões/Campos
						Habilita_Campo(2, Me)

						If TbPermissoes.Fields("X_INCLUIR").Value = True Then
							btn_Novo.Enabled = True
						Else
							btn_Novo.Enabled = False
						End If
						btn_Salvar.Enabled = False
						If TbPermissoes.Fields("X_ALTERAR").Value = True Then
							btn_Editar.Enabled = True
						Else
							btn_Editar.Enabled = False
						End If
						btn_Excluir.Enabled = False
						btn_Cancelar.Enabled = False

						'Zera ErrorProvider
						frm_Principal.ErrorProvider.Clear()
				End Select
			End If

			st_Status.Text = "Pronto."
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Prints the client's entries. It first makes sure the on-screen entry is saved, or offers to
	''' save pending edits.
	''' </summary>
	Private Sub Relatorio()
		Dim Salvar_Dados As MsgBoxResult
		Try
			'Grava Dados
			If Not IsNumeric(lbl_ID.Text) Then
				Gravar(0)
				' Gravar sets lbl_ID only after a successful insert. A value that is still not
				' numeric means validation failed or Salvar was disabled, so no report is
				' produced.
				If Not IsNumeric(lbl_ID.Text) Then Exit Sub
			Else
				'Verifica se Houve Alguma Alteração Antes de Emitir o Relatório
				If TbPermissoes.Fields("X_ALTERAR").Value = True Then
					' A disabled Editar button means the form is in new or edit mode with changes
					' that may not be saved.
					If btn_Editar.Enabled = False Then
						Salvar_Dados = MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title)
						If Salvar_Dados = vbYes Then
							Gravar(0)
						End If
					End If
				End If
			End If

			st_Status.Text = "Aguarde... Configurando Relatório."
			Application.DoEvents()

			'Abri Form de Configuração de Impressão
			Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
			' The global report formula restricts the report to the current client before
			' Centra_Relatorio runs it.
			Ds_Formula_Relatorio = "{SEL_ENTIDADES_LIMITE_CREDITO.CD_ENTIDADE} = " & ed_Entidade.Text

			'Chama Relatório
			Centra_Relatorio("rel_Limite_Credito.lay", "MOVIMENTAÇÃO LIMITE CRÉDITO.", "Relatório de Limites de Crédito", Nothing, "", 0)
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' The shortcut key reaches this method even when the button is disabled, so the button state
	''' acts as the permission and mode guard.
	''' </summary>
	Private Sub Alterar()
		Try
			If btn_Editar.Enabled = False Then Exit Sub

			Controla_Botoes(3)

			If txt_DtLancamento.Enabled = True Then
				txt_DtLancamento.Focus()
			End If

			st_Status.Text = "Pronto."
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' A saved entry is reloaded from the database by its item number, which discards unsaved
	''' edits. An unsaved one is cleared and restarted in new mode.
	''' </summary>
	Private Sub Cancelar()
		Try
			If IsNumeric(lbl_ID.Text) Then
				Codigo_Pesquisado = ed_Item.Text
				Localizar()
			Else
				Type_Cast(Me)
				Controla_Botoes(1)
			End If
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Deletes the loaded entry, or abandons an unsaved one. Then it refreshes totals and the grid
	''' and starts a fresh entry.
	''' </summary>
	Private Sub Excluir()
		Try
			If btn_Excluir.Enabled = False Then Exit Sub

			st_Status.Text = "Aguarde... Excluíndo Dados."
			Application.DoEvents()

			'Busca Nome e Confirma Exclusão do Registro
			If IsNumeric(lbl_ID.Text) Then
				Dim IR_EXCLUIR = MsgBox("Confirma Exclusão do Item : " & ed_Item.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title)
				If IR_EXCLUIR = vbNo Then Exit Sub

				Loading_Inicia(False)
				' The delete targets client and item together. Val turns non-numeric text into 0.
				Deleta_Dados("TBL_ENTIDADES_LIMITE_CREDITO", "(CD_ENTIDADE = " & Val(ed_Entidade.Text) & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")")
				' Keeps the remembered grid row aligned after a row is removed. A value of 0
				' becomes -1, which Carrega_Grid_Itens ignores because it reselects only rows
				' above 0.
				Linha_Atual = Linha_Atual - 1

				' Renumbers the remaining items so CD_ITEM stays consecutive from 1 after the gap
				' left by the delete.
				Atualiza_Item()
			Else
				Dim IR_EXCLUIR = MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title)
				If IR_EXCLUIR = vbNo Then Exit Sub
			End If

			Carrega_Totais_Itens()
			' Comando 2 closes TbLimite, so the next Gravar opens a fresh recordset for an insert
			' instead of writing over the deleted row.
			Novo(2)

			If txt_DtLancamento.Enabled = True Then
				txt_DtLancamento.Focus()
			End If

			st_Status.Text = "Pronto."
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Inserts or updates the on-screen entry. Comando 0 switches to view mode afterwards, and
	''' every caller in this form passes 0.
	''' </summary>
	Private Sub Gravar(Comando As Byte)
		Dim StrSql As String
		Try
			If btn_Salvar.Enabled = False Then Exit Sub

			'Força TAB em caso de evento do Validating
			SendKeys.Send("{TAB}")

			frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
			Application.DoEvents()

			' A missing or invalid date only records an error on the provider. The
			' Verifica_ErrorProvider check below is what stops the save.
			If Not IsDate(txt_DtLancamento.Text) Then
				Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "A Data do Lançamento é Obrigatória.", ErrorIconAlignment.MiddleLeft)
			End If

			'Confere se existe algum erro nos campos obrigatórios
			If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
				MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
				Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
				Exit Sub
			End If

			'Zera Formatação dos Campos
			Formata_Campos()

			frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
			Application.DoEvents()

			Loading_Inicia(False)

			'Inicia a Gravação dos Dados
			StrSql = ""
			With TbLimite
				' A closed recordset is opened on the base table filtered to CD_ENTIDADE = 0, so
				' AddNew works on the table's own columns with a pessimistic lock.
				If .State = ADODB.ObjectStateEnum.adStateClosed Then
					StrSql = "SELECT * " &
							 "FROM DBO.TBL_ENTIDADES_LIMITE_CREDITO " &
							 "WHERE (CD_ENTIDADE = 0)"
					.Open(StrSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
					StrSql = ""
				ElseIf Not IsNumeric(lbl_ID.Text) Then
					.Close()

					StrSql = "SELECT * " &
							 "FROM DBO.TBL_ENTIDADES_LIMITE_CREDITO " &
							 "WHERE (CD_ENTIDADE = 0)"
					.Open(StrSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
					StrSql = ""
				End If

				' For an existing entry no AddNew is done. The fields are written over the row
				' Localizar left current in TbLimite.
				If Not IsNumeric(lbl_ID.Text) Then
					.AddNew()
					.Fields("CD_USUARIO").Value = Codigo_Usuario
					' CD_USUARIO and CD_ORIGEM 1 are set only on insert. An update sets CD_ORIGEM
					' to 2 and leaves the creating user untouched.
					.Fields("CD_ORIGEM").Value = 1
				Else
					.Fields("CD_ORIGEM").Value = 2
				End If

				.Fields("CD_ENTIDADE").Value = ed_Entidade.Text
				.Fields("CD_ITEM").Value = ed_Item.Text
				' The last-changed user is written on every save, both insert and update.
				.Fields("CD_USUARIOAT").Value = Codigo_Usuario

				' Document and receipt numbers are optional. Non-numeric text is stored as NULL
				' instead of failing the conversion.
				If IsNumeric(txt_NrDocumento.Text) Then
					.Fields("NR_DOCUMENTO").Value = txt_NrDocumento.Text
				Else
					.Fields("NR_DOCUMENTO").Value = DBNull.Value
				End If

				If IsNumeric(txt_NrCupom.Text) Then
					.Fields("NR_CUPOM_FISCAL").Value = txt_NrCupom.Text
				Else
					.Fields("NR_CUPOM_FISCAL").Value = DBNull.Value
				End If

				.Fields("VL_CREDITO").Value = CDbl(txt_VlCredito.Text)
				.Fields("VL_DEBITO").Value = CDbl(txt_VlDebito.Text)

				.Fields("DT_LANCAMENTO").Value = txt_DtLancamento.Text

				' The change timestamp comes from the database server clock, not from the local
				' machine.
				.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

				.Update()
			End With

			frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
			If Comando = 0 Then Controla_Botoes(4)

			' CD_ID is read back from the recordset after Update and shown in lbl_ID. Both
			' branches then reload by item number so the labels show the stored state.
			If Not IsNumeric(lbl_ID.Text) Then
				lbl_ID.Text = TbLimite.Fields("CD_ID").Value
				Codigo_Pesquisado = ed_Item.Text
				Localizar()
			Else
				Codigo_Pesquisado = ed_Item.Text
				Localizar()
			End If

			Carrega_Totais_Itens()

			st_Status.Text = "Pronto."
		Catch ex As Exception
			' State 1 is adStateOpen. Pending changes are cancelled only when the recordset is
			' open and on a row, so the next attempt starts clean.
			If TbLimite.State = 1 AndAlso Not TbLimite.BOF AndAlso Not TbLimite.EOF Then TbLimite.CancelUpdate()
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Loads one entry by client and the item in Codigo_Pesquisado into the fields, then refreshes
	''' the header, totals and grid and switches to view mode.
	''' </summary>
	Private Sub Localizar()
		Dim TbComandoOriginal As Recordset
		Dim StrSql As String
		Try
			' A value of 0 means no item was requested, which also makes a repeated call a no-op
			' because the value is reset below.
			If Codigo_Pesquisado = 0 Then Exit Sub
			Type_Cast(Me)

			frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
			Application.DoEvents()

			Loading_Inicia(False)

			' The local variable refers to the same Recordset object as TbLimite, so the row stays
			' open in TbLimite for a later Gravar update.
			TbComandoOriginal = TbLimite
			With TbComandoOriginal
				If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

				StrSql = "SELECT * FROM DBO.SEL_ENTIDADES_LIMITE_CREDITO WHERE (CD_ENTIDADE = " & frm_Clientes.lbl_Cod.Text & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
				.Open(StrSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
				' Cleared right after the query so a stale item number cannot trigger another
				' load.
				Codigo_Pesquisado = 0
				StrSql = ""

				' No matching row leaves the cleared fields in place and returns in view mode
				' without refreshing the header or totals.
				If .RecordCount <= 0 Then
					Controla_Botoes(4)
					Loading_Fim(False)
					Exit Sub
				Else
					' Each column is copied only when it holds a number or a date, so a NULL
					' column leaves the field as Type_Cast left it.
					If IsNumeric(.Fields("CD_ID").Value) = True Then
						lbl_ID.Text = .Fields("CD_ID").Value
					End If

					If IsNumeric(.Fields("CD_ITEM").Value) = True Then
						ed_Item.Text = .Fields("CD_ITEM").Value
					End If

					If IsNumeric(.Fields("NR_DOCUMENTO").Value) = True Then
						txt_NrDocumento.Text = .Fields("NR_DOCUMENTO").Value
					End If

					If IsNumeric(.Fields("NR_CUPOM_FISCAL").Value) = True Then
						txt_NrCupom.Text = .Fields("NR_CUPOM_FISCAL").Value
					End If

					If IsNumeric(.Fields("VL_CREDITO").Value) = True Then
						txt_VlCredito.Text = .Fields("VL_CREDITO").Value
					End If
					If IsNumeric(.Fields("VL_DEBITO").Value) = True Then
						txt_VlDebito.Text = .Fields("VL_DEBITO").Value
					End If

					If IsDate(.Fields("DT_LANCAMENTO").Value) = True Then
						txt_DtLancamento.Text = .Fields("DT_LANCAMENTO").Value
					End If
					If IsDate(.Fields("DT_CADASTRO").Value) = True Then
						lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
					End If
					If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then
						lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
					End If

					'Atualiza Relacionamentos
					st_Status.Text = "Aguarde... Atualizando Relacionamentos."
					Application.DoEvents()

					'Número Usuários
					If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
					If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
				End If
			End With

			' The header is reloaded here because the Shown path that calls Localizar directly
			' skips Carrega_Dados_Cabecalho.
			Carrega_Dados_Cabecalho()
			Carrega_Totais_Itens()

			Controla_Botoes(4)
			frm_Principal.st_Status.Text = "Pronto."
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Comando 0 is the user's New command, which respects the Novo button and offers to save
	''' pending edits. Comando 2 comes from Excluir and closes TbLimite first.
	''' </summary>
	Private Sub Novo(Comando As Byte)
		Dim Salvar_Dados As MsgBoxResult
		Try
			st_Status.Text = "Aguarde... Adicionando Novo Registro."
			Application.DoEvents()

			'Grava Dados
			If Comando = 0 Then
				'Verifica Permissão de Inclusão de Registros
				If btn_Novo.Enabled = False Then Exit Sub

				' Editar is disabled only while an entry is in new or edit mode, so this prompt
				' appears only when there may be unsaved input.
				If btn_Editar.Enabled = False Then
					Salvar_Dados = MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title)
					If Salvar_Dados = vbYes Then
						Gravar(0)
					End If
				End If
			End If
			If Comando = 2 Then
				If TbLimite.State = ADODB.ObjectStateEnum.adStateOpen Then
					TbLimite.Close()
				End If
			End If

			Type_Cast(Me)
			Formata_Campos()

			Controla_Botoes(1)

			st_Status.Text = "Pronto."
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Copies the client code and name from the open frm_Clientes form and reads the client's
	''' VL_LIMITE from TBL_ANALISE_CREDITO.
	''' </summary>
	Private Sub Carrega_Dados_Cabecalho()
		Try
			st_Status.Text = "Aguarde... Carregando dados Padrão."
			Application.DoEvents()

			ed_Entidade.Text = frm_Clientes.lbl_Cod.Text
			lbl_Cliente.Text = frm_Clientes.txt_Entidade.Text

			ed_VlLimite.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, "VL_LIMITE", "TBL_ANALISE_CREDITO", "CD_ENTIDADE = " & frm_Clientes.lbl_Cod.Text, "", "")


			st_Status.Text = "Pronto."
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Refreshes the count, credit and debit sums and the available balance, then reloads the grid
	''' and reformats the fields.
	''' </summary>
	Private Sub Carrega_Totais_Itens()
		Dim TbComandoOriginal As Recordset
		Dim StrSql As String
		Try
			st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
			Application.DoEvents()

			'Totais dos Itens
			If TbLimite_Total.Source = "" Then
				TbComandoOriginal = TbLimite_Total

				With TbComandoOriginal
					If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

					' ISNULL keeps every aggregate at 0 for a client with no entries, so the CDbl
					' calls below never receive NULL.
					StrSql = "SELECT ISNULL(COUNT(*), 0) AS NR_QUANTIDADE, ISNULL(SUM(VL_CREDITO), 0) - ISNULL(SUM(VL_DEBITO), 0) AS VL_SALDO, ISNULL(SUM(VL_CREDITO), 0) AS VL_CREDITO, ISNULL(SUM(VL_DEBITO), 0) AS VL_DEBITO FROM DBO.TBL_ENTIDADES_LIMITE_CREDITO WHERE (CD_ENTIDADE = " & Val(ed_Entidade.Text) & ")"
					Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbLimite_Total, StrSql)

					StrSql = ""
				End With
			End If

			With TbLimite_Total
				.Requery()

				ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE").Value
				ed_TotalVl_Credito.Text = .Fields("VL_CREDITO").Value
				ed_TotalVl_Debito.Text = .Fields("VL_DEBITO").Value
				Dim _VlLimite As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, "VL_LIMITE", "TBL_ANALISE_CREDITO", "CD_ENTIDADE = " & frm_Clientes.lbl_Cod.Text, "", "")
				' A missing or non-numeric limit, for example when the client has no analysis row,
				' counts as 0.
				If Not IsNumeric(_VlLimite) Then _VlLimite = 0
				' When credits exceed debits the balance shows the limit alone. Otherwise it adds
				' the net, which is 0 or negative. Limit 1000, credits 200 and debits 500 give
				' -300 + 1000 = 700. Credits 500 and debits 200 show 1000.
				If CDbl(.Fields("VL_CREDITO").Value) > CDbl(.Fields("VL_DEBITO").Value) Then
					ed_TotalVl_Saldo.Text = _VlLimite
				Else
					ed_TotalVl_Saldo.Text = CDbl(.Fields("VL_SALDO").Value) + CDbl(_VlLimite)
				End If
			End With

			Carrega_Grid_Itens()

			Formata_Campos()
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Puts 0 into blank or non-numeric value fields, then applies the "Standard" number format,
	''' with two decimals and thousand separators in the current culture. The quantity 3, for
	''' example, shows as 3.00.
	''' </summary>
	Private Sub Formata_Campos()
		Try
			st_Status.Text = "Aguarde... Formatando Campos."
			Application.DoEvents()

			'Valida Campos
			If Not IsNumeric(txt_VlCredito.Text) Then txt_VlCredito.Text = 0
			If Not IsNumeric(txt_VlDebito.Text) Then txt_VlDebito.Text = 0
			If Not IsNumeric(ed_TotalQuantidade.Text) Then ed_TotalQuantidade.Text = 0
			If Not IsNumeric(ed_TotalVl_Saldo.Text) Then ed_TotalVl_Saldo.Text = 0

			'Formata Campos
			txt_VlCredito.Text = Format(txt_VlCredito.Text, "Standard")
			txt_VlDebito.Text = Format(txt_VlDebito.Text, "Standard")

			ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")
			ed_TotalVl_Saldo.Text = Format(ed_TotalVl_Saldo.Text, "Standard")

			st_Status.Text = "Pronto."
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Rebinds the grid to a fresh DataSet of the client's entries, ordered by item, through a new
	''' BindingSource on each call.
	''' </summary>
	Private Sub Carrega_Grid_Itens()
		Try
			Dim Dados As New DataSet
			Dim Dt_Fonte As New BindingSource
			Dim StrSql As String

			StrSql = "SELECT * FROM DBO.SEL_ENTIDADES_LIMITE_CREDITO WHERE (CD_ENTIDADE = " & Val(ed_Entidade.Text) & ") ORDER BY CD_ITEM"

			'Define Pesquisa
			st_Status.Text = "Aguarde... Pesquisando Itens."
			Application.DoEvents()

			Loading_Inicia(False)
			Set_Data_Pesquisa(StrSql, Dados, "SEL_ENTIDADES_LIMITE_CREDITO", 0)

			'Define Itens
			Dt_Fonte.DataSource = Dados
			Dt_Fonte.DataMember = Dados.Tables("SEL_ENTIDADES_LIMITE_CREDITO").TableName

			dgv_Detalhamento.DataSource = Dt_Fonte

			If dgv_Detalhamento.RowCount = 0 Then
				st_Status.Text = "Nenhum Registro Localizado."
			Else
				' The grid selects row 0 after binding. That selection is cleared before the
				' remembered row is selected, and row 0 itself is never reselected this way.
				If Linha_Atual > 0 Then
					dgv_Detalhamento.Rows(0).Selected = False
					dgv_Detalhamento.Rows(Linha_Atual).Selected = True
				End If
			End If

			' Closes the loading indicator that Loading_Inicia opened here, and also those left
			' open by Excluir and Gravar, which call this method through Carrega_Totais_Itens.
			Loading_Fim(False)

			StrSql = ""

			st_Status.Text = "Pronto."
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Renumbers the client's entries to 1..n in their current CD_ITEM order with one UPDATE per
	''' row.
	''' </summary>
	Private Sub Atualiza_Item()
		Dim TbRegistro As New Recordset
		Dim TbComandoOriginal As Recordset
		Dim StrSql As String
		Try
			'Atualiza Itens Digitados
			TbComandoOriginal = TbRegistro

			With TbComandoOriginal
				.ActiveConnection = ConexaoBd.CnBanco
				.CursorLocation = CursorLocationEnum.adUseClient

				StrSql = "SELECT * FROM DBO.TBL_ENTIDADES_LIMITE_CREDITO WHERE (CD_ENTIDADE = " & Val(ed_Entidade.Text) & ") ORDER BY CD_ITEM"
				Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbRegistro, StrSql)

				StrSql = ""

				If TbComandoOriginal.RecordCount > 0 Then
					Dim Item = 1
					' Walking in ascending order means each target number is already free. Items
					' 1, 3 and 4 become 1, 2 and 3, with 3 renamed to 2 before 4 is renamed to 3.
					TbComandoOriginal.MoveFirst()
					Do While Not TbComandoOriginal.EOF
						ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES_LIMITE_CREDITO SET CD_ITEM = " & Item & " WHERE (CD_ENTIDADE = " & Val(ed_Entidade.Text) & ") AND (CD_ITEM = " & TbComandoOriginal.Fields("CD_ITEM").Value & ")")

						Item = Item + 1
						TbComandoOriginal.MoveNext()
					Loop
				End If

				TbComandoOriginal.Close()
				TbRegistro = Nothing
				TbComandoOriginal = Nothing
			End With
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub


	''' <summary>
	''' Aligns the header cells by column position, so the grid must already have at least six
	''' columns in this order. Turning off AutoGenerateColumns keeps later rebinding to those
	''' defined columns.
	''' </summary>
	Private Sub Alinha_Header()
		Try
			dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
			dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
			dgv_Detalhamento.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
			dgv_Detalhamento.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
			dgv_Detalhamento.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

			dgv_Detalhamento.AutoGenerateColumns = False
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Closes the three recordsets that are still open and releases the form through Libera_Form.
	''' </summary>
	Private Sub frm_Clientes_Limite_Credito_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		Try
			If TbLimite.State = ADODB.ObjectStateEnum.adStateOpen Then
				TbLimite.Close()
			End If
			TbLimite = Nothing

			If TbLimite_Total.State = ADODB.ObjectStateEnum.adStateOpen Then
				TbLimite_Total.Close()
			End If
			TbLimite_Total = Nothing

			If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then
				TbPermissoes.Close()
			End If
			TbPermissoes = Nothing

			Libera_Form(Me)
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Central dispatcher for the shortcut keys, whether the user presses them or the toolbar
	''' buttons send them. A key counts only when Shift is not held.
	''' </summary>
	Private Sub frm_Clientes_Limite_Credito_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
		Try
			If e.KeyCode = Cd_Novo And e.Shift = 0 Then
				e.Handled = False

				If txt_DtLancamento.Enabled = True Then
					txt_DtLancamento.Focus()
				End If

				Novo(0)
			ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
				e.Handled = False
				Gravar(0)
			ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
				e.Handled = False
				Relatorio()
			ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
				e.Handled = False
				Alterar()
			ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
				e.Handled = False
				Excluir()
			ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
				e.Handled = False

				If txt_DtLancamento.Enabled = True Then
					txt_DtLancamento.Focus()
				End If

				Cancelar()
			ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
				e.Handled = False
				Informacao_Tabelas(Me, "TBL_ENTIDADES_LIMITE_CREDITO", "SEL_ENTIDADES_LIMITE_CREDITO")
			ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
				e.Handled = False
				Me.Close()
			End If
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	Private Sub frm_Clientes_Limite_Credito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
		Try
			Enter_Tab(Me, e)
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	Private Sub frm_Clientes_Limite_Credito_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
		Try
			Select Case frm_Nome
				Case "CHAMOU_CADASTRO"
					' When opened from the client record with an item chosen, Localizar loads the
					' header and totals itself. The maximize below is then
					' skipped.
					If Codigo_Pesquisado > 0 Then
						Alinha_Header()
						Localizar()
						Exit Sub
					End If
			End Select

			' Opened any other way, or without a chosen item, the form shows the client header,
			' totals and grid and opens maximized.
			Alinha_Header()
			Carrega_Dados_Cabecalho()
			Carrega_Totais_Itens()

			WindowState = FormWindowState.Maximized
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Order matters here. Permissions are read before Novo(0), because Controla_Botoes reads
	''' TbPermissoes. The recordsets get the shared connection and client-side cursors before Gravar
	''' or Carrega_Totais_Itens opens them.
	''' </summary>
	Private Sub frm_Clientes_Limite_Credito_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		Try
			'Le Permissões
			Get_Permissao_Usuario(TbPermissoes, Me)
			'Carrega Dicas das Barras de Menus
			Dicas_BarraMenu(Me, bar_Menu)
			'Carrega Figuras da Barra de Menu
			Carrega_Imagens()

			'Refresh
			Carrega_Configuracoes_Formulario(Me)

			'Foco
			Cria_TxtFoco(Me)

			'Abre Conexão
			With TbLimite
				.ActiveConnection = ConexaoBd.CnBanco
				.CursorLocation = CursorLocationEnum.adUseClient
			End With

			'Abre Conexão
			With TbLimite_Total
				.ActiveConnection = ConexaoBd.CnBanco
				.CursorLocation = CursorLocationEnum.adUseClient
			End With

			Novo(0)

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Only users with change permission get the unsaved-changes prompt and the validation check.
	''' Others close without either.
	''' </summary>
	Private Sub frm_Clientes_Limite_Credito_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
		Dim ResMsg As MsgBoxResult
		Try
			If TbPermissoes.Fields("X_Alterar").Value = True Then
				If btn_Editar.Enabled = False Then
					' The default button is Cancel, so pressing Enter keeps the form open.
					ResMsg = MsgBox(Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
					Select Case ResMsg
						Case vbYes
							Gravar(0)
						Case vbNo
							'Zera ErrorProvider
							frm_Principal.ErrorProvider.Clear()

							' When the MDI parent is closing, choosing No disposes this form
							' directly.
							If e.CloseReason = CloseReason.MdiFormClosing Then
								Me.Dispose()
							End If
						Case vbCancel
							e.Cancel = True
							Exit Sub
					End Select
				End If

				'Confere se existe algum erro nos campos obrigatórios
				e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
			End If
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Each toolbar click sends the key named for its shortcut constant, so buttons and keyboard
	''' run the same KeyDown path and its checks.
	''' </summary>
	Private Sub btn_Novo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Novo.Click
		Try
			SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	Private Sub btn_Editar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Editar.Click
		Try
			SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	Private Sub btn_Excluir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir.Click
		Try
			SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	Private Sub btn_Imprimir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir.Click
		Try
			SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	Private Sub btn_Salvar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Salvar.Click
		Try
			SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	Private Sub btn_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancelar.Click
		Try
			SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	Private Sub btn_Ajuda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ajuda.Click
		Try
			SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click
		Try
			SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
		Try
			SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	Private Sub txt_VlCredito_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_VlCredito.GotFocus
		ComFocus(Me, txt_VlCredito, "Informe o Valor do Crédito.", 0)
	End Sub
	Private Sub txt_VlCredito_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_VlCredito.LostFocus
		SemFocus(Me, txt_VlCredito, 1)
	End Sub
	''' <summary>
	''' NumerosD gets the key and the current text and returns the character to keep. This filters
	''' what can be typed into the value.
	''' </summary>
	Private Sub txt_VlCredito_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlCredito.KeyPress
		e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
	End Sub
	''' <summary>
	''' Enter formats the values and then asks for confirmation before saving the entry.
	''' </summary>
	Private Sub txt_VlCredito_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_VlCredito.KeyDown
		If e.KeyCode = Keys.Enter Then
			'Zera Formatação dos Campos
			Formata_Campos()

			'Grava Dados
			Dim Salvar_Dados = MsgBox("Confirma Gravar o Item?", vbQuestion + vbYesNo, My.Application.Info.Title)
			If Salvar_Dados = vbYes Then
				Gravar(0)
			End If
		End If
	End Sub
	''' <summary>
	''' When the text equals txt_DescCampo, formatting is skipped.
	''' </summary>
	Private Sub txt_VlCredito_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlCredito.Validating
		Try
			If txt_VlCredito.Text = txt_DescCampo Then Exit Sub
			Formata_Campos()
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	Private Sub txt_VlDebito_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_VlDebito.GotFocus
		ComFocus(Me, txt_VlDebito, "Informe o Valor do Débito.", 0)
	End Sub
	Private Sub txt_VlDebito_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_VlDebito.LostFocus
		SemFocus(Me, txt_VlDebito, 1)
	End Sub
	Private Sub txt_VlDebito_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlDebito.KeyPress
		e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
	End Sub
	Private Sub txt_VlDebito_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_VlDebito.KeyDown
		If e.KeyCode = Keys.Enter Then
			'Zera Formatação dos Campos
			Formata_Campos()

			'Grava Dados
			Dim Salvar_Dados = MsgBox("Confirma Gravar o Item?", vbQuestion + vbYesNo, My.Application.Info.Title)
			If Salvar_Dados = vbYes Then
				Gravar(0)
			End If
		End If
	End Sub
	Private Sub txt_VlDebito_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlDebito.Validating
		Try
			If txt_VlDebito.Text = txt_DescCampo Then Exit Sub
			Formata_Campos()
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Loads the double-clicked entry by its CD_ITEM and remembers the row so the grid reselects it
	''' after the reload.
	''' </summary>
	Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
		Try
			' An empty grid has no current row, so reading a cell would fail.
			If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

			Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
			Linha_Atual = dgv_Detalhamento.CurrentRow.Index

			Localizar()
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub


	Private Sub txt_DtLancamento_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtLancamento.GotFocus
		ComFocus(Me, txt_DtLancamento, "Data do Lançamento.", 0)
	End Sub
	Private Sub txt_DtLancamento_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtLancamento.LostFocus
		SemFocus(Me, txt_DtLancamento, 1)
	End Sub
	Private Sub txt_DtLancamento_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtLancamento.KeyPress
		e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub
	''' <summary>
	''' Blank text passes here, and Gravar rejects it later. Non-blank text that Format_Data rejects
	''' keeps the focus in the field.
	''' </summary>
	Private Sub txt_DtLancamento_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtLancamento.Validating
		Try
			If Trim(txt_DtLancamento.Text) <> "" AndAlso Format_Data(txt_DtLancamento, txt_DtLancamento.Text) = False Then
				e.Cancel = True
				Exit Sub
			End If
			' Valid or empty input clears any error Gravar set on the date field, so
			' Verifica_ErrorProvider no longer blocks.
			Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "", ErrorIconAlignment.MiddleLeft)
		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
		End Try
	End Sub

	Private Sub txt_NrDocumento_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento.GotFocus
		ComFocus(Me, txt_NrDocumento, "Número do Documento Fiscal.", 0)
	End Sub
	''' <summary>
	''' NumerosP filters the keys typed into the document number, as it does for the receipt number
	''' below.
	''' </summary>
	Private Sub txt_NrDocumento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDocumento.KeyPress
		e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
	End Sub
	Private Sub txt_NrDocumento_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento.LostFocus
		SemFocus(Me, txt_NrDocumento, 1)
	End Sub

	Private Sub txt_NrCupom_GotFocus(sender As Object, e As EventArgs) Handles txt_NrCupom.GotFocus
		ComFocus(Me, txt_NrCupom, "Número do Cupom Fiscal.", 0)
	End Sub
	Private Sub txt_NrCupom_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrCupom.KeyPress
		e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
	End Sub
	Private Sub txt_NrCupom_LostFocus(sender As Object, e As EventArgs) Handles txt_NrCupom.LostFocus
		SemFocus(Me, txt_NrCupom, 1)
	End Sub


End Class
