' Client-registration form logic: field validation, lookups and edit rights. The Validating
' handlers mark bad input with the shared frm_Principal.ErrorProvider through Provider_Erro, and
' some set e.Cancel to keep focus in the field. The origin and seller handlers look their codes up
' through ADO recordsets on CnBanco and fill the matching description labels. Search buttons and
' the search key set the shared frm_Nome before calling Centra_Pesquisa. The Sintegra button first
' checks internet access, then opens the state page or the national page in
' _visualizacaoWebServico. Edit rights for external sellers are decided by comparing the seller
' field with the logged-in seller code.
Imports System.IO
Imports System.Net
Imports ADODB
Imports MRG.Controls.UI
Imports dalroLor.nMivorio.Negocios
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Bibliotecas.IntegracaoSintegra
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.IntegracaoTalroLix.Models
Imports Mivorio.Empresarial.Models

Partial Public Class frm_Clientes
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Retorna uma coleção de Códigos de Filiais permitidas para esse Fornecedor
	''' </summary>
	Private Function ObterFiliaisPermitidasSegregadas(codigoPesquisado As Integer) As List(Of String)
		' ObterFiliaisPermitidasAgrupadas returns the branch codes as one string, and this method
		' splits it on ";". For example "1;3" becomes {"1", "3"}, and an empty string becomes a
		' list holding one empty element.
		Dim separador As Char = ";"c

		Dim filiais = ObterFiliaisPermitidasAgrupadas(codigoPesquisado)

		Return filiais.Split(separador).ToList()
	End Function

	Private Function ValidarFiliaisPermitidasFornecedor(codigoPesquisado As Integer, codigoFilial As Integer) As Boolean
		Dim filiaisAcesso = ObterFiliaisPermitidasSegregadas(codigoPesquisado)
		' The codes are compared as exact strings, so branch 3 matches "3" but not "03" or " 3".
		' The result is True only when the branch code is absent from the list.
		Dim liberado = Not filiaisAcesso.Contains(CStr(codigoFilial))

		Return liberado
	End Function

	''' <summary>
	''' Habilita a edição dos WinControls utilizando a setagem dos Controles para a Entidade.
	''' </summary>
	Private Sub HabilitarControlesParaVendedorExterno()
		' Users who are not external sellers can always edit. The checks below apply only to
		' external sellers, in order: a non-numeric seller field locks the record, a matching
		' seller code unlocks it, and anything else warns and then locks.
		If Not X_Usuario_Vendedor_Externo Then
			HabilitarEdicao()
			Return
		End If

		' This check runs before CDbl, so an empty or non-numeric seller field can never reach the
		' conversion.
		If Not IsNumeric(txt_Vendedor.Text) Then
			DesabilitarEdicao()
			Return
		End If

		''nao permite editar fornecedor nao cadastrado com o seu nr de vendedor
		If Codigo_Usuario_Vendedor = CDbl(txt_Vendedor.Text) Then
			HabilitarEdicao()
			Return
		End If

		MsgBox($"O CLIENTE SELECIONADO NÃO PERTENCE A ESTE VENDEDOR!{vbCrLf}CADASTRO SOMENTE PARA CONSULTA.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
		DesabilitarEdicao()
	End Sub

	Private Sub txt_Fantasia_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Fantasia.Validating
		Try
			' The handler never sets e.Cancel, so a blank name only shows the error icon and focus
			' can still leave the field.
			If Trim(txt_Fantasia.Text) = "" Then
				Provider_Erro(frm_Principal.ErrorProvider, txt_Fantasia, "Nome Fantasia é Obrigatório.", ErrorIconAlignment.MiddleLeft)
			Else
				Provider_Erro(frm_Principal.ErrorProvider, txt_Fantasia, "", ErrorIconAlignment.MiddleLeft)
				' The empty-text default stays in place even though this branch is reached only
				' when the text is not blank.
				If txt_Fantasia.Text = "" Then txt_Fantasia.Text = txt_Entidade.Text
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
		End Try
	End Sub

	Private Sub txt_Bairro_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Bairro.Validating
		Try
			If Trim(txt_Bairro.Text) = "" Then
				Provider_Erro(frm_Principal.ErrorProvider, txt_Bairro, "Nome do Bairro é Obrigatório.", ErrorIconAlignment.MiddleLeft)
			Else
				Provider_Erro(frm_Principal.ErrorProvider, txt_Bairro, "", ErrorIconAlignment.MiddleLeft)
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
		End Try
	End Sub

	Public Function CheckAddress(ByVal URL As String) As Boolean
		Try
			' The loading indicator is started before the request and ended on both the success
			' path and the failure path.
			Call Loading_Inicia(False)
			Dim request As WebRequest = WebRequest.Create(URL)
			' GetResponse throws when the host is unreachable or the server answers with an HTTP
			' error. Any such exception is caught below and turned into False, so callers learn
			' only whether the address was reachable.
			Call request.GetResponse().Close()
			Call request.Abort()
		Catch ex As System.Exception
			Call Loading_Fim(False)
			Return False
		End Try
		Call Loading_Fim(False)
		Return True
	End Function

	''' <summary>
	''' Abrir o site do Sintegra no navegador padrão
	''' </summary>
	Private Sub AbrirSiteSintegra()
		Try
			Dim url As String = "http://www.google.com"
			' Reaching a general public site first separates "no internet" from "Sintegra site
			' down", so each case gets its own message.
			Dim status = CheckAddress(url)

			If Not status Then
				MsgBox("Sem Conexão com a Internet...", MsgBoxStyle.Exclamation, My.Application.Info.Title)
				Exit Sub
			End If

			'SE POSSUIR CIDADE - BUSCAR URL ESPECIFICA POR ESTADO
			Dim siglaEstado As String = ""
			' The state abbreviation is the text after the first "/" in the city label. For
			' example "CAMPINAS / SP" splits into {"CAMPINAS ", " SP"} and gives "SP". A label
			' without "/" leaves the abbreviation empty.
			Dim linhas = Split(lbl_Cidade.Text, "/")
			If linhas.Length > 1 Then siglaEstado = linhas(1).Trim

			Dim url_final As String = ""
			Dim url_sintegra = Funcoes.ObterUrlSintegra(siglaEstado)

			If CheckAddress(url_sintegra) Then
				url_final = url_sintegra
			Else
				' With no state known there is no fallback, so the method warns and opens nothing.
				' With a state known, the national Sintegra site is used instead.
				If String.IsNullOrEmpty(siglaEstado) Then
					MsgBox($"Não foi possível Acessar o Link: {url_sintegra}", MsgBoxStyle.Exclamation, My.Application.Info.Title)
					Return
				Else
					MsgBox($"Não foi possível Acessar o Link: {url_sintegra}{vbCrLf}Você Será Redirecionado ao Site Nacional do Sintegra.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
					url_final = "http://www.sintegra.gov.br/"
				End If

			End If

			' The window title becomes "SINTEGRA - SP" when a state is known and just "SINTEGRA"
			' otherwise.
			_visualizacaoWebServico.MostrarForm(New frmVisualizacaoWeb With {
				.Url = url_final,
				.Titulo = $"SINTEGRA{IIf(String.IsNullOrEmpty(siglaEstado), "", $" - {siglaEstado}")}"
				})
		Catch ex As System.Net.WebException
			Call Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Name, Nothing)
		Catch ex As System.Exception
			Call Trata_Erros($"{ex.Message}{vbCrLf}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Name, Nothing)
		End Try
	End Sub

	Private Sub btn_Validar_Click(sender As Object, e As System.EventArgs) Handles btn_Validar.Click
		AbrirSiteSintegra()
	End Sub

	Private Sub txt_Telefone_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Telefone.Validating
		Try
			' Text equal to txt_DescCampo is skipped without any validation.
			If txt_Telefone.Text = txt_DescCampo Then
			Else
				If Len(txt_Telefone.Text) > 0 Then
					' Only dashes are removed before the length check, so spaces or parentheses
					' still count toward the 8-character minimum.
					txt_Telefone.Text = Replace(txt_Telefone.Text, "-", "")
					If Len(txt_Telefone.Text) < 8 Then
						Provider_Erro(frm_Principal.ErrorProvider, txt_Telefone, "Nr. de Telefone Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
						' Cancelling keeps focus in the field until the number has at least 8
						' characters or is cleared.
						e.Cancel = True
					Else
						' A dash goes after the fourth character, for example "12345678" becomes
						' "1234-5678". Mid without a length keeps the whole rest, so longer input
						' is never cut.
						txt_Telefone.Text = Mid(txt_Telefone.Text, 1, 4) & "-" & Mid(txt_Telefone.Text, 5)
						Provider_Erro(frm_Principal.ErrorProvider, txt_Telefone, "", ErrorIconAlignment.MiddleLeft)
					End If
				Else
					Provider_Erro(frm_Principal.ErrorProvider, txt_Telefone, "", ErrorIconAlignment.MiddleLeft)
				End If
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
		End Try
	End Sub

	Private Sub txt_Celular_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Celular.Validating
		Try
			If txt_Celular.Text = txt_DescCampo Then
			Else
				If Len(txt_Celular.Text) > 0 Then
					txt_Celular.Text = Replace(txt_Celular.Text, "-", "")
					If Len(txt_Celular.Text) < 8 Then
						Provider_Erro(frm_Principal.ErrorProvider, txt_Celular, "Nr. de Telefone Celular Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
						e.Cancel = True
					Else
						' A 9-character mobile number is split 5+4, for example "912345678"
						' becomes "91234-5678". Other lengths are split after 4 characters.
						If Len(txt_Celular.Text) = 9 Then
							txt_Celular.Text = Mid(txt_Celular.Text, 1, 5) & "-" & Mid(txt_Celular.Text, 6, 8)
						Else
							' Mid(…, 5, 8) keeps only characters 5 to 12. For example "1234567890"
							' becomes "1234-567890", but anything past the twelfth character is
							' dropped.
							txt_Celular.Text = Mid(txt_Celular.Text, 1, 4) & "-" & Mid(txt_Celular.Text, 5, 8)
						End If
						Provider_Erro(frm_Principal.ErrorProvider, txt_Celular, "", ErrorIconAlignment.MiddleLeft)
					End If
				Else
					Provider_Erro(frm_Principal.ErrorProvider, txt_Celular, "", ErrorIconAlignment.MiddleLeft)
				End If
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
		End Try
	End Sub

	Private Sub txt_Fax_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Fax.Validating
		Try
			If txt_Fax.Text = txt_DescCampo Then
			Else
				If Len(txt_Fax.Text) > 0 Then
					txt_Fax.Text = Replace(txt_Fax.Text, "-", "")
					If Len(txt_Fax.Text) < 8 Then
						Provider_Erro(frm_Principal.ErrorProvider, txt_Fax, "Nr. de Telefone Fax Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
						e.Cancel = True
					Else
						' As with the mobile field, only characters 5 to 12 survive after the
						' dash, so a fax longer than 12 characters is cut.
						txt_Fax.Text = Mid(txt_Fax.Text, 1, 4) & "-" & Mid(txt_Fax.Text, 5, 8)
						Provider_Erro(frm_Principal.ErrorProvider, txt_Fax, "", ErrorIconAlignment.MiddleLeft)
					End If
				Else
					Provider_Erro(frm_Principal.ErrorProvider, txt_Fax, "", ErrorIconAlignment.MiddleLeft)
				End If
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
		End Try
	End Sub

	Private Sub txt_Endereco_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Endereco.Validating
		Try
			' Like the name and neighbourhood checks, this only sets or clears the icon and never
			' blocks leaving the field.
			If Trim(txt_Endereco.Text) = "" Then
				Provider_Erro(frm_Principal.ErrorProvider, txt_Endereco, "O Endereço não pode ficar em branco.", ErrorIconAlignment.MiddleLeft)
			Else
				Provider_Erro(frm_Principal.ErrorProvider, txt_Endereco, "", ErrorIconAlignment.MiddleLeft)
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
		End Try
	End Sub

	Private Sub txt_Letra_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Letra.GotFocus
		Call ComFocus(Me, txt_Letra, "Letra do Logradouro / Endereço.", 0)
	End Sub

	Private Sub txt_Letra_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Letra.KeyPress
		' Each typed character is replaced by whatever Letras returns for it. The RG fields below
		' use the same filter.
		e.KeyChar = CChar(Letras(e.KeyChar, False))
	End Sub

	Private Sub txt_Letra_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Letra.LostFocus
		Call SemFocus(Me, txt_Letra, 1)
	End Sub

	Private Sub txt_Origem_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Origem.GotFocus
		Call ComFocus(Me, txt_Origem, "Código da Origem do Cliente.", 1)
	End Sub

	Private Sub txt_Origem_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Origem.KeyDown
		' The search key opens the same origin lookup as the button.
		If e.KeyCode = Cd_Campo_Pesq Then
			Call btn_Origem_Click(sender, e)
		End If
	End Sub

	Private Sub txt_Origem_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Origem.KeyPress
		' The character code goes through Numeros, and the returned code becomes the typed
		' character.
		e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub

	Private Sub txt_Origem_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Origem.LostFocus
		Call SemFocus(Me, txt_Origem, 1)
	End Sub

	Private Sub txt_Origem_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Origem.Validating
		Try
			If txt_Origem.Text = txt_DescCampo Then Exit Sub
			' IsNumeric also accepts text such as "1.5" or "-3". The Like test then rejects any
			' trimmed text containing a non-digit, so only plain digit codes reach the query.
			If IsNumeric(txt_Origem.Text) Then
				If Trim(txt_Origem.Text) Like "*[!0-9]*" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Origem, "Nenhuma Origem com este Código.", ErrorIconAlignment.MiddleLeft) : e.Cancel = True : Exit Sub
				frm_Principal.st_Status.Text = "Aguarde... Pesquisando Origem."
				' DoEvents lets the status-bar message paint before the blocking database query
				' runs.
				Application.DoEvents()

				Dim RecPesq As New Recordset
				Dim sSql As String
				With RecPesq
					.ActiveConnection = CnBanco
					' A client-side cursor gives a real RecordCount. The zero-record test below
					' relies on that, since a server-side forward-only cursor can report -1.
					.CursorLocation = CursorLocationEnum.adUseClient
					sSql = "SELECT CD_ORIGEM, DS_ORIGEM" &
						" FROM DBO.TBL_ENTIDADES_ORIGENS" &
						" WHERE CD_ORIGEM = " & txt_Origem.Text
					Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, RecPesq, sSql)
					sSql = String.Empty

					If .RecordCount = 0 Then
						Provider_Erro(frm_Principal.ErrorProvider, txt_Origem, "Nenhuma Origem com este Código.", ErrorIconAlignment.MiddleLeft)
						e.Cancel = True
					Else
						' The first matching row supplies the description. Not finding the code
						' cancels validation, so focus stays in the field.
						lbl_Origem.Text = .Fields("DS_ORIGEM").Value
						Provider_Erro(frm_Principal.ErrorProvider, txt_Origem, "", ErrorIconAlignment.MiddleLeft)
					End If

					.Close()
				End With
				RecPesq = Nothing
			Else
				' Empty or non-numeric text clears the description and the error without running a
				' query.
				lbl_Origem.Text = ""
				Provider_Erro(frm_Principal.ErrorProvider, txt_Origem, "", ErrorIconAlignment.MiddleLeft)
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
		End Try
	End Sub

	Private Sub btn_Origem_Click(sender As Object, e As System.EventArgs) Handles btn_Origem.Click
		Try
			' The shared frm_Nome is set before the search opens so the value is already in place
			' while it runs. The "_Origem" suffix tells this lookup apart from the seller lookup,
			' which uses "_Vendedor".
			frm_Nome = Name & "_Origem"
			Call Centra_Pesquisa(frm_PesqPadrao, "frm_Origem", False, False)
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
		End Try
	End Sub

	Private Sub txt_RG_GotFocus(sender As Object, e As System.EventArgs) Handles txt_RG.GotFocus
		Call ComFocus(Me, txt_RG, "Número do Documento de Identidade - RG.", 0)
	End Sub

	Private Sub txt_RG_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_RG.KeyPress
		e.KeyChar = CChar(Letras(e.KeyChar, False))
	End Sub

	Private Sub txt_RG_LostFocus(sender As Object, e As System.EventArgs) Handles txt_RG.LostFocus
		Call SemFocus(Me, txt_RG, 1)
	End Sub

	Private Sub txt_RG_Orgao_Expedidor_GotFocus(sender As Object, e As System.EventArgs) Handles txt_RG_Orgao_Expedidor.GotFocus
		Call ComFocus(Me, txt_RG_Orgao_Expedidor, "Órgão Expedidor - RG.", 0)
	End Sub

	Private Sub txt_RG_Orgao_Expedidor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_RG_Orgao_Expedidor.KeyPress
		e.KeyChar = CChar(Letras(e.KeyChar, False))
	End Sub

	Private Sub txt_RG_Orgao_Expedidor_LostFocus(sender As Object, e As System.EventArgs) Handles txt_RG_Orgao_Expedidor.LostFocus
		Call SemFocus(Me, txt_RG_Orgao_Expedidor, 1)
	End Sub

	Private Sub txt_RG_UF_GotFocus(sender As Object, e As System.EventArgs) Handles txt_RG_UF.GotFocus
		Call ComFocus(Me, txt_RG_UF, "UF de Emissão - RG.", 0)
	End Sub

	Private Sub txt_RG_UF_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_RG_UF.KeyPress
		e.KeyChar = CChar(Letras(e.KeyChar, False))
	End Sub

	Private Sub txt_RG_UF_LostFocus(sender As Object, e As System.EventArgs) Handles txt_RG_UF.LostFocus
		Call SemFocus(Me, txt_RG_UF, 1)
	End Sub

	Private Sub btn_Contas_Click(sender As Object, e As System.EventArgs) Handles btn_Contas.Click
		Try
			' Nothing happens until the record has a numeric code.
			If Not IsNumeric(lbl_Cod.Text) Then Return

			frm_Nome = Name
			' Companies that generate ledger accounts automatically get the accounts search
			' screen, and other companies get the direct detail screen.
			If Verifica_Empresa_Gera_Conta_Ctb_Automatica() Then
				Call Centra_Pesquisa_Sem_Maximizar(frm_PesqContas_Contabeis_Entidades)
			Else
				Call Centra_Detalhamento(frm_Entidades_Conta_Contabil, 0)
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
		End Try
	End Sub

	Private Sub btn_Historico_Click(sender As Object, e As System.EventArgs) Handles btn_Historico.Click
		' frm_Chamou records this form as the caller before the history child window opens.
		frm_Chamou = Name
		Call CentraMDIFilho(frm_Principal, frm_Historico_Clientes, 1)
	End Sub

	Private Sub txt_IE_Subs_Tributario_GotFocus(sender As Object, e As System.EventArgs) Handles txt_IE_Subs_Tributario.GotFocus
		Call ComFocus(Me, txt_IE_Subs_Tributario, "Inscrição Substituto Tributário.", 0)
	End Sub

	Private Sub txt_IE_Subs_Tributario_LostFocus(sender As Object, e As System.EventArgs) Handles txt_IE_Subs_Tributario.LostFocus
		Call SemFocus(Me, txt_IE_Subs_Tributario, 1)
	End Sub

	Private Sub txt_Suframa_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Suframa.GotFocus
		Call ComFocus(Me, txt_Suframa, "Número Suframa.", 0)
	End Sub

	Private Sub txt_Suframa_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Suframa.LostFocus
		Call SemFocus(Me, txt_Suframa, 1)
	End Sub

	Private Sub txt_NrRegistro_Junta_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrRegistro_Junta.GotFocus
		Call ComFocus(Me, txt_NrRegistro_Junta, "Número Registro Junta Comercial.", 0)
	End Sub

	Private Sub txt_NrRegistro_Junta_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrRegistro_Junta.LostFocus
		Call SemFocus(Me, txt_NrRegistro_Junta, 1)
	End Sub

	Private Sub txt_Vendedor_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Vendedor.GotFocus
		Call ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 1)
	End Sub

	Private Sub txt_Vendedor_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Vendedor.LostFocus
		Call SemFocus(Me, txt_Vendedor, 1)
	End Sub

	Private Sub txt_Vendedor_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown
		Try
			If e.KeyCode = Cd_Campo_Pesq Then
				Call btn_Vendedor_Click(sender, e)
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
		End Try
	End Sub

	Private Sub txt_Vendedor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
		e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub

	Private Sub txt_Vendedor_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating
		Try
			' The seller field follows the same flow as the origin lookup: skip the txt_DescCampo
			' text, allow digits only, then query with a client-side cursor.
			If txt_Vendedor.Text = txt_DescCampo Then Exit Sub
			If IsNumeric(txt_Vendedor.Text) Then
				If Trim(txt_Vendedor.Text) Like "*[!0-9]*" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Vendedor com este Código.", ErrorIconAlignment.MiddleLeft) : e.Cancel = True : Exit Sub
				frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
				Application.DoEvents()

				Dim RecPesq As New Recordset
				Dim sSql As String
				With RecPesq
					.ActiveConnection = CnBanco
					.CursorLocation = CursorLocationEnum.adUseClient
					sSql = "SELECT CD_ENTIDADE, DS_ENTIDADE" &
						" FROM DBO.TBL_ENTIDADES" &
						" WHERE CD_ENTIDADE = " & txt_Vendedor.Text &
						" AND X_VENDEDOR = 1" &
						" AND (DS_FILIAIS_ACESSO IS NULL OR DS_FILIAIS_ACESSO = '" & Codigo_Filial & "'" &
						" OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & ";%'" &
						" OR DS_FILIAIS_ACESSO LIKE '" & Codigo_Filial & ";%' OR DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & "')" &
						Funcoes.Get_Filtro_Entidade_Filial(Me)
					Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, RecPesq, sSql)
					sSql = String.Empty

					If .RecordCount = 0 Then
						Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Vendedor com este Código.", ErrorIconAlignment.MiddleLeft)
						e.Cancel = True
					Else
						' A valid seller fills the description label, and an unknown code cancels
						' validation so focus stays in the field.
						lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
						Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
					End If

					.Close()
				End With
				RecPesq = Nothing
			Else
				lbl_Vendedor.Text = ""
				Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
			End If
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
		End Try
	End Sub

	Private Sub btn_Vendedor_Click(sender As Object, e As System.EventArgs) Handles btn_Vendedor.Click
		Try
			' The "_Vendedor" suffix on the shared frm_Nome marks this lookup as the seller
			' search, not the origin search.
			frm_Nome = Name & "_Vendedor"
			Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
		Catch ex As Exception
			Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
		End Try
	End Sub

	Private Sub txt_Forma_Pagamento_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Forma_Pagamento.GotFocus
		Call ComFocus(Me, txt_Forma_Pagamento, "Código da Forma de Pagamento.", 1)
	End Sub
End Class
