' Holds the order form's handlers for invoice generation, marking an order as lost, opening linked
' invoices and several lookups and screens. Most handlers first check that the order code label is
' numeric, which means the order is saved, and show a message or quietly exit when a precondition
' fails. Before opening another form, they set shared values such as frm_Nome, frm_Chamou,
' Codigo_Pesquisado or X_Individual. Database work goes through ADODB recordsets on
' ConexaoBd.CnBanco or through the Busca_Campo_Tabela and retornarValorConsulta helpers.
' Exceptions are sent to Trata_Erros with the failing method's name added to the message.
Imports ADODB
Imports Mivorio.Empresarial.Entities.Faturamento.NotaFiscal
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Pedidos
	Inherits System.Windows.Forms.Form

#Region "btn_Vendedor_Indicador_Venda_Click"

	''' <summary>
	''' The suffixed frm_Nome differs from the plain Me.Name that the vehicle, advance and
	''' price-update buttons set, so this vendor search carries its own tag.
	''' </summary>
	Private Sub btn_Vendedor_Indicador_Venda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Indicador_Venda.Click
		Try

			frm_Nome = Me.Name & "_Vendedor_Indicador_Venda"

			frm_PesqEntidades.Text = "Pesquisa Vendedores"

			Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)

		Catch excpt As Exception
			Call Trata_Erros(excpt.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

#End Region

#Region "btn_Nota_Click"

	''' <summary>
	''' Generates the order's outgoing document in a fixed order: discount permission, order type
	''' rules, serial numbers for controlled items, header tax totals, then the generator chosen by
	''' the order type. Each failed check calls Loading_Fim before it exits, which closes the
	''' loading state opened just below.
	''' </summary>
	Private Sub btn_Nota_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Nota.Click
		Try
			Call Loading_Inicia(False)

			Dim X_PreVenda As Boolean = False
			Dim X_Permite_troca As Boolean = False
			Dim cdDestinoGerarNF As Long = 0


			' TRECHO DE CONTROLE DE DESCONTO MAXIMO POR CONDIÇÃO INICIO
			If controlarLiberacaoDesconto AndAlso Not Verifica_Permissao_Desconto_Vendedor(txt_Codigo.Text, txt_FrPagto.Text, txt_Vendedor.Text, "Pedido") Then
				MsgBox("Desconto não autorizado para este Pedido!", vbExclamation, My.Application.Info.Title)
				Loading_Fim(False)
				Exit Sub
			End If
			' TRECHO DE CONTROLE DE DESCONTO MAXIMO POR CONDIÇÃO FIM

			If IsNumeric(txt_Tipo_Pedido.Text) Then

				frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo Pedido."
				System.Windows.Forms.Application.DoEvents()

				' Both values come from the order type row. With a non-numeric order type they
				' stay 0 and False, so the flow ends at Gera_Nota_Venda with no exchange note.
				cdDestinoGerarNF = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "NR_DESTINO_GERAR_NF", "TBL_TIPO_PEDIDO", "CD_TIPO_PEDIDO = " & txt_Tipo_Pedido.Text, "", "")
				X_Permite_troca = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "X_PERMITE_TROCA", "TBL_TIPO_PEDIDO", "CD_TIPO_PEDIDO = " & txt_Tipo_Pedido.Text, "", "")

				' Traced through the branch below: destination 0 calls Gera_Nota_Venda,
				' destination 1 sets X_PreVenda and calls Gera_Nota_Outras(False), and any other
				' value such as 2 calls Gera_PreVenda.
				If cdDestinoGerarNF = 1 Then
					X_PreVenda = True
				End If

			Else
				' A blank order type is only accepted when this company and branch have a zero
				' setting. Any non-zero setting makes the type mandatory and stops the flow.
				Dim value = retornarValorConsulta(Of Integer)($"SELECT X_OBRIGATORIO_INFORMAR_TIPO_PEDIDO FROM TBL_CONFIGURACOES_PEDIDOS WHERE CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}", 0, False)
				If value <> 0 Then
					MsgBox("Código do Tipo de Pedido é Obrigatório!", vbExclamation, My.Application.Info.Title)
					Loading_Fim(False)
					Exit Sub
				End If
			End If

			Dim SQL As String = ""
			Dim Rc_Item As New Recordset
			With Rc_Item
				Dim rstItensPedido As Recordset
				Dim cdMaterial As Object

				.ActiveConnection = ConexaoBd.CnBanco
				.CursorLocation = CursorLocationEnum.adUseClient

				SQL = "SELECT * FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & lbl_Cod.Text
				Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rc_Item, SQL)

				SQL = String.Empty

				If .RecordCount > 0 Then
					' Para cada Material que já possui Número de Serie informado
					Do Until Rc_Item.EOF
						rstItensPedido = New Recordset
						cdMaterial = Rc_Item.Fields("CD_MATERIAL").Value

						With rstItensPedido
							.ActiveConnection = ConexaoBd.CnBanco
							.CursorLocation = CursorLocationEnum.adUseClient

							SQL = $"SELECT * FROM TBL_MATERIAIS WHERE CD_MATERIAL = {cdMaterial}"
							Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rstItensPedido, SQL)
							Fechar_Recordset(rstItensPedido)
						End With

						' For each item whose material passes ValidarProdutoControleArmamento, at
						' least one serial number must be recorded for that order, material and
						' item. The check rejects only a count of zero.
						If ValidarProdutoControleArmamento(Rc_Item.Fields("CD_MATERIAL").Value) = True Then
							If RetornarNumeroSerie(Rc_Item.Fields("CD_PEDIDO").Value, Rc_Item.Fields("CD_MATERIAL").Value, Rc_Item.Fields("CD_ITEM").Value).Count = 0 Then
								MsgBox($"Para o produto {Rc_Item.Fields("CD_MATERIAL").Value}, é obrigatório o preenchimento total dos números de série. " & vbNewLine &
									   "Acesse o detalhamento do Item para informar o número de série!", vbExclamation, My.Application.Info.Title)
								' Inside the With block this closes Rc_Item before the early exit,
								' the same as the normal close after the loop.
								.Close()
								Loading_Fim(False)
								Exit Sub
							End If
						End If

						Rc_Item.MoveNext()
					Loop
				End If
				.Close()
			End With

			' ATUALIZAR CAMPOS TOTAIS NF CABECALHO
			Call _reformaTributariaServico.CalcularTotaisCabecalho("TBL_PEDIDOS", txt_Codigo.Text, txt_Cliente.Text)

			If X_PreVenda = False Then
				If cdDestinoGerarNF = 0 Then
					' Gerar - Nota Fora do Sistema
					Call Gera_Nota_Venda()
				Else
					' Gerar - Pré-Venda
					Call Gera_PreVenda()
				End If

				' The exchange note is added only on the non-pre-sale branch. On the X_PreVenda
				' branch, Gera_Nota_Outras always receives False, whatever X_Permite_troca holds.
				If X_Permite_troca = True Then
					' Gerar - Nota de Troca
					Call Gera_Nota_Outras(X_Permite_troca)
				End If
			Else
				Call Gera_Nota_Outras(False)
			End If

			Call Loading_Fim(False)
		Catch excpt As Exception
			Call Trata_Erros(excpt.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

#End Region

#Region "txt_Veiculo"

	Private Sub txt_Veiculo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Veiculo.GotFocus
		Call ComFocus(Me, txt_Veiculo, "Código do Veículo.", 1)
	End Sub
	Private Sub txt_Veiculo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Veiculo.LostFocus
		Call SemFocus(Me, txt_Veiculo, 1)
	End Sub
	Private Sub txt_Veiculo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Veiculo.KeyPress
		' Each key passes through Numeros, and the character it returns replaces the typed one.
		e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
	End Sub
	Private Sub txt_Veiculo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Veiculo.KeyDown
		Try
			' Pressing the configured search key opens the same vehicle picker as the button.
			If Variaveis.Cd_Campo_Pesq = e.KeyCode Then
				Call btn_Veiculo_Click(sender, e)
			End If
		Catch excpt As Exception
			Call Trata_Erros(excpt.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub
	''' <summary>
	''' Resolves the typed vehicle code to its description, limited to vehicles of the selected
	''' carrier. A code that does not exist for that carrier shows an error icon and sets e.Cancel,
	''' so focus stays on the field.
	''' </summary>
	Private Sub txt_Veiculo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Veiculo.Validating
		Try
			Dim SQL, SQL_Complemento As String


			' Text equal to txt_DescCampo skips validation entirely.
			If txt_Veiculo.Text = txt_DescCampo Then
				Exit Sub
			End If

			' Vehicles are looked up per carrier, so without a numeric carrier the vehicle and its
			' label are cleared instead of being validated.
			If Not IsNumeric(txt_Transportador.Text) Then
				MsgBox("O Transportador deve ser Informado.", vbExclamation, My.Application.Info.Title)
				txt_Veiculo.Text = ""
				lbl_Veiculo.Text = ""
				Exit Sub
			End If

			If IsNumeric(txt_Veiculo.Text) Then

				frm_Principal.st_Status.Text = "Aguarde... Pesquisando Veículo."
				System.Windows.Forms.Application.DoEvents()

				Dim Rc_TabelaBase As New Recordset
				With Rc_TabelaBase
					.ActiveConnection = ConexaoBd.CnBanco
					.CursorLocation = CursorLocationEnum.adUseClient

					SQL = "SELECT DS_VEICULO FROM DBO.TBL_ENTIDADES_VEICULOS WHERE CD_VEICULO = " & txt_Veiculo.Text & " AND (CD_TRANSPORTADOR = " & txt_Transportador.Text & ") "
					Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rc_TabelaBase, SQL)

					SQL = String.Empty

					If .RecordCount = 0 Then
						Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
						e.Cancel = True
					Else
						lbl_Veiculo.Text = .Fields("DS_VEICULO").Value
						Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "", ErrorIconAlignment.MiddleLeft)
					End If
					.Close()
					Rc_TabelaBase = Nothing
				End With

			Else
				' Empty or non-numeric text clears the description and the error icon without
				' cancelling focus.
				lbl_Veiculo.Text = ""
				Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "", ErrorIconAlignment.MiddleLeft)
			End If
		Catch excpt As Exception
			Call Trata_Erros(excpt.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub
	Private Sub btn_Veiculo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Veiculo.Click
		Try
			' The picker lists vehicles of a carrier, so it needs the carrier code first, just
			' like the Validating handler.
			If Not IsNumeric(txt_Transportador.Text) Then
				MsgBox("O Transportador deve ser Informado.", vbExclamation, My.Application.Info.Title)
				Exit Sub
			End If

			frm_Nome = Me.Name
			Call Centra_Pesquisa(frm_PesqTransportador_Veiculos, "frm_Transportador_Veiculos", False, False)
		Catch excpt As Exception
			Call Trata_Erros(excpt.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

#End Region

#Region "btn_Orcamento_Click"

	Private Sub btn_Orcamento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Orcamento.Click
		Call Gera_Orcamento_Dav()
	End Sub

#End Region

#Region "btn_Status_Perdido_Click"
	''' <summary>
	''' Sets the order to the status flagged as lost. Guards run in order: saved order, no invoiced
	''' fiscal document, user permission, confirmation, an existing lost status and a non-blank
	''' reason. Only after all of them does it write the reason, update the status, cancel any
	''' linked production order and reload the order.
	''' </summary>
	Private Sub btn_Status_Perdido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Status_Perdido.Click
		Try
			If Not IsNumeric(lbl_Cod.Text) Then : Exit Sub : End If

			If ValidarPedidoENotaFaturada() Then
				MsgBox($"Atenção!{vbNewLine}Pedido possui DOCUMENTO FISCAL faturado vinculado, o pedido nao pode ser CANCELADO!", vbInformation, My.Application.Info.Title)
				Exit Sub
			End If

			If X_Permite_Cancelar_Pedido = False Then
				MsgBox($"Atenção!{vbNewLine}Usuário SEM PERMISSÃO para Cancelar Pedido!", vbInformation, My.Application.Info.Title)
				Exit Sub
			End If

			If MsgBox("Confirma Atualizar Status do Pedidos para [PERDIDO]?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
				Exit Sub
			End If

			frm_Principal.st_Status.Text = "Aguarde... Buscando Status de Perdido."
			System.Windows.Forms.Application.DoEvents()

			' BUSCAR STATUS DO TIPO PERDIDO
			Dim cdStatus As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_STATUS", "TBL_STATUS_GLOBAL", "X_PERDIDO = 1", "", "")
			If Not IsNumeric(cdStatus) Then
				MsgBox("Nenhum Status de Perdido Localizado!", vbExclamation, My.Application.Info.Title)
				Exit Sub
			End If

			Dim motivoCancelamentoPedido As String = ""

			motivoCancelamentoPedido = InputBox("Digite o Motivo : ", "Motivo")

			If Trim(motivoCancelamentoPedido) = "" Then
				MsgBox("O Motivo deve ser Informado! Operação não Realizada.", vbCritical, My.Application.Info.Title)
				Exit Sub
			End If

			frm_Principal.st_Status.Text = "Aguarde... Buscando Observação Interna do Pedido."
			System.Windows.Forms.Application.DoEvents()

			Dim DS_OBS_INTERNA As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "DS_OBS_INTERNA", "TBL_PEDIDOS", "CD_PEDIDO = " & lbl_Cod.Text, "", "")
			' Appends the reason to the existing internal note. For example, "Cliente ligou" with
			' reason "sem estoque" becomes "Cliente ligou Motivo Pedido Perdido: sem estoque". An
			' empty note gets no leading space.
			If Trim(DS_OBS_INTERNA) <> "" Then : DS_OBS_INTERNA = DS_OBS_INTERNA & " " : End If
			DS_OBS_INTERNA = DS_OBS_INTERNA & "Motivo Pedido Perdido: " & motivoCancelamentoPedido

			frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Pedido."
			System.Windows.Forms.Application.DoEvents()

			' Single quotes are doubled so an apostrophe in the note stays inside the SQL string
			' literal. The note and the status are written in one UPDATE.
			ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET DS_OBS_INTERNA = '" & Replace(DS_OBS_INTERNA, "'", "''") & "', CD_STATUS = " & cdStatus & " WHERE CD_PEDIDO = " & lbl_Cod.Text)

			' CACELAR A ORDEM DE PRODUÇÃO INDIVIDUAL, SE HOUVER
			Call Cancelar_Ordem_Producao_Vinculada(Me, lbl_Cod.Text, 0)

			MsgBox("Status do Pedido Atualizado com Sucesso!", vbInformation, My.Application.Info.Title)

			' Setting Codigo_Pesquisado before Localizar reloads this same order, so the form
			' shows its new status.
			Codigo_Pesquisado = CLng(lbl_Cod.Text)
			Call Localizar()
		Catch excpt As Exception
			Call Trata_Erros(excpt.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

	''' <summary>
	''' Returns True only when a linked fiscal document exists and its status is FaturadoEntregue.
	''' If no document is found or it has any other status, it returns False. CInt on the code label
	''' is reached only after the caller's IsNumeric check.
	''' </summary>
	Private Function ValidarPedidoENotaFaturada() As Object
		Dim cdPedido As Integer = CInt(lbl_Cod.Text)
		Dim objDados As NotaFiscal = _repositorioFaturamento.ObterStatusNotaFiscalVinculadaPedido(cdPedido)

		If Not IsNothing(objDados) Then
			If objDados.Status = Enums.Faturamento.EStatusLancamento.FaturadoEntregue Then
				Return True
			Else
				Return False
			End If
		Else
			Return False
		End If
	End Function
#End Region

#Region "btn_Imprimir_QuantidadesFaturadas_Click"

	Private Sub btn_Imprimir_QuantidadesFaturadas_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Imprimir_QuantidadesFaturadas.Click
		Call Relatorio(7)
	End Sub

#End Region

	Private Sub btn_Imprimir_ContratoDeVenda_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Imprimir_ContratoDeVenda.Click
		Call Relatorio(8)
	End Sub

#Region "Funções Peso Liquido"

	Private Sub txt_NrPeso_Liquido_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Liquido.GotFocus
		Call ComFocus(Me, txt_NrPeso_Liquido, "Peso Liquido.", 0)
	End Sub
	Private Sub txt_NrPeso_Liquido_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrPeso_Liquido.KeyPress
		' Unlike Numeros on the vehicle field, NumerosD also receives the active control's current
		' text along with the key code.
		e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
	End Sub
	Private Sub txt_NrPeso_Liquido_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Liquido.LostFocus
		Call SemFocus(Me, txt_NrPeso_Liquido, 1)
	End Sub
	Private Sub txt_NrPeso_Liquido_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrPeso_Liquido.Validating
		' Leaving the field reformats the form's fields through Formata_Campos.
		Call Formata_Campos()
	End Sub

#End Region

#Region "Funções Peso Bruto"

	Private Sub txt_NrPeso_Bruto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Bruto.GotFocus
		Call ComFocus(Me, txt_NrPeso_Bruto, "Peso Bruto.", 0)
	End Sub
	Private Sub txt_NrPeso_Bruto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrPeso_Bruto.KeyPress
		e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
	End Sub
	Private Sub txt_NrPeso_Bruto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Bruto.LostFocus
		Call SemFocus(Me, txt_NrPeso_Bruto, 1)
	End Sub
	Private Sub txt_NrPeso_Bruto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrPeso_Bruto.Validating
		Call Formata_Campos()
	End Sub

#End Region

#Region "Detalhamento_OrdemDeProducao_Individual"

	''' <summary>
	''' Does nothing for an unsaved order or when X_Ordem_Producao_Ja_Gerada reports an existing
	''' production order. With lot management and lot control both on, it opens the lot control
	''' screen with X_Individual set True only around that call. Otherwise it generates the
	''' individual production order directly, inside a loading state.
	''' </summary>
	Private Sub btn_Detalhamento_OrdemDeProducao_Individual_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Detalhamento_OrdemDeProducao_Individual.Click

		If IsNumeric(lbl_Cod.Text) = False OrElse X_Ordem_Producao_Ja_Gerada() Then
			Exit Sub
		End If

		If X_Utiliza_Gerenciamento_Lotes And (Variaveis.X_Controle_por_Lote) Then
			frm_Chamou = "Pedidos"

			X_Individual = True
			Call Centra_Pesquisa_Sem_Maximizar(frm_Ordem_Producao_Controle_Lotes)
			X_Individual = False
		Else
			Call Loading_Inicia(False)

			Call Gera_Ordem_Producao_Individual()

			Call Loading_Fim(False)
		End If
	End Sub

#End Region

#Region "btn_GerarAdiantamentoDeClientes_Click"

	Private Sub btn_GerarAdiantamentoDeClientes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_GerarAdiantamentoDeClientes.Click
		Try
			' An advance needs a saved order and a positive invoice total. A non-numeric total
			' makes CDbl throw, and that exception goes to Trata_Erros.
			If Not IsNumeric(lbl_Cod.Text) Then
				Exit Sub
			ElseIf CDbl(ed_VlTotalNF.Text) <= 0 Then
				Exit Sub
			End If

			frm_Nome = Me.Name
			Call CentraMDIFilho(frm_Principal, frm_Financeiro_Conta_Corrente_Transferencias, 2)

		Catch excpt As Exception
			Call Trata_Erros(excpt.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

#End Region

#Region "btn_Imprimir_Etiqueta_Materiais_Click"

	Private Sub btn_Imprimir_Etiqueta_Materiais_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir_Etiqueta_Materiais.Click
		' frm_Chamou is set to this form's name before the labels form is opened as an MDI child.
		frm_Chamou = Me.Name

		Call CentraMDIFilho(frm_Principal, frm_Materiais_Etiquetas, 0)
	End Sub

#End Region

#Region "Funções Quilometro Inicial"
	Private Sub txt_NrQuilometro_Inicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrQuilometro_Inicial.GotFocus
		ComFocus(Me, txt_NrQuilometro_Inicial, "Quilometro Inicial.", 0)
	End Sub
	Private Sub txt_NrQuilometro_Inicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrQuilometro_Inicial.KeyPress
		e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
	End Sub
	Private Sub txt_NrQuilometro_Inicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrQuilometro_Inicial.LostFocus
		SemFocus(Me, txt_NrQuilometro_Inicial, 1)
	End Sub
	Private Sub txt_NrQuilometro_Inicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuilometro_Inicial.Validating
		Try

			' As with the vehicle field, text equal to the txt_DescCampo placeholder skips
			' reformatting.
			If txt_NrQuilometro_Inicial.Text = Variaveis.txt_DescCampo Then
				Exit Sub
			End If

			Call Formata_Campos()

		Catch excpt As Exception
			Call Trata_Erros(excpt.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

#End Region

#Region "Funções Quilometro Final"

	Private Sub txt_NrQuilometro_Final_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrQuilometro_Final.GotFocus
		ComFocus(Me, txt_NrQuilometro_Final, "Quilometro Final.", 0)
	End Sub
	Private Sub txt_NrQuilometro_Final_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrQuilometro_Final.KeyPress
		e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
	End Sub
	Private Sub txt_NrQuilometro_Final_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrQuilometro_Final.LostFocus
		SemFocus(Me, txt_NrQuilometro_Final, 1)
	End Sub
	Private Sub txt_NrQuilometro_Final_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuilometro_Final.Validating
		Try

			' Same placeholder check as the initial kilometre field. Any other text leads to
			' Formata_Campos.
			If txt_NrQuilometro_Final.Text = Variaveis.txt_DescCampo Then
				Exit Sub
			End If

			Call Formata_Campos()

		Catch excpt As Exception
			Call Trata_Erros(excpt.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

#End Region

#Region "btn_Atualiza_VlUnitario_Tabela_Preco_Click"

	Private Sub btn_Atualiza_VlUnitario_Tabela_Preco_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Atualiza_VlUnitario_Tabela_Preco.Click
		Try

			' A True result from Set_Registro_Bloqueado stops the action before the order code is
			' even checked.
			If Set_Registro_Bloqueado(True, 1, TbPedidos, Me) Then
				Exit Sub
			End If

			If Not IsNumeric(lbl_Cod.Text) Then
				Exit Sub
			End If

			frm_Nome = Me.Name
			Call Centra_Pesquisa_Sem_Maximizar(frm_Atualiza_Valor_Item_Tabela_Preco)

		Catch excpt As Exception
			Call Trata_Erros(excpt.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

#End Region

#Region "lbl_Nota_Fiscal"

	''' <summary>
	''' Opens the fiscal document linked to this order. The screen depends on tipoNf. When tipoNf is
	''' 1, it looks in TBL_NOTAS_EMITIDAS and opens frm_Outras_Notas. Otherwise it looks in
	''' TBL_NOTAS_FATURAMENTO and opens frm_Notas_Faturamento. If no document is found, nothing
	''' opens.
	''' </summary>
	Private Sub lbl_Nota_Fiscal_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbl_Nota_Fiscal.LinkClicked
		Try
			Dim cdNota As Integer
			Dim cdLancamento As String

			If Not IsNumeric(lbl_Cod.Text) Then : Exit Sub : End If

			frm_Principal.st_Status.Text = "Aguarde... Pesquisando Nota Fiscal Vinculada."
			System.Windows.Forms.Application.DoEvents()

			If tipoNf = 1 Then
				cdNota = retornarValorConsulta(Of Integer)($"SELECT CD_NOTA FROM TBL_NOTAS_EMITIDAS WHERE CD_PEDIDO = {lbl_Cod.Text}", 0, False)

				' A zero from the query means no issued note references this order, so no screen
				' is opened.
				If cdNota <> 0 Then

					frm_Nome = "CHAMOU_CADASTRO"
					frm_Chamou = Me.Name
					Codigo_Pesquisado = cdNota

					Call CentraMDIFilho(frm_Principal, frm_Outras_Notas, 1)

				End If
			Else
				cdLancamento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_LANCAMENTO", "TBL_NOTAS_FATURAMENTO", $"CD_PEDIDO = {lbl_Cod.Text}", "", "")

				' Example of the wider match: imported orders "12;345" become ";12;345;", which
				' matches order 345 because it sits between semicolons. Order 34 does not match,
				' since it is followed by the digit 5.
				If Not IsNumeric(cdLancamento) Then
					' When no invoice has this order as CD_PEDIDO, the search widens to invoices
					' whose CD_PEDIDOS_IMPORTADOS text holds the order code as a whole number.
					cdLancamento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_LANCAMENTO", "TBL_NOTAS_FATURAMENTO", $"(CD_PEDIDO = {lbl_Cod.Text}) Or (';' + CD_PEDIDOS_IMPORTADOS + ';' Like '%[^0-9]{Trim(lbl_Cod.Text)}[^0-9]%' )", "", "")
				End If

				If IsNumeric(cdLancamento) Then

					' Both branches pass the found code through Codigo_Pesquisado, with frm_Nome
					' set to "CHAMOU_CADASTRO" and frm_Chamou set to this form before the target
					' screen opens.
					frm_Nome = "CHAMOU_CADASTRO"
					frm_Chamou = Me.Name
					Codigo_Pesquisado = CLng(cdLancamento)

					Call CentraMDIFilho(frm_Principal, frm_Notas_Faturamento, 1)

				End If
			End If

		Catch excpt As Exception
			Call Trata_Erros(excpt.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

#End Region

End Class
