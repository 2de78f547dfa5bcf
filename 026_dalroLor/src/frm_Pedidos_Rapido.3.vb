' Part of the quick-order form: it reads the user's permission row for this form, turns its
' include, delete and alter flags into a read-only caption, enabled buttons and fields, and gates
' printing on them. Controla_Botoes moves the screen between new (1), edit (3) and view-after-save
' (4) modes, resetting totals and defaults for a new order and logging field changes when
' returning to view mode. Relatorio makes sure the order is saved and credit checks pass, then
' opens print settings and the chosen layout. Controla_Botoes and Relatorio expect TbPermissoes to
' already hold the row that Get_Permissao_User_OLD loads.
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.Bibliotecas.Global_Mivorio
Imports Mivorio.Empresarial.Entities
Imports Microsoft.VisualBasic.FileIO
Imports System.ComponentModel
Imports System.Object
Imports System.CodeDom
Imports System.Linq
Imports System.Windows.Forms
Imports Mivorio.Empresarial.IntegracaoApiPE
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports System.Security.Cryptography
Imports Mivorio.Empresarial.Utilitarios
Imports System.Threading.Tasks.Task

Partial Public Class frm_Pedidos_Rapido
	Inherits Form

#Region "   Declaracoes"

''' <summary>
''' The work is done through side effects: TbPermissoes is left holding the permission row, and the
''' caption may gain a read-only suffix.
''' </summary>
Private Function Get_Permissao_User_OLD() As Byte

	Try

		' The status text is set and DoEvents is called so the label repaints before the blocking
		' query runs.
		frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
		Application.DoEvents()

		TbPermissoes.ActiveConnection = CnBanco
		' A client-side cursor fetches the rows into the recordset when it is opened.
		TbPermissoes.CursorLocation = ADODB.CursorLocationEnum.adUseClient

		' The permission view is filtered by this form's Name and the current user code; for
		' example, user 7 gives WHERE (DS_NOMEFORM = 'frm_Pedidos_Rapido') AND (CD_CODUSUARIO =
		' 7).
		Dim Mensagem As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS" &
								 " WHERE (DS_NOMEFORM = '" & Name & "')" &
								 " AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

		Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, Mensagem)

		Mensagem = String.Empty

		' Only when all three rights are False is the form marked read-only. With no matching row,
		' ADO raises an error on reading the fields, and the Catch hands it to Trata_Erros.
		If TbPermissoes.Fields("X_INCLUIR").Value = False And
		   TbPermissoes.Fields("X_EXCLUIR").Value = False And
		   TbPermissoes.Fields("X_ALTERAR").Value = False Then
			' The suffix is appended, so running this twice on the same form would show it twice.
			Text &= " - SOMENTE LEITURA"
		End If

	Catch ex As Exception
		' Errors are reported and swallowed, so the caller carries on as if the check had
		' finished.
		Call Trata_Erros(ex.Message & vbNewLine &
						 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
	End Try

End Function

''' <summary>
''' Button icons are fixed positions in the main form's shared image list, so reordering img_Menus
''' changes which icon each button shows.
''' </summary>
Private Sub Carrega_Imagens()

	Try

		bar_Menu.ImageList = frm_Principal.img_Menus
		btn_Novo.Image = frm_Principal.img_Menus.Images(000)
		btn_Editar.Image = frm_Principal.img_Menus.Images(001)
		btn_Excluir.Image = frm_Principal.img_Menus.Images(002)
		btn_Pesquisar.Image = frm_Principal.img_Menus.Images(003)
		btn_Imprimir.Image = frm_Principal.img_Menus.Images(004)
		btn_Salvar.Image = frm_Principal.img_Menus.Images(005)
		btn_Cancelar.Image = frm_Principal.img_Menus.Images(006)
		btn_Ajuda.Image = frm_Principal.img_Menus.Images(007)
		btn_Informacao.Image = frm_Principal.img_Menus.Images(008)
		btn_Sair.Image = frm_Principal.img_Menus.Images(009)
		btn_Detalhamento.Image = frm_Principal.img_Menus.Images(010)
		btn_Importar_Doc.Image = frm_Principal.img_Menus.Images(060)
		btn_Fracionamento.Image = frm_Principal.img_Menus.Images(019)
		btn_Importar_Dados.Image = frm_Principal.img_Menus.Images(071)
		btn_Copiar.Image = frm_Principal.img_Menus.Images(031)
		btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
		btn_Status_Perdido.Image = frm_Principal.img_Menus.Images(22)
		btn_Atualiza_Status.Image = frm_Principal.img_Menus.Images(25)
		btn_Voltar_Status.Image = frm_Principal.img_Menus.Images(101)
		btn_Orcamento.Image = frm_Principal.img_Menus.Images(114)

		' The lot-classification button gets an icon and is shown only when the company uses lot
		' control; otherwise it keeps its designer settings.
		If EmpresaUtilizaControleLote = True Then
			btnClassificarLotes.Image = frm_Principal.img_Menus.Images(28)
			btnClassificarLotes.Visible = True
		End If

	Catch ex As Exception
		' An index beyond the list raises an error that stops the remaining assignments.
		Trata_Erros(ex.Message & vbNewLine &
					"Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
	End Try

End Sub

Private Sub Controla_Botoes(ByVal Comando As Byte)

	Try

		frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
		Application.DoEvents()

		Tag = ""

		' A user with no include, delete or alter right gets every field disabled whatever Comando
		' is, and the mode Select is skipped.
		If TbPermissoes.Fields("X_INCLUIR").Value = False And
		   TbPermissoes.Fields("X_EXCLUIR").Value = False And
		   TbPermissoes.Fields("X_ALTERAR").Value = False Then

			Call Habilita_Campo(2, Me)

			btn_Novo.Enabled = False
			btn_Salvar.Enabled = False
			btn_Editar.Enabled = False
			btn_Excluir.Enabled = False

		Else

			Select Case Comando
				Case 1

					' Fields open only with the include right. The delete button set here is
					' overridden just below by the delete right.
					If TbPermissoes.Fields("X_INCLUIR").Value = True Then
						Habilita_Campo(1, Me)
						btn_Salvar.Enabled = True
						btn_Excluir.Enabled = True
					Else
						Habilita_Campo(2, Me)
						btn_Salvar.Enabled = False
						btn_Excluir.Enabled = False
					End If

					Set_Registro_Bloqueado(True, 0, TbPedidos, Me)

					Configura_Campos(Me)

					If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
						btn_Excluir.Enabled = True
						btn_Excluir_Item.Enabled = True
						btn_Excluir_Multiplos.Enabled = True
					Else
						btn_Excluir.Enabled = False
						btn_Excluir_Item.Enabled = False
						btn_Excluir_Multiplos.Enabled = False
					End If

					' Both snapshots become one-element arrays. Case 4 logs changes only when the
					' previous snapshot has more than one element, so the first return to view
					' mode after a new order records no diff.
					ReDim Vetor_Dados_Atual(0)
					ReDim Vetor_Dados_Anterior(0)

					' Promotion, discount and payment-index state from the previous order is
					' cleared so it cannot leak into the new one.
					X_Produto_Promocao = False
					Promocao = Nothing
					Ds_Mensagem_Promocao = ""
					Vl_Desconto_Itens = ""
					Pr_Indice_Forma_Pagamento = Val(0)

					btn_Novo.Enabled = False
					btn_Editar.Enabled = False
					btn_Cancelar.Enabled = True

					btn_Reprocessar_Impostos_Grade_Tributaria.Visible = False

					Call ControlarValoresUnitarios(txt_VlUnitario,
												   txt_VlUnitario_Moeda,
												   txt_ValorUnitarioSt,
												   txt_Moeda.Text)
					ed_VlTotalNF.Text = Val(0)
					ed_NrItens.Text = Val(0)
					ed_VlProdutos.Text = Val(0)
					ed_VlServicos.Text = Val(0)
					ed_VlBase_ICMS.Text = Val(0)
					ed_VlBase_ICMS_Subst.Text = Val(0)
					ed_VlICMS.Text = Val(0)
					ed_VlICMS_Subst.Text = Val(0)
					ed_VlIPI.Text = Val(0)
					ed_Vl_Desconto_Produto.Text = Val(0)
					ed_Vl_Desconto_Servico.Text = Val(0)
					ed_VlTotal_Liquido_Item.Text = Val(0)
					' Dates and time come from the server clock rather than the workstation, using
					' formats 1 and 3.
					txt_DtEmissao.Text = Busca_DataHora_Servidor(1)
					txt_DtEntrega.Text = Busca_DataHora_Servidor(1)
					txt_HrEntrega.Text = Busca_DataHora_Servidor(3)
					txt_Impostos.Text = "Inclusos"
					txt_Validade.Text = "30 Dias"
					lbl_Nota_Fiscal.Text = ""

					Call Get_Cotacao_Moeda()

					frm_Principal.st_Status.Text = "Buscando dados da Filial."
					Application.DoEvents()

					Me.ed_Filial.Text = Codigo_Filial

					' The validating handlers are called directly to fill descriptions as if the
					' user had typed the code. The same e is reused for the status handlers, so a
					' Cancel set here carries over.
					Dim e As New System.ComponentModel.CancelEventArgs()
					Call Me.ed_Filial_Validating(Me, e)

					txt_DescCampo = ""

					frm_Principal.st_Status.Text = "Buscando Fluxograma para Faturamento do Pedido."
					Application.DoEvents()
					' If the company has a billing flowchart, the starting status is its item 1;
					' otherwise it is a status read from the global table with CD_STATUS > 0.
					If Busca_Count("TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Codigo_Empresa) > 0 Then
						frm_Principal.st_Status.Text = "Buscando Status Padrão Fluxograma do Pedido."
						Application.DoEvents()
						Me.ed_Status.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_EMPRESAS_FLUXOGRAMA_FATURAMENTO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_ITEM  = 1", "", "")
						Me.ed_Status_Validating(Me, e)
						txt_DescCampo = ""
					Else
						frm_Principal.st_Status.Text = "Buscando Status."
						Application.DoEvents()
						Me.ed_Status.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS", "TBL_STATUS_GLOBAL", "CD_STATUS > 0", "", "")
						Me.ed_Status_Validating(Me, e)
						txt_DescCampo = ""
					End If

					Call Carrega_Grid_Itens()

					Call Carrega_Grid_Ultima_Venda(0)

					'-- Carrega as configurações da tabela gerais para tabela de pedidos.
					Call Get_Configuracoes_Pedidos_Local()

					' Order settings are loaded before field formatting and lot fields are
					' configured.
					Call Formata_Campos()
					Call ConfiguraCamposLote()

					' Warehouse and packaging controls are enabled only when their flag equals
					' exactly 1.
					If Usa_Controle_por_Almoxarifado = 1 Then
						txt_Almoxarifado.Enabled = True
						lbl_Almoxarifado.Enabled = True
						btn_Almoxarifado.Enabled = True
						lkb_Almoxarifado.Enabled = True
					Else
						txt_Almoxarifado.Enabled = False
						lbl_Almoxarifado.Enabled = False
						btn_Almoxarifado.Enabled = False
						lkb_Almoxarifado.Enabled = False
					End If

					If Usa_Tipo_Embalagem = 1 Then
						txt_Tipo_Embalagem.Enabled = True
						lbl_Tipo_Embalagem.Enabled = True
						btn_Tipo_Embalagem.Enabled = True
						lkb_Tipo_Embalagem.Enabled = True
					Else
						txt_Tipo_Embalagem.Enabled = False
						lbl_Tipo_Embalagem.Enabled = False
						btn_Tipo_Embalagem.Enabled = False
						lkb_Tipo_Embalagem.Enabled = False
					End If

					' The per-user commission, CME and ICMS flags apply only when the user code is
					' nonzero; user 0 keeps the states left by Habilita_Campo and
					' Configura_Campos.
					If Codigo_Usuario <> 0 Then
						If X_Comissao_NF Then
							txt_PrComissao.Enabled = True
						Else
							txt_PrComissao.Enabled = False
						End If
						If X_Altera_CME Then
							lkb_CME.Enabled = True
						Else
							lkb_CME.Enabled = False
						End If
						If X_Altera_CME Then
							txt_CME.Enabled = True
						Else
							txt_CME.Enabled = False
						End If
						If X_Altera_CME Then
							btn_CME.Enabled = True
						Else
							btn_CME.Enabled = False
						End If
						If X_Altera_ICMS Then
							txt_Aliquota_ICMS.Enabled = True
						Else
							txt_Aliquota_ICMS.Enabled = False
						End If
						If X_Altera_ICMS Then
							lab_Aliquota_ICMS.Enabled = True
						Else
							lab_Aliquota_ICMS.Enabled = False
						End If
					End If

					' Default freight and order type are applied only when numeric, and their
					' validators run to fill the matching descriptions.
					If IsNumeric(Cod_Frete_Padrao) Then
						txt_Frete.Text = Cod_Frete_Padrao
						Call txt_Frete_Validating(Me, New System.ComponentModel.CancelEventArgs())
					End If

					If IsNumeric(Cod_Tipo_Pedido_Padrao) Then
						txt_Tipo_Pedido.Text = Cod_Tipo_Pedido_Padrao
						Call txt_Tipo_Pedido_Validating(Me, New System.ComponentModel.CancelEventArgs())
					End If

					Call frm_Principal.ErrorProvider.Clear()

					Call ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, Me.lbkSaldoVendedor, Me.toolTipParaLabel)

					' Any credit-pending authorization from the previous order is cleared.
					Cd_Usuario_Autorizou_Pendencia_Financeira = String.Empty

				Case 3

					' Without the alter right nothing in edit mode changes, and the buttons stay
					' as they were.
					If TbPermissoes.Fields("X_ALTERAR").Value = True Then

						' A True result exits before any field is enabled, which also skips the
						' status reset and the FCP field lock at the end.
						If Set_Registro_Bloqueado(True, 1, TbPedidos, Me) = True Then
							Exit Sub
						Else

							Call Habilita_Campo(1, Me)

							btn_Salvar.Enabled = True
							btn_Editar.Enabled = False

							Call Configura_Campos(Me)

							If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
								btn_Excluir.Enabled = True
								btn_Excluir_Item.Enabled = True
								btn_Excluir_Multiplos.Enabled = True
							Else
								btn_Excluir.Enabled = False
								btn_Excluir_Item.Enabled = False
								btn_Excluir_Multiplos.Enabled = False
							End If

							btn_Cancelar.Enabled = True

							X_Alterou_Valores = False

							Call ControlarValoresUnitarios(Me.txt_VlUnitario,
														   Me.txt_VlUnitario_Moeda,
														   Me.txt_ValorUnitarioSt,
														   Me.txt_Moeda.Text)
							ConfiguraCamposLote()

							If Usa_Controle_por_Almoxarifado = 1 Then
								txt_Almoxarifado.Enabled = True
								lbl_Almoxarifado.Enabled = True
								btn_Almoxarifado.Enabled = True
								lkb_Almoxarifado.Enabled = True
							Else
								txt_Almoxarifado.Enabled = False
								lbl_Almoxarifado.Enabled = False
								btn_Almoxarifado.Enabled = False
								lkb_Almoxarifado.Enabled = False
							End If

							If Usa_Tipo_Embalagem = 1 Then
								txt_Tipo_Embalagem.Enabled = True
								lbl_Tipo_Embalagem.Enabled = True
								btn_Tipo_Embalagem.Enabled = True
								lkb_Tipo_Embalagem.Enabled = True
							Else
								txt_Tipo_Embalagem.Enabled = False
								lbl_Tipo_Embalagem.Enabled = False
								btn_Tipo_Embalagem.Enabled = False
								lkb_Tipo_Embalagem.Enabled = False
							End If

							If X_Comissao_NF Then
								txt_PrComissao.Enabled = True
							Else
								txt_PrComissao.Enabled = False
							End If

							Bloqueia_Aliquota_ICMS()

							Get_Venda_Ordem()

							If Codigo_Usuario <> 0 Then
								If X_Altera_CME Then
									lkb_CME.Enabled = True
								Else
									lkb_CME.Enabled = False
								End If
								If X_Altera_CME Then
									txt_CME.Enabled = True
								Else
									txt_CME.Enabled = False
								End If
								If X_Altera_CME Then
									btn_CME.Enabled = True
								Else
									btn_CME.Enabled = False
								End If
								If X_Altera_ICMS Then
									txt_Aliquota_ICMS.Enabled = True
								Else
									txt_Aliquota_ICMS.Enabled = False
								End If
								If X_Altera_ICMS Then
									lab_Aliquota_ICMS.Enabled = True
								Else
									lab_Aliquota_ICMS.Enabled = False
								End If
							End If

							' The default warehouse is filled only when lbl_ID holds no numeric
							' id.
							If Not IsNumeric(lbl_ID.Text) Then
								If IsNumeric(Cod_Almoxarifado_Padrao) Then
									txt_Almoxarifado.Text = Cod_Almoxarifado_Padrao
									lbl_Almoxarifado.Text = Ds_Almoxarifado_Padrao
								End If
							End If

							If txt_Produto.Enabled = True Then
								txt_Produto.Focus()
							End If

							tab_Principal.SelectedIndex = 0

						End If

					End If

				Case 4

					' Fields are locked again and the buttons follow the rights; the delete button
					' cleared here is then re-enabled by the delete right.
					Call Habilita_Campo(2, Me)
					Call Set_Registro_Bloqueado(True, 2, TbPedidos, Me)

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
					If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
						btn_Excluir.Enabled = True
						btn_Excluir_Item.Enabled = True
						btn_Excluir_Multiplos.Enabled = True
					Else
						btn_Excluir.Enabled = False
						btn_Excluir_Item.Enabled = False
						btn_Excluir_Multiplos.Enabled = False
					End If
					btn_Cancelar.Enabled = False

					Call frm_Principal.ErrorProvider.Clear()

					' A snapshot of the screen is compared with the previous one and written
					' against TBL_PEDIDOS under lbl_Cod. The current snapshot then becomes the
					' baseline for the next save.
					Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

					If Vetor_Dados_Anterior.Length > 1 Then
						Grava_Vetor_Dados_Tela(Me, "TBL_PEDIDOS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
					End If

					Vetor_Dados_Anterior = Vetor_Dados_Atual

			End Select

		End If

		' Every path that reaches here, read-only included, ends with the FCP ST value field
		' disabled.
		frm_Principal.st_Status.Text = "Pronto."

		edVlFcpSt.Enabled = False

	Catch ex As Exception
		Call Trata_Erros(ex.Message & vbNewLine &
						 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
	End Try
End Sub

''' <summary>
''' Printing goes ahead only when the minimum-order check passes; Cod_Relatorio picks one of six
''' layouts.
''' </summary>
Private Sub Relatorio(ByVal Cod_Relatorio As Long)

	Try

		If Verifica_Minimo_Pedido() Then

			' An unsaved order is saved first, and printing stops if it still has no numeric code.
			If Not IsNumeric(lbl_Cod.Text) Then
				Call Gravar(0)
				If Not IsNumeric(lbl_Cod.Text) Then
					Exit Sub
				End If
			ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso
			   btn_Editar.Enabled = False Then
				If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
					Call Gravar(0)
				End If
			ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso
				   btn_Editar.Enabled = True Then

				If X_Exibir_Pendecia_Financeira Then

					' The customer code is converted with CLng; a non-numeric value raises an
					' error that aborts printing through the Catch. Invariant culture keeps the
					' number free of separators in the filter.
					If Get_Pendencias_Cliente(txt_FrPagto.Text, "DT_VENCIMENTO", "SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA", txt_Cliente.Text, "CD_CLIENTE = " & CLng(txt_Cliente.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & " AND VL_SALDO > 0", True, True, "") = True Then
						If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

							frm_Chamou = Me.Name

							Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

							' Printing continues only when the authorization form left
							' X_Autorizou_Credito True; declining the prompt also stops here.
							If X_Autorizou_Credito = True Then
							Else
								Exit Sub
							End If
						Else
							Exit Sub
						End If
					End If

				End If

				' A failed credit limit offers the same authorization, and declining or being
				' refused stops printing.
				If Verifica_Limite_Credito(True, txt_FrPagto.Text, txt_Cliente.Text, ed_VlTotalNF.Text, "TBL_PEDIDOS", Faturamento.OrigemPagamento.Pedidos, lbl_Cod.Text, "") = False Then
					If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

						frm_Chamou = Me.Name

						Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

						If X_Autorizou_Credito = True Then
						Else
							Exit Sub
						End If
					Else
						Exit Sub
					End If
				End If
			End If

			Select Case Cod_Relatorio

				' Layouts 1, 5 and 6 generate payment instalments automatically when that option
				' is on and none exist for the order in txt_Codigo.
				Case 1, 5, 6
					If X_Gerar_Parcelas_Impressao Then
						If Busca_Count("TBL_PEDIDOS_PARCELAS", "CD_PEDIDO = " & txt_Codigo.Text) = 0 Then
							Call GerarPagamentoAutomaticamente()
						End If
					End If
			End Select

			frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
			Application.DoEvents()

			Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

			' The report is filtered to this order; for example, lbl_Cod 1234 gives
			' {SEL_PEDIDOS.CD_PEDIDO} = 1234.
			Ds_Formula_Relatorio = "{SEL_PEDIDOS.CD_PEDIDO} = " & lbl_Cod.Text

			' The frm_Chamou suffix marks which layout was asked for. A code outside 1 to 6 still
			' shows the print settings but opens no report.
			Select Case Cod_Relatorio

				Case 1
					frm_Chamou = Me.Name
					Centra_Relatorio("rel_Pedido.lay",
									  "DADOS DO PEDIDO.",
									  "Relatório de Pedidos", Nothing, "", 0)
				Case 2
					frm_Chamou = Me.Name & "_Romaneio"
					Centra_Relatorio("rel_Romaneio.lay",
									  "DADOS DO ROMANEIO.",
									  "Relatório de Romaneio", Nothing, "", 0)
				Case 3
					frm_Chamou = Me.Name & "_PD_Interno"
					Centra_Relatorio("rel_Pedido_Interno_Faturamento.lay",
									  "DADOS FATURAMENTO.",
									  "Relatório de Pedido Interno de Faturamento", Nothing, "", 0)
				Case 4
					frm_Chamou = Me.Name & "_PD_Ordem_Producao"
					Centra_Relatorio("rel_Pedido_Interno_Ordem_Producao.lay",
									  "DADOS ORDEM PRODUÇÃO.",
									  "Relatório Pedido Interno de Ordem de Produção", Nothing, "", 0)
				Case 5
					frm_Chamou = Me.Name & "_Modelo2"
					Centra_Relatorio("rel_Pedido_Mod2.lay",
									  "DADOS DO PEDIDO.",
									  "Relatório de Pedidos", Nothing, "", 0)
				Case 6
					frm_Chamou = Me.Name & "_Modelo3"
					Centra_Relatorio("rel_Pedido_Mod3.lay",
									  "DADOS DO PEDIDO.",
									  "Relatório de Pedidos", Nothing, "", 0)
			End Select

		End If

	Catch ex As Exception
		' Errors are reported and the report is not opened.
		Call Trata_Erros(ex.Message & vbNewLine &
						 "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
	End Try
End Sub

#End Region

End Class
