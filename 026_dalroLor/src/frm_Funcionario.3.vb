' Saves an employee record from this form into the entities table through the ADO recordset
' TbFuncionario. Gravar validates the required fields by flagging them on the main form's error
' provider, and it stops if any flag remains. It then adds a new row or edits the current one and
' copies every control into its column, turning blank optional values into NULL. After the update
' it reads back the new identity and reloads the record with Localizar. When the company setting
' allows it, it also creates an accounting account.
Imports System.Data.SqlClient
Imports Mivorio.Business
Imports Mivorio.Business.Utils
Imports Mivorio.Empresarial.Entities.Enderecos

Partial Public Class frm_Funcionario
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Returns at once when btn_Salvar is disabled, so a caller that reaches this while saving is
	''' off changes nothing.
	''' </summary>
	Private Sub Gravar(Optional ByVal Comando As Byte = 0)
		Try

			If btn_Salvar.Enabled = False Then Exit Sub

			' A Tab keystroke moves focus off the active control so its leave or validation
			' handlers can run; the DoEvents calls below let the queued keystroke be processed
			' before values are read.
			SendKeys.Send("{TAB}")

			' The department code comes from the search control hosted in ehtDepartamento; if
			' Child is another type the cast throws and lands in the Catch.
			Dim codigoDepartamento As String = CType(ehtDepartamento.Child, ucPesquisaDepartamento).txtCodDepartamento.Text

			frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
			Application.DoEvents()

			' Formatting runs before the required checks, so they test the formatted text.
			Formata_Campos()

			' Verifica Campos Obrigatórios

			If Trim(txt_Entidade.Text) = "" Then
				' Each failed check only sets an error on the provider and does not return, so
				' every missing field is flagged in one pass and judged together by
				' Verifica_ErrorProvider.
				Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Razão Social do Funcionário é Obrigatório.", ErrorIconAlignment.MiddleLeft)
			End If

			If Trim(txt_Fantasia.Text) = "" Then
				Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Fantasia, "Nome Fantasia é Obrigatório.", ErrorIconAlignment.MiddleLeft)
			End If

			If Trim(txt_NrCNPJ.Text) = "" Then
				Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "Número do CNPJ/CPF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
			End If

			If Trim(txt_CEP.Text) = "" Then
				Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CEP, "Número do CEP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
			End If

			' City is tested with IsNumeric rather than for blanks, so a typed name also fails.
			If Not IsNumeric(txt_Cidade.Text) Then
				Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Código da Cidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
			End If

			If Trim(txt_Endereco.Text) = "" Then
				Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Endereco, "Descrição do Endereço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
			End If

			If Trim(txt_Bairro.Text) = "" Then
				Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Bairro, "Descrição do Bairro é Obrigatório.", ErrorIconAlignment.MiddleLeft)
			End If

			If Trim(txt_Filial.Text) = "" Then
				Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
			End If

			Dim horaExpediente As New TimeSpan
			' If TryParse fails, horaExpediente stays at zero; the "c" format then gives
			' "00:00:00", while input of 8h30 gives "08:30:00".
			TimeSpan.TryParse(txthoraExpediente.Text, horaExpediente)

			Dim horaFormatada As String = horaExpediente.ToString("c")

			' Any remaining error on the form shows a message, focuses the flagged control and
			' aborts before the database is touched.
			If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
				MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
				Call Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
				Exit Sub
			End If

			frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
			Application.DoEvents()

			Call Loading_Inicia(False)

			With TbFuncionario

				' Verifica se Tabela esta Vazia
				Dim Pesquisa As String

				' State 0 is adStateClosed; the recordset is opened filtered on code 0 with a
				' dynamic, pessimistically locked cursor so a row can be appended.
				If .State = 0 Then

					Pesquisa = "SELECT * FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = 0)"
					Call .Open(Pesquisa, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
					Pesquisa = ""

				Else

					' If the recordset is open but lbl_Cod is not numeric, this is a new record,
					' so the recordset is reopened the same way; when it is numeric, the open
					' recordset is reused and its current row is edited in place.
					If Not IsNumeric(lbl_Cod.Text) Then
						Call .Close()
						Pesquisa = "SELECT * FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = 0)"
						Call .Open(Pesquisa, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
						Pesquisa = ""
					End If

				End If

				' Only new rows get the creating user and NR_IE "ISENTO"; existing rows keep their
				' stored values.
				If Not IsNumeric(lbl_Cod.Text) Then

					Call .AddNew()

					' Grava Código do Usuário
					.Fields("CD_USUARIO").Value = Codigo_Usuario
					.Fields("NR_IE").Value = "ISENTO"

				End If

				' Grava Código do Usuário que Esta Ativo
				.Fields("CD_USUARIOAT").Value = Codigo_Usuario

				.Fields("NR_CPFCNPJ").Value = txt_NrCNPJ.Text
				.Fields("DS_ENTIDADE").Value = txt_Entidade.Text
				.Fields("DS_FANTASIA").Value = txt_Fantasia.Text
				.Fields("NR_CEP").Value = txt_CEP.Text
				.Fields("CD_CIDADE").Value = txt_Cidade.Text
				.Fields("DS_ENDERECO").Value = txt_Endereco.Text
				.Fields("NR_CAIXAPOSTAL").Value = txt_CxPostal.Text
				.Fields("DS_BAIRRO").Value = txt_Bairro.Text
				.Fields("NR_RG").Value = txt_RG.Text
				.Fields("DS_HOME_PAGE").Value = txt_Site.Text
				.Fields("DS_EMAIL").Value = txt_Email.Text
				' The combo's SelectedIndex is stored directly, so item order defines the stored
				' value, and no selection stores -1.
				.Fields("X_ATIVO").Value = cmb_Ativo.SelectedIndex
				.Fields("DT_ANIVERSARIO").Value = txt_DtAniversario.Text

				.Fields("DS_PAI").Value = txt_Pai.Text
				.Fields("DS_MAE").Value = txt_Mae.Text
				.Fields("DS_CONJUGUE").Value = txt_Conjuge.Text
				.Fields("DS_EMPRESAANT").Value = txt_EmpresaTrabalho.Text
				.Fields("DS_ESCOLARIDADE").Value = txt_Escolaridade.Text
				.Fields("DS_NATURALIDADE").Value = txt_Naturalidade.Text
				.Fields("DS_PROFISSAO").Value = txt_Profissao.Text
				' A blank CIDASC number is stored as NULL instead of an empty string.
				.Fields("NR_CADASTRO_PROFISSIONAL_CIDASC").Value = If(txtCadastroProfissionalCidasc.Text <> "", txtCadastroProfissionalCidasc.Text, DBNull.Value)
				.Fields("CD_FILIAL").Value = txt_Filial.Text
				' CType to Double throws on blank or non-numeric text, which sends the save to the
				' Catch and cancels the pending edit.
				.Fields("VL_COMISSAO_ENTREGA_NF_MONTAGEM_CARGA").Value = CType(txt_VlComissao_Entrega_NF.Text, Double)

				' Set o Campo X_FUNCIONARIO para 1, indicando que PesquisaFornecedores é Funcionario
				.Fields("X_FUNCIONARIO").Value = 1

				' The timestamp comes from the server through Busca_DataHora_Servidor, not from
				' the local clock.
				.Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)

				.Fields("NR_HORA_EXPEDIENTE").Value = horaFormatada
				.Fields("X_BLOQUEAR_NF_VENDA").Value = cmbBloquearNFVenda.SelectedIndex()

				' The manager is written only when numeric; otherwise an existing row keeps its
				' previous manager.
				If IsNumeric(txtGerente.Text) Then .Fields("CD_GERENTE").Value = txtGerente.Text

				If Not IsDBNull(txt_Letra.Text) Then .Fields("DS_LETRA").Value = txt_Letra.Text

				' For each optional text field below, blank or whitespace-only input is stored as
				' NULL rather than an empty string.
				If Trim(txt_Complemento.Text) <> "" Then
					.Fields("DS_COMPLEMENTO").Value = txt_Complemento.Text
				Else
					.Fields("DS_COMPLEMENTO").Value = DBNull.Value
				End If

				If Trim(txt_NrCrea.Text) <> "" Then
					.Fields("NR_CREA").Value = txt_NrCrea.Text
				Else
					.Fields("NR_CREA").Value = DBNull.Value
				End If

				If Trim(txt_NrCRC.Text) <> "" Then
					.Fields("NR_CRC_CONTADOR").Value = txt_NrCRC.Text
				Else
					.Fields("NR_CRC_CONTADOR").Value = DBNull.Value
				End If

				If Trim(txt_RG_Orgao_Expedidor.Text) <> "" Then
					.Fields("DS_ORGAO_EXPEDIDOR_RG").Value = txt_RG_Orgao_Expedidor.Text
				Else
					.Fields("DS_ORGAO_EXPEDIDOR_RG").Value = DBNull.Value
				End If

				If Trim(txt_RG_UF.Text) <> "" Then
					.Fields("DS_UF_RG").Value = txt_RG_UF.Text
				Else
					.Fields("DS_UF_RG").Value = DBNull.Value
				End If

				If Trim(txt_DDD.Text) <> "" Then
					.Fields("NR_DDD").Value = txt_DDD.Text
				Else
					.Fields("NR_DDD").Value = DBNull.Value
				End If

				If Trim(txt_DDD_Celular.Text) <> "" Then
					.Fields("NR_DDD_CELULAR").Value = txt_DDD_Celular.Text
				Else
					.Fields("NR_DDD_CELULAR").Value = DBNull.Value
				End If

				If Trim(txt_Telefone.Text) <> "" Then
					.Fields("NR_TELEFONE").Value = txt_Telefone.Text
				Else
					.Fields("NR_TELEFONE").Value = DBNull.Value
				End If

				If Trim(txt_Fax.Text) <> "" Then
					.Fields("NR_FAX").Value = txt_Fax.Text
				Else
					.Fields("NR_FAX").Value = DBNull.Value
				End If

				If Trim(txt_Celular.Text) <> "" Then
					.Fields("NR_CELULAR").Value = txt_Celular.Text
				Else
					.Fields("NR_CELULAR").Value = DBNull.Value
				End If

				If Trim(txt_NrCNH.Text) <> "" Then
					.Fields("NR_CNH").Value = txt_NrCNH.Text
				Else
					.Fields("NR_CNH").Value = DBNull.Value
				End If

				If Trim(txt_Categoria_CNH.Text) <> "" Then
					.Fields("DS_CATEGORIA_CNH").Value = txt_Categoria_CNH.Text
				Else
					.Fields("DS_CATEGORIA_CNH").Value = DBNull.Value
				End If

				If Trim(txt_NrRegistro.Text) <> "" Then
					.Fields("NR_REGISTRO").Value = txt_NrRegistro.Text
				Else
					.Fields("NR_REGISTRO").Value = DBNull.Value
				End If

				If Trim(txt_NrMOPP.Text) <> "" Then
					.Fields("NR_MOPP").Value = txt_NrMOPP.Text
				Else
					.Fields("NR_MOPP").Value = DBNull.Value
				End If

				If Trim(txt_Filiais.Text) <> "" Then
					.Fields("DS_FILIAL_ENTIDADE").Value = txt_Filiais.Text
				Else
					.Fields("DS_FILIAL_ENTIDADE").Value = DBNull.Value
				End If


				' Numeric and date fields are checked before assignment; invalid input becomes
				' NULL, except NR_NUMERO, which falls back to 0.
				If IsNumeric(txt_NrMatricula.Text) Then
					.Fields("NR_MATRICULA").Value = txt_NrMatricula.Text
				Else
					.Fields("NR_MATRICULA").Value = DBNull.Value
				End If

				If IsNumeric(txt_Numero.Text) Then
					.Fields("NR_NUMERO").Value = txt_Numero.Text
				Else
					.Fields("NR_NUMERO").Value = 0
				End If

				If IsNumeric(txt_Operadora_Celular.Text) Then
					.Fields("CD_OPERADORA").Value = txt_Operadora_Celular.Text
				Else
					.Fields("CD_OPERADORA").Value = DBNull.Value
				End If

				If IsDate(txt_DtValidade_CNH.Text) Then
					.Fields("DT_VENCIMENTO").Value = txt_DtValidade_CNH.Text
				Else
					.Fields("DT_VENCIMENTO").Value = DBNull.Value
				End If

				If IsDate(txt_DtValidade_MOPP.Text) Then
					.Fields("DT_VALIDADE_MOPP").Value = txt_DtValidade_MOPP.Text
				Else
					.Fields("DT_VALIDADE_MOPP").Value = DBNull.Value
				End If

				If IsNumeric(codigoDepartamento) Then
					.Fields("CD_DEPARTAMENTO").Value = codigoDepartamento
				Else
					.Fields("CD_DEPARTAMENTO").Value = DBNull.Value
				End If
				If IsNumeric(txt_Expediente.Text) Then
					.Fields("CD_EXPEDIENTE_ID").Value = txt_Expediente.Text
				Else
					.Fields("CD_EXPEDIENTE_ID").Value = DBNull.Value
				End If

				' Update commits either the added row or the edits to the current row.
				Call .Update()

			End With

			frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

			' A new record gets its code from the identity just generated for TBL_ENTIDADES, and
			' that code is shown in both code controls.
			If Not IsNumeric(lbl_Cod.Text) Then
				lbl_Cod.Text = Busca_Identity("TBL_ENTIDADES")
				txt_Codigo.Text = lbl_Cod.Text
			End If

			' After a save lbl_Cod is numeric in both paths, so the conversion to Long holds, and
			' Localizar runs with Codigo_Pesquisado already set to the saved code.
			Codigo_Pesquisado = CType(lbl_Cod.Text, Long)

			Call Localizar()

			' The accounting account is created only when the company check returns True, using
			' the CNPJ/CPF, name and code just saved.
			If Verifica_Empresa_Gera_Conta_Ctb_Automatica() Then
				Gera_Conta_CTB_Fornecedor(txt_NrCNPJ.Text, txt_Entidade.Text, False, txt_Codigo.Text, Codigo_Empresa, "", False)
			End If

			frm_Principal.st_Status.Text = "Pronto."

		Catch Ex As Exception
			' The update is cancelled only when the recordset is open (State 1) and positioned on
			' a row, so a failed assignment or Update leaves no pending edit for the next save.
			If TbFuncionario.State = 1 AndAlso Not TbFuncionario.BOF AndAlso Not TbFuncionario.EOF Then TbFuncionario.CancelUpdate()
			' The message passed to Trata_Erros names the failing method through reflection.
			Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try

	End Sub

End Class
