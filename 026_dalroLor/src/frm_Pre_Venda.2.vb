' Runs the edit lifecycle of the pre-sale form: it sets field and button states from the user's
' permissions, fills defaults for a new entry, and handles printing, editing, cancelling and
' deleting. Controla_Botoes is the hub. Mode 1 prepares a blank record, mode 3 unlocks the loaded
' record for editing, and mode 4 locks it again and writes an audit of changed fields. Alterar,
' Excluir and Relatorio check the record's status before acting, and Cancelar either reloads the
' saved record or resets to mode 1. The class shares TbNFEntrada with the record-lock routine, two
' screen snapshots used for auditing, and X_Usa_Desconto_Valor.
Partial Public Class frm_Pre_Venda
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recordset handed to Set_Registro_Bloqueado in every mode of Controla_Botoes so the lock
    ''' routine works on the same record.
    ''' </summary>
    Dim TbNFEntrada As New ADODB.Recordset
    Dim Vl_Desconto_Itens As String
    ''' <summary>
    ''' Default codes are applied by mode 1 only when they are numeric; otherwise the fields stay as
    ''' they are.
    ''' </summary>
    Dim Cd_FrPagamento_Padrao As String
    Dim Ds_FrPagamento_Padrao As String
    Dim Cd_Carteira_Padrao As String
    Dim Cd_Cliente_Padrao As String

    Dim toolTipParaLabel As ToolTip

    ''' <summary>
    ''' Snapshot of the screen taken at each lock (mode 4); Vetor_Dados_Anterior holds the previous
    ''' one so the two can be compared for the audit.
    ''' </summary>
    Dim Vetor_Dados_Atual() As String
    Dim Vetor_Dados_Anterior() As String

	''' <summary>
	''' True when the selected payment form has at least one row in the payment-discount table. It
	''' is recomputed on edit, and on new only when a default payment form exists, so otherwise it
	''' keeps its old value.
	''' </summary>
	Public X_Usa_Desconto_Valor As Boolean

	''' <summary>
	''' Comando 1 = new, 3 = edit, 4 = lock; any other value only updates the status bar.
	''' </summary>
	Private Sub Controla_Botoes(ByVal Comando As Byte)
		Try
			frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
			Application.DoEvents()

			' A user with no include, delete or alter permission gets a read-only form whatever
			' Comando is.
			If CBool((TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False)) Then
				Call Habilita_Campo(2, Me)

				btn_Novo.Enabled = False
				btn_Salvar.Enabled = False
				btn_Editar.Enabled = False
				btn_Excluir.Enabled = False
			Else
				Select Case Comando
					Case 1 'Liberar o Cadastro
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' The lock result is ignored here; only mode 3 acts on it.
                        Call Set_Registro_Bloqueado(True, 0, TbNFEntrada, Me)

						' Resetting both snapshots to one element makes the Length > 1 test in
						' mode 4 skip the audit on the first lock after a new entry.
						ReDim Vetor_Dados_Atual(0)
						ReDim Vetor_Dados_Anterior(0)

						btn_Novo.Enabled = False
						btn_Editar.Enabled = False
						btn_Cancelar.Enabled = True

						Vl_Desconto_Itens = ""
						ed_VlTotalNF.Text = 0
						ed_NrItens.Text = 0

						ed_VlTotal_Descontos.Text = 0
						ed_VlDesconto_Itens.Text = 0

						txt_DtEmissao.Text = Busca_DataHora_Servidor(1)

						' The validating handlers are called directly with fresh arguments so
						' defaults get the same lookups as typed input; their Cancel flag is never
						' read.
						Dim cancelaCliente As New System.ComponentModel.CancelEventArgs
						Dim cancelaCarteira As New System.ComponentModel.CancelEventArgs
						Dim cancelaFrPagto As New System.ComponentModel.CancelEventArgs

                        If IsNumeric(Cd_Cliente_Padrao) Then
                            txt_Cliente.Text = Cd_Cliente_Padrao

                            txt_Cliente_Validating(Me, cancelaCliente)
                        End If

						If IsNumeric(Cd_Carteira_Padrao) Then
							txt_Carteira.Text = Cd_Carteira_Padrao

							txt_Carteira_Validating(Me, cancelaCarteira)
						End If

						If IsNumeric(Cd_FrPagamento_Padrao) Then
							txt_FrPagto.Text = Cd_FrPagamento_Padrao

							lbl_FrPagto.Text = Ds_FrPagamento_Padrao

							txt_FrPagto_Validating(Me, cancelaFrPagto)

							' Val turns non-numeric text into 0, so payment code "3" counts rows
							' with CD_FORMA_PAGAMENTO = 3, and a positive count enables value
							' discounts.
							If Busca_Count("TBL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS", "CD_FORMA_PAGAMENTO = " & CLng(Val(txt_FrPagto.Text))) > 0 Then
								X_Usa_Desconto_Valor = True
							Else
								X_Usa_Desconto_Valor = False
							End If
						End If

						frm_Principal.st_Status.Text = "Validando Status."
						Application.DoEvents()

						Dim cancelaStatus As New System.ComponentModel.CancelEventArgs

						' A new pre-sale always starts with status 1 and passes through the status
						' validator.
						ed_Status.Text = "1"

						Call ed_Status_Validating(Me, cancelaStatus)

						txt_DescCampo = ""

						Call Formata_Campos()

                        frm_Principal.ErrorProvider.Clear()

                        ConfigurarLabelToolTipSaldoFlex(
                            txt_Vendedor.Text,
                            lbkSaldoVendedor,
                            toolTipParaLabel)
                    Case 3 ' Editar
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
							' If the lock routine reports the record as blocked, editing is
							' abandoned and the buttons stay as they were.
							If Set_Registro_Bloqueado(True, 1, TbNFEntrada, Me) = True Then Exit Sub

							Call Habilita_Campo(1, Me)

							btn_Salvar.Enabled = True
							btn_Editar.Enabled = False

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True

							If Busca_Count("TBL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS", "CD_FORMA_PAGAMENTO = " & CLng(Val(txt_FrPagto.Text))) > 0 Then
								X_Usa_Desconto_Valor = True
							Else
								X_Usa_Desconto_Valor = False
							End If
						End If
					' Locking re-enables Novo and Editar only per permissions and takes a new
					' screen snapshot.
					Case 4 ' Bloquear
						Call Habilita_Campo(2, Me)

						Call Set_Registro_Bloqueado(True, 2, TbNFEntrada, Me)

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

						frm_Principal.ErrorProvider.Clear()

						Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

						' The audit is written only when a real earlier snapshot exists, comparing
						' it with the current screen for this record code.
						If Vetor_Dados_Anterior.Length > 1 Then
							Call Grava_Vetor_Dados_Tela(Me, "TBL_PDV_PRE_VENDA", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
						End If

						' The current snapshot becomes the baseline for the next lock.
						Vetor_Dados_Anterior = Vetor_Dados_Atual
				End Select
			End If

			frm_Principal.st_Status.Text = "Pronto."
		Catch Ex As Exception
			Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Prints the current pre-sale, saving it first if it has no code yet; if saving still yields
	''' no numeric code, printing is abandoned.
	''' </summary>
	Private Sub Relatorio()
		Try
			If Not IsNumeric(lbl_Cod.Text) Then
				Call Gravar(0)

				If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
			Else
				If TbPermissoes.Fields("X_ALTERAR").Value = True Then
					' A disabled Editar button means the record is in edit mode, so the user is
					' offered a save before printing.
					If btn_Editar.Enabled = False Then
						If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = vbYes Then
							Call Gravar(0)
						End If
					End If
				End If
			End If

			frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
			Application.DoEvents()

			' Tells the print-settings form which form opened it.
			frm_Chamou = Me.Name

			Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

			' Record selection by code, e.g. code 15 gives "{SEL_PDV_PRE_VENDA.CD_PRE_VENDA} =
			' 15".
			Ds_Formula_Relatorio = "{SEL_PDV_PRE_VENDA.CD_PRE_VENDA} = " & lbl_Cod.Text

			Call Centra_Relatorio("rel_Pre_Venda.lay", "DADOS DA PRÉ-VENDA.", "Relatório de Pré-Venda", Nothing, "", 0)
		Catch Ex As Exception
			Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Guards run in order: button enabled, status not 2, not merged, within the allowed days since
	''' registration; only then is mode 3 entered.
	''' </summary>
	Private Sub Alterar()
		Try
			If btn_Editar.Enabled = False Then Exit Sub

			' The text is compared with the number 2 through implicit conversion; status 2 marks a
			' pre-sale that produced a fiscal receipt.
			If ed_Status.Text = 2 Then
				MsgBox(String.Format("Atenção... Pré-Venda Nr. {0} FINALIZADA OU FATURADA.{1}" & _
						"IMPOSSÍVEL FAZER ALTERAÇÕES. Pois ela gerou Cupom Fiscal.", lbl_Cod.Text, vbCrLf), MsgBoxStyle.Information, My.Application.Info.Title)
				Exit Sub
			End If

			If IsLancamentoMesclado() Then
				MsgBox(
                    String.Format(
                        "Atenção... Pré-Venda Mesclada.{0}" &
                        "IMPOSSÍVEL FAZER ALTERAÇÕES.",
                        vbCrLf
                    ),
                    MsgBoxStyle.Information,
                    My.Application.Info.Title
                )
				Exit Sub
			End If

			If Verifica_Dias_Alterar_Dados(Me, lbl_DtCadastro.Text) = False Then Exit Sub

			Call Controla_Botoes(3)

			If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

			frm_Principal.st_Status.Text = "Pronto."
		Catch Ex As Exception
			Call Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", Ex.Message, vbCrLf, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' A saved record is reloaded from the database by its code, discarding screen edits; an
	''' unsaved one is cleared and reset to new mode.
	''' </summary>
	Private Sub Cancelar()
		Try
			If IsNumeric(lbl_Cod.Text) Then
				Codigo_Pesquisado = lbl_Cod.Text

				Call Localizar()
			Else
				Call Type_Cast(Me)

				Call Controla_Botoes(1)
			End If
		Catch Ex As Exception
			Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Deletes the loaded pre-sale after status, merge and confirmation checks, or discards an
	''' unsaved one, then resets the form with Novo(2).
	''' </summary>
	Private Sub Excluir()
		Try
			If btn_Excluir.Enabled = False Then Exit Sub

			If ed_Status.Text = 2 Then
				MsgBox("Pré-Venda Faturada! Impossível Excluir.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
				Exit Sub
			End If

			If IsLancamentoMesclado() Then
				MsgBox("Pré-Venda Mesclada! Impossível Excluir.", MsgBoxStyle.Information, My.Application.Info.Title)
				Exit Sub
			End If

			frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
			Application.DoEvents()

			If IsNumeric(lbl_Cod.Text) Then
				' No is the default button, and answering No restores the status text before
				' leaving.
				If MsgBox("Confirma Exclusão do Lançamento da Pré-Venda : " & lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then frm_Principal.st_Status.Text = "Pronto." : Exit Sub

				Call Loading_Inicia(False)

				' Items are removed before the header row that they reference by CD_PRE_VENDA.
				Call Deleta_RegTabela("DBO.TBL_PDV_PRE_VENDA_ITENS", "CD_PRE_VENDA", lbl_Cod.Text)
				Call Deleta_Dados("TBL_PDV_PRE_VENDA", "(CD_PRE_VENDA = " & lbl_Cod.Text & ")")
			Else
				' Without a code nothing is deleted; the user only confirms discarding the screen.
				If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then frm_Principal.st_Status.Text = "Pronto." : Exit Sub
			End If

            Novo(2)

            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."
		Catch Ex As Exception
			Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
		End Try
	End Sub

End Class
