' Runs the entry screen of a fractioning record. It reads the current user's permission row for
' this form, sets the toolbar icons, and switches the screen between new-entry (1), edit (3) and
' browse (4) modes. TbPermissoes is the shared state that ties the methods together:
' Controla_Botoes, Relatorio and the permission check all read its X_INCLUIR, X_EXCLUIR and
' X_ALTERAR fields, so it must already be open on a row when they run. Alterar and Cancelar route
' back into Controla_Botoes, and Relatorio may call Gravar before printing. Each method catches
' its own exceptions and passes the message and the method name to Trata_Erros.
Partial Public Class frm_Fracionamento_Entrada
    Inherits System.Windows.Forms.Form

#Region "Variaveis Particulares do Formulario"

#End Region

#Region "Conjunto de Declações de Funçoes e Rotinas Deste Formulário."
    ''' <summary>
    ''' Opens TbPermissoes as a client-side cursor with the rows for this form name and the current
    ''' user. When all three rights are false, it marks the window title as read-only.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

		Try

            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
			' DoEvents lets the status text repaint before the blocking query runs.
			System.Windows.Forms.Application.DoEvents()

			Dim Str_Sql As String = ""

			With TbPermissoes
				.ActiveConnection = ConexaoBd.CnBanco
				.CursorLocation = ADODB.CursorLocationEnum.adUseClient
			End With

			' Single quotes in the form name are doubled so that the name stays a valid SQL
			' literal. Codigo_Usuario is joined in unquoted, as a number.
			Str_Sql = "SELECT * " & "FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & _
					  "WHERE (DS_NOMEFORM = '" & Replace(Me.Name, "'", "''") & "') AND " & _
					  "(CD_CODUSUARIO = " & Codigo_Usuario & ")"

			Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Str_Sql)

			Str_Sql = ""

			' Only the current row is checked. If the query returned no row, reading Fields raises
			' an error and the Catch reports it.
			If(TbPermissoes.Fields("X_INCLUIR").Value = False And _
			   TbPermissoes.Fields("X_EXCLUIR").Value = False And _
			   TbPermissoes.Fields("X_ALTERAR").Value = False) Then

                ' The suffix is appended, so the existing caption is kept in front of it.
                Me.Text = Me.Text & " - SOMENTE LEITURA"

			End If

		Catch Exp As System.Exception

			Trata_Erros(Exp.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name(), Me.Name, Nothing)

		End Try

	End Function

	''' <summary>
	''' Takes the toolbar icons by fixed index from the main form's shared image list, and index 3
	''' is not used here. An index missing from the list throws, which leaves the buttons after it
	''' without images, and the error is reported through Trata_Erros.
	''' </summary>
	Private Sub Carrega_Imagens()

		Try

            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
			btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
			btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
			btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
			btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)

		Catch Exp As System.Exception

			Trata_Erros(Exp.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name(), Me.Name, Nothing)

		End Try

	End Sub

	''' <summary>
	''' Sets which fields and buttons can be used for the mode in Comando: 1 starts a new entry, 3
	''' edits the loaded record and 4 returns to browse state. Any other value matches no Case, so
	''' only the lot check at the end runs.
	''' </summary>
	Private Sub Controla_Botoes(ByVal Comando As Byte)
		Try

            st_Status.Text = "Aguarde... Configurando Menu."
			System.Windows.Forms.Application.DoEvents()

			' A user with none of the three rights gets the locked layout, whatever Comando asks
			' for.
			If(TbPermissoes.Fields("X_INCLUIR").Value = False And _
			   TbPermissoes.Fields("X_EXCLUIR").Value = False And _
			   TbPermissoes.Fields("X_ALTERAR").Value = False) Then

				Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

			Else

				Select Case Comando

					Case 1

						' Without insert rights, the new-entry screen is still prepared below, but
						' with its fields locked and Salvar and Excluir turned off.
						If(TbPermissoes.Fields("X_INCLUIR").Value = True) Then

							Call Habilita_Campo(1, Me)

							btn_Salvar.Enabled = True
							btn_Excluir.Enabled = True

						Else

							Call Habilita_Campo(2, Me)

							btn_Salvar.Enabled = False
							btn_Excluir.Enabled = False

						End If

						' Resetting both snapshots to one element means no earlier screen state
						' exists. The next mode 4 call therefore skips the history write, because
						' Length 1 is not greater than 1.
						ReDim Vetor_Dados_Atual(0)
						ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

						If(txt_Produto.Enabled = True) Then

							txt_Produto.Focus()

						End If

                        ' The lot controls follow the global lot setting. The warehouse controls
                        ' also need X_Permitir_Usuario_Almoxarifado to be True.
                        If Usa_Controle_por_Lote = 1 Then
                            txt_Lote.Enabled = True
                            lbl_Lote.Enabled = True
                            btn_Lote.Enabled = True
                            Label32.Enabled = True
                        Else
                            txt_Lote.Enabled = False
                            lbl_Lote.Enabled = False
                            btn_Lote.Enabled = False
                            Label32.Enabled = False
                        End If

                        If Usa_Controle_por_Almoxarifado = 1 Then
                            If X_Permitir_Usuario_Almoxarifado = True Then
                                txt_Almoxarifado.Enabled = True
                                lbl_Almoxarifado.Enabled = True
                                btn_Almoxarifado.Enabled = True
                                lab_Almoxarifado.Enabled = True
                            Else
                                txt_Almoxarifado.Enabled = False
                                lbl_Almoxarifado.Enabled = False
                                btn_Almoxarifado.Enabled = False
                                lab_Almoxarifado.Enabled = False
                            End If
                        Else
                            txt_Almoxarifado.Enabled = False
                            lbl_Almoxarifado.Enabled = False
                            btn_Almoxarifado.Enabled = False
                            lab_Almoxarifado.Enabled = False
                        End If

                        ' The default warehouse is filled in only when its code is numeric;
                        ' otherwise the fields keep what they hold.
                        If IsNumeric(Cod_Almoxarifado_Padrao) Then
                            txt_Almoxarifado.Text = Cod_Almoxarifado_Padrao
                            lbl_Almoxarifado.Text = Ds_Almoxarifado_Padrao
                        End If

                        ' These lines only ever disable the cost fields and never turn them back
                        ' on.
                        If X_Altera_Custo_Unitario = False Then
                            lab_VlCusto_Unitario.Enabled = False
                            txt_VlCusto_Unitario.Enabled = False
                        End If

                        If X_Altera_Custo_Total = False Then
                            lab_VlCustoTotal.Enabled = False
                            txt_VlCustoTotal.Enabled = False
                        End If

                        Formata_Campos()
                        Carrega_Dados_Cabecalho()

                        frm_Principal.ErrorProvider.Clear()

					Case 3

						' Without alter rights, mode 3 changes nothing and the screen stays in its
						' previous state.
						If(TbPermissoes.Fields("X_ALTERAR").Value = True) Then

							Call Habilita_Campo(1, Me)

							btn_Salvar.Enabled = True
							' Editar stays off while editing. Relatorio reads a disabled Editar as
							' a sign that edits may be pending.
							btn_Editar.Enabled = False

							If(TbPermissoes.Fields("X_EXCLUIR").Value = True) Then

								btn_Excluir.Enabled = True

							Else

                                btn_Excluir.Enabled = False

                            End If

							btn_Cancelar.Enabled = True

                            If Usa_Controle_por_Lote = 1 Then
                                txt_Lote.Enabled = True
                                lbl_Lote.Enabled = True
                                btn_Lote.Enabled = True
                                Label32.Enabled = True
                            Else
                                txt_Lote.Enabled = False
                                lbl_Lote.Enabled = False
                                btn_Lote.Enabled = False
                                Label32.Enabled = False
                            End If

                            If Usa_Controle_por_Almoxarifado = 1 Then
                                If X_Permitir_Usuario_Almoxarifado = True Then
                                    txt_Almoxarifado.Enabled = True
                                    lbl_Almoxarifado.Enabled = True
                                    btn_Almoxarifado.Enabled = True
                                    lab_Almoxarifado.Enabled = True
                                Else
                                    txt_Almoxarifado.Enabled = False
                                    lbl_Almoxarifado.Enabled = False
                                    btn_Almoxarifado.Enabled = False
                                    lab_Almoxarifado.Enabled = False
                                End If
                            Else
                                txt_Almoxarifado.Enabled = False
                                lbl_Almoxarifado.Enabled = False
                                btn_Almoxarifado.Enabled = False
                                lab_Almoxarifado.Enabled = False
                            End If

                            If X_Altera_Custo_Unitario = False Then
                                lab_VlCusto_Unitario.Enabled = False
                                txt_VlCusto_Unitario.Enabled = False
                            End If

                            If X_Altera_Custo_Total = False Then
                                lab_VlCustoTotal.Enabled = False
                                txt_VlCustoTotal.Enabled = False
                            End If

						End If

					Case 4

                        ' Browse state locks the fields and offers Novo and Editar only to users
                        ' who hold the matching rights.
                        Call Habilita_Campo(2, Me)

                        If(TbPermissoes.Fields("X_INCLUIR").Value = True) Then

                            btn_Novo.Enabled = True

                        Else

                            btn_Novo.Enabled = False

                        End If

                        btn_Salvar.Enabled = False

                        If(TbPermissoes.Fields("X_ALTERAR").Value = True) Then

                            btn_Editar.Enabled = True

                        Else

                            btn_Editar.Enabled = False

                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' Captures the screen values. When the previous snapshot has more than one
                        ' element, both snapshots go to Grava_Vetor_Dados_Tela for
                        ' TBL_FRACIONAMENTO_PRODUCAO_ENTRADA under the record ID. For example,
                        ' after mode 1 the old snapshot has Length 1, so the first browse after a
                        ' new entry writes nothing and only stores the baseline.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_FRACIONAMENTO_PRODUCAO_ENTRADA", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline that the next mode 4 call
                        ' compares against.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            ' Runs after every branch, read-only included, so the lot service for the product code
            ' can override the lot control states set above.
            _loteServico.ValidarHabilitacaoLoteMaterial(txt_Produto.Text, Label32, txt_Lote, lbl_Lote, btn_Lote, False)
            st_Status.Text = "Pronto."

		Catch Exp As System.Exception

			Trata_Erros(Exp.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name(), Me.Name, Nothing)

		End Try

    End Sub

	Private Sub Relatorio()

		Try

			' An unsaved record is first saved with Gravar(0). If lbl_ID is still not numeric
			' afterwards, the save produced no ID and printing is abandoned.
			If(Not(IsNumeric(Me.lbl_ID.Text))) Then

                Gravar(0)

				If(Not(IsNumeric(Me.lbl_ID.Text))) Then

					Exit Sub

				End If

            Else

				' For a saved record, a disabled Editar combined with alter rights means edits may
				' be pending, so the user is asked whether to save before printing.
				If(TbPermissoes.Fields("X_ALTERAR").Value = True) Then

                    If btn_Editar.Enabled = False Then

                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                            Call Gravar(0)

                        End If

                    End If

                End If

			End If

            st_Status.Text = "Aguarde... Configurando Relatório."
			System.Windows.Forms.Application.DoEvents()

			Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

			' Ds_Formula_Relatorio is set to filter on the value in ed_Entrada just before
			' Centra_Relatorio is called.
			Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_FRACIONAMENTO} = " & Me.ed_Entrada.Text

			Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra", Nothing, "", 0)

		Catch Exp As System.Exception

			Trata_Erros(Exp.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name(), Me.Name, Nothing)

		End Try

		End Sub

		''' <summary>
		''' Enters edit mode only after three guards pass in turn: the parent record's status, the
		''' Editar button state and the date check.
		''' </summary>
		Private Sub Alterar()

		Try
            ' Status 2 on the parent frm_Fracionamento blocks every change, as the message shown
            ' says.
            If(frm_Fracionamento.ed_Status.Text = 2) Then

                MsgBox("Atenção... Lançamento Nr. " & frm_Fracionamento.lbl_Cod.Text & " FINALIZADA OU FATURADA." & vbCr & _
                   "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                Exit Sub

            End If

            ' A disabled Editar means the screen is already editing or the user lacks alter
            ' rights, so nothing is done.
            If btn_Editar.Enabled = False Then

                Exit Sub

            End If

            ' Verifica_Dias_Alterar_Dados judges from the registration date whether the record may
            ' still be changed; False stops here.
            If Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) = False Then
                Exit Sub
            End If

            Controla_Botoes(3)

            If txt_Produto.Enabled = True Then
                txt_Produto.Focus()
            End If

            st_Status.Text = "Pronto."

		Catch Exp As System.Exception

			Trata_Erros(Exp.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name(), Me.Name, Nothing)

		End Try

	End Sub

	''' <summary>
	''' Drops pending changes. A saved record is reloaded through Localizar using ed_Item as the
	''' searched code, while an unsaved one is passed to Type_Cast and the screen returns to
	''' new-entry mode.
	''' </summary>
	Private Sub Cancelar()

		Try

			If(IsNumeric(Me.lbl_ID.Text)) Then

                Codigo_Pesquisado = ed_Item.Text
                Localizar()

            Else

                Type_Cast(Me)
                Controla_Botoes(1)

            End If

		Catch Exp As System.Exception

			Trata_Erros(Exp.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name(), Me.Name, Nothing)

		End Try

	End Sub

#End Region

End Class
