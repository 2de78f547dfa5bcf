' Event handlers for the counter order's toolbar buttons, its links to other registration screens
' and its entry fields. State passes through shared globals: frm_Nome and frm_Chamou tell the
' opened screen who called it, and Codigo_Pesquisado carries a code to that screen. Localizar then
' reloads the order from Codigo_Pesquisado after an action. Actions that need a saved order first
' call Gravar(0) when lbl_Cod has no number, or ask to save when the record is being edited. The
' field handlers follow one cycle: ComFocus on entry, a key filter, SemFocus on exit, and
' Validating to look up the description or mark an error through frm_Principal.ErrorProvider.
Imports System.ComponentModel
Imports System.Reflection
Imports ADODB
Imports Mivorio.Empresarial.Utilitarios

''' <summary>
''' Handlers of the counter order's toolbar, links and fields that had none, written as the order
''' screens (frm_Pedidos, frm_Pedidos_Rapido) handle the same controls.
''' </summary>
Partial Public Class frm_Pedidos_Balcao

    Private Sub InformacoesAgropecuariaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InformacoesAgropecuariaToolStripMenuItem.Click
        Try

            ' An unsaved order is saved first; if it still has no code after Gravar(0), for
            ' example because the save failed validation, nothing opens.
            If Not IsNumeric(lbl_Cod.Text) Then

                Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                ' An existing order is offered a save only when the user holds X_ALTERAR and
                ' btn_Editar is disabled; otherwise the data screen opens over what is already
                ' stored.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = vbYes Then _
                            Gravar(0)
                    End If
                End If
            End If

            frm_Chamou = Me.Name

            Centra_Detalhamento(frm_Pedidos_Dados_Agropecuarios, 4)

            ' Codigo_Pesquisado is pointed back at this order so that Localizar reloads it with
            ' whatever the data screen changed.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)

            Localizar()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnClassificarLotes_Click(sender As Object, e As EventArgs) Handles btnClassificarLotes.Click
        Try
            If String.IsNullOrWhiteSpace(txt_Codigo.Text) Then Exit Sub
            If String.IsNullOrWhiteSpace(txt_Status.Text) Then Exit Sub
            ' If(…, False) turns a missing status row into False; a status flagged as finalization
            ' stops lot classification.
            If CBool(If(Busca_Valor_Parametros("SELECT X_FINALIZACAO FROM DBO.TBL_STATUS_GLOBAL WHERE CD_STATUS = ?", CLng(Val(txt_Status.Text))), False)) Then
                Exit Sub
            End If

            ' A status flagged as partial stops it as well.
            If CBool(If(Busca_Valor_Parametros("SELECT X_PARCIAL FROM DBO.TBL_STATUS_GLOBAL WHERE CD_STATUS = ?", CLng(Val(txt_Status.Text))), False)) Then
                Exit Sub
            End If

            ' The lot screen opens only when the company uses lot control, but the order is
            ' reloaded either way.
            If EmpresaUtilizaControleLote Then

                frm_Chamou = Me.Name
                Centra_Pesquisa_Sem_Maximizar(frm_Compras_Solicitacao_Transferencias_Controle_Lotes)
            End If

            ' The reload uses lbl_Cod, while the guards above tested txt_Codigo.
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Localizar()
        Catch ex As Exception
            Trata_Erros(String.Format("{0} {1}Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnEnderecoEntrega_Click(sender As Object, e As EventArgs) Handles btnEnderecoEntrega.Click
        Try
            ' CInt of an empty or non-numeric client throws, and the error is reported through
            ' Trata_Erros.
            lblEnderecoEntrega.Text = _funcoesGenericasEnderecoEntrega.BuscarDescricaoEnderecoEntrega(CInt(txt_Cliente.Text))
            ' The code field takes Codigo_Pesquisado when it is positive and is cleared otherwise.
            txtEnderecoEntrega.Text = If(Codigo_Pesquisado > 0, Codigo_Pesquisado, "")
        Catch ex As Exception
            Trata_Erros(String.Format("{0} {1}Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Both the installment detail button and the multiple payment methods button open the same
    ''' payments view.
    ''' </summary>
    Private Sub btn_Detalhamento_Parcelas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Detalhamento_Parcelas.Click, btnFormasMultiplasPagamento.Click
        Try
            ' A record that Set_Registro_Bloqueado reports as blocked stops the handler before
            ' anything is saved.
            If Set_Registro_Bloqueado(True, 1, TbOrcamentos, Me) Then
                Exit Sub
            End If

            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then Gravar(0)
                End If
            End If

            Variaveis.frm_Chamou = Me.Name

            ' The view model gets origin Pedido, the company, the branch, the order code, the user
            ' and the shared repository instance.
            Dim vmodel = New Mivorio.Empresarial.Design.ViewModels.PagamentosViewModel(Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Pedido, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, CInt(lbl_Cod.Text), Variaveis.Codigo_Usuario, Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, True)
            Mivorio.Empresarial.Design.IntegracaoWindowsForms.ChamarTela(Of Mivorio.Empresarial.Design.ViewModels.PagamentosViewModel)(frm_Principal.boot, vmodel, "Integração ecommerce")

            ' After the payments view closes, the order is reloaded by txt_Codigo so that the new
            ' installments show.
            Variaveis.Codigo_Pesquisado = CLng(txt_Codigo.Text)
            Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Item_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Item.Click
        Try
            ' Removes the item of the current grid row through the grid's own remove button.
            If dgv_Detalhamento.RowCount <= 0 OrElse dgv_Detalhamento.CurrentRow Is Nothing Then Exit Sub
            dgv_Detalhamento_CellContentClick(dgv_Detalhamento, New DataGridViewCellEventArgs(dgv_Detalhamento.Columns("BTN_EXCLUIR_PRODUTO").Index, dgv_Detalhamento.CurrentRow.Index))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_GerarAdiantamentoDeCliente_Click(sender As Object, e As EventArgs) Handles btn_GerarAdiantamentoDeCliente.Click
        Try
            If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
            ' An advance needs a saved order with a positive total; CDbl throws on a non-numeric
            ' total, and that error goes to Trata_Erros.
            If CDbl(ed_VlTotalNF.Text) <= 0 Then Exit Sub

            frm_Nome = Me.Name

            CentraMDIFilho(frm_Principal, frm_Financeiro_Conta_Corrente_Transferencias, 2)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Importar_Doc_Click(sender As Object, e As EventArgs) Handles btn_Importar_Doc.Click
        ' There is no Try here; without a numeric order code nothing opens.
        If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
        frm_Chamou = Me.Name
        Centra_Detalhamento(frm_Importar_Arquivos, 0)
    End Sub

    Private Sub btn_Importar_Lancamentos_Anteriores_Click(sender As Object, e As EventArgs) Handles btn_Importar_Lancamentos_Anteriores.Click
        frm_Nome = Me.Name
        ' Codigo_Pesquisado is reset first, so only a code set while the import screen is open
        ' triggers the reload.
        Codigo_Pesquisado = 0
        Centra_Detalhamento(frm_Importa_Dados_Ultimos_Lancamentos, 1)
        If Codigo_Pesquisado > 0 Then
            Localizar()
        End If
    End Sub

    Private Sub btn_ImprimirPedido_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ImprimirPedido.Click
        Try
            ' Relatorio is called with model 1 here, and with 2 and 3 by the two buttons below.
            Call Relatorio(1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ImprimirPedido_Modelo2_Click(sender As Object, e As EventArgs) Handles btn_ImprimirPedido_Modelo2.Click
        Try

            Call Relatorio(2)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ImprimirPedido_Modelo3_Click(sender As Object, e As EventArgs) Handles btn_ImprimirPedido_Modelo3.Click
        Try

            Call Relatorio(3)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Obra_Click(sender As Object, e As EventArgs) Handles btn_Obra.Click
        Try
            ' The search is tagged with the form name plus "_Obras", unlike the price table
            ' search, which uses the plain form name.
            frm_Nome = Me.Name & "_Obras"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Obras", False, False)
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Reprocessar_Impostos_Grade_Tributaria_Click(sender As Object, e As EventArgs) Handles btn_Reprocessar_Impostos_Grade_Tributaria.Click
        If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
        ' Taxes are reprocessed only while Verifica_Dias_Alterar_Dados allows changes for the
        ' order's registration date.
        If Not Verifica_Dias_Alterar_Dados(Me, lbl_DtCadastro.Text) Then Exit Sub

        Reprocessar_Impostos_Grade_Tributaria(Me, 0, lbl_Cod.Text, txt_Cliente.Text)
    End Sub

	Private Sub btn_Status_Perdido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Status_Perdido.Click
		Try
			If Not IsNumeric(lbl_Cod.Text) Then : Exit Sub : End If

			' The checks run in a fixed order: an invoiced and delivered linked note, then
			' permission, then confirmation, then the lost status, then the reason.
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

			' The status is the CD_STATUS of the TBL_STATUS_GLOBAL row with X_PERDIDO = 1; a
			' non-numeric result means none is configured.
			Dim cdStatus As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_STATUS", "TBL_STATUS_GLOBAL", "X_PERDIDO = 1", "", "")
			If Not IsNumeric(cdStatus) Then
				MsgBox("Nenhum Status de Perdido Localizado!", vbExclamation, My.Application.Info.Title)
				Exit Sub
			End If

			Dim motivoCancelamentoPedido As String = ""

			' InputBox returns an empty string on Cancel, so cancelling counts as a missing
			' reason.
			motivoCancelamentoPedido = InputBox("Digite o Motivo : ", "Motivo")

			If Trim(motivoCancelamentoPedido) = "" Then
				MsgBox("O Motivo deve ser Informado! Operação não Realizada.", vbCritical, My.Application.Info.Title)
				Exit Sub
			End If

			frm_Principal.st_Status.Text = "Aguarde... Buscando Observação Interna do Pedido."
			System.Windows.Forms.Application.DoEvents()

			Dim DS_OBS_INTERNA As String = Convert.ToString(Busca_Valor_Parametros("SELECT DS_OBS_INTERNA FROM DBO.TBL_PEDIDOS WHERE CD_PEDIDO = ?", CLng(lbl_Cod.Text)))
			' Example: internal note "Cliente ausente" and reason "preço" give "Cliente ausente
			' Motivo Pedido Perdido: preço"; an empty note gives "Motivo Pedido Perdido: preço".
			If Trim(DS_OBS_INTERNA) <> "" Then : DS_OBS_INTERNA = DS_OBS_INTERNA & " " : End If
			DS_OBS_INTERNA = DS_OBS_INTERNA & "Motivo Pedido Perdido: " & motivoCancelamentoPedido

			frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Pedido."
			System.Windows.Forms.Application.DoEvents()

			' The status and the note are written in one statement, with no transaction, before
			' the linked production orders are cancelled.
			Executar_Consulta("UPDATE DBO.TBL_PEDIDOS SET DS_OBS_INTERNA = ?, CD_STATUS = ? WHERE CD_PEDIDO = ?", DS_OBS_INTERNA, CLng(cdStatus), CLng(lbl_Cod.Text))

			Call Cancelar_Ordem_Producao_Vinculada(Me, lbl_Cod.Text, 0)

			MsgBox("Status do Pedido Atualizado com Sucesso!", vbInformation, My.Application.Info.Title)

			Codigo_Pesquisado = CLng(lbl_Cod.Text)
			Call Localizar()
		Catch excpt As Exception
			Call Trata_Erros(excpt.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
		End Try
	End Sub

    Private Sub btn_Tabela_Preco_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Tabela_Preco.Click

        Try

            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqTabela_Preco, "frm_Tabela_Precos", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

	Private Sub lbl_Nota_Fiscal_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lbl_Nota_Fiscal.LinkClicked
		Try
			Dim cdNota As Integer
			Dim cdLancamento As String

			If Not IsNumeric(lbl_Cod.Text) Then : Exit Sub : End If

			frm_Principal.st_Status.Text = "Aguarde... Pesquisando Nota Fiscal Vinculada."
			System.Windows.Forms.Application.DoEvents()

			' tipoNf 1 looks in TBL_NOTAS_EMITIDAS; any other value looks in
			' TBL_NOTAS_FATURAMENTO.
			If tipoNf = 1 Then
				' A missing note becomes 0, and nothing opens.
				cdNota = CInt(If(Busca_Valor_Parametros("SELECT CD_NOTA FROM DBO.TBL_NOTAS_EMITIDAS WHERE CD_PEDIDO = ?", CLng(lbl_Cod.Text)), 0))

				If cdNota <> 0 Then

					frm_Nome = "CHAMOU_CADASTRO"
					frm_Chamou = Me.Name
					Codigo_Pesquisado = cdNota

					Call CentraMDIFilho(frm_Principal, frm_Outras_Notas, 1)

				End If
			Else
				cdLancamento = Convert.ToString(Busca_Valor_Parametros("SELECT CD_LANCAMENTO FROM DBO.TBL_NOTAS_FATURAMENTO WHERE CD_PEDIDO = ?", CLng(lbl_Cod.Text)))

				If Not IsNumeric(cdLancamento) Then
					' This fallback also finds invoices that imported the order. The list is
					' wrapped in ';' and the code must have a non-digit on each side. Example:
					' order 125 matches ";120;125;" but not ";1250;".
					cdLancamento = Convert.ToString(Busca_Valor_Parametros("SELECT CD_LANCAMENTO FROM DBO.TBL_NOTAS_FATURAMENTO WHERE CD_PEDIDO = ? OR (';' + CD_PEDIDOS_IMPORTADOS + ';' LIKE ?)", CLng(lbl_Cod.Text), "%[^0-9]" & Trim(lbl_Cod.Text) & "[^0-9]%"))
				End If

				If IsNumeric(cdLancamento) Then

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

    Private Sub lkb_Carteira_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Carteira.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        ' From here on, each link sets frm_Nome to "CHAMOU_CADASTRO" and passes the field's code
        ' only when it is numeric; otherwise Codigo_Pesquisado keeps whatever it held before.
        If IsNumeric(txt_Carteira.Text) = True Then Variaveis.Codigo_Pesquisado = txt_Carteira.Text
        Call CentraMDIFilho(frm_Principal, frm_Carteira, 0)
    End Sub

    Private Sub lkb_Cliente_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Cliente.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Cliente.Text) = True Then Variaveis.Codigo_Pesquisado = txt_Cliente.Text

        Call Procedures.Get_Tela_Padrao(0)
    End Sub

    Private Sub lkb_Forma_Pagamento_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Forma_Pagamento.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_FrPagto.Text) Then
            Variaveis.Codigo_Pesquisado = txt_FrPagto.Text
        End If
        Procedures.CentraMDIFilho(frm_Principal, frm_Forma_Pagamento, 0)
    End Sub

    Private Sub lkb_Indicador_Venda_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Indicador_Venda.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Vendedor_Indicador_Venda.Text) = True Then Variaveis.Codigo_Pesquisado = txt_Vendedor_Indicador_Venda.Text
        Call CentraMDIFilho(frm_Principal, frm_Vendedor, 0)
    End Sub

    Private Sub lkb_Lote_LinkClicked(ByVal sender As System.Object, _
                                    ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) _
                    Handles lkb_Lote.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(txt_Lote.Text) Then
            Codigo_Pesquisado = txt_Lote.Text
        End If
        ' The field's current error is kept so that it can be restored if the modal lot screen
        ' returns with the field still showing the placeholder text.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Lote))

        CentraMDIFilho_Modal(frm_Lotes)

        If txt_Lote.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        Else

            If IsNumeric(txt_Lote.Text) Then
                Dim ee As New System.ComponentModel.CancelEventArgs
                ' When a code came back, the field's Validating handler is called directly to
                ' refresh its description; the Cancel value it sets is not read.
                txt_Lote_Validating(Me, ee)
                txt_Lote.Focus()
            End If

        End If

    End Sub

    Private Sub lkb_Moeda_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Moeda.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Moeda.Text) = True Then Variaveis.Codigo_Pesquisado = txt_Moeda.Text
        Call CentraMDIFilho(frm_Principal, frm_Financeiro_Moedas, 0)
    End Sub

    Private Sub lkb_Obra_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Obra.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Obra.Text) = True Then Variaveis.Codigo_Pesquisado = txt_Obra.Text
        Call CentraMDIFilho(frm_Principal, frm_Obras, 0)
    End Sub

    Private Sub lkb_Produto_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Produto.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(txt_Produto.Text) = True Then Codigo_Pesquisado = txt_Produto.Text
        ' The same save-error, open-modal, restore-or-validate sequence as the lot link, here for
        ' the product.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(Me.txt_Produto))
        CentraMDIFilho_Modal(frm_Materiais)

        If txt_Produto.Text = txt_DescCampo Then

            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Produto, txt_Provider, ErrorIconAlignment.MiddleLeft)

        ElseIf IsNumeric(txt_Produto.Text) = True Then

            Dim X_Cancel As New System.ComponentModel.CancelEventArgs
            txt_Produto_Validating(Me, X_Cancel)

            txt_Produto.Focus()

        End If

    End Sub

    Private Sub lkb_Tabela_Preco_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Tabela_Preco.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        Variaveis.frm_Chamou = Me.Name
        If IsNumeric(txt_Tabela_Preco.Text) Then Variaveis.Codigo_Pesquisado = txt_Tabela_Preco.Text
        Call CentraMDIFilho(frm_Principal, frm_Tabela_Precos, 0)
    End Sub

    Private Sub lkb_Tipo_Embalagem_LinkClicked(ByVal sender As System.Object, _
                                    ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) _
                    Handles lkb_Tipo_Embalagem.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(txt_Tipo_Embalagem.Text) Then
            Codigo_Pesquisado = txt_Tipo_Embalagem.Text
        End If
        ' The same sequence for the packaging type.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Tipo_Embalagem))

        CentraMDIFilho_Modal(frm_Tipo_Embalagem)

        If txt_Tipo_Embalagem.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Embalagem, txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        Else

            If IsNumeric(txt_Tipo_Embalagem.Text) Then
                Dim ee As New System.ComponentModel.CancelEventArgs
                txt_Tipo_Embalagem_Validating(Me, ee)
                txt_Tipo_Embalagem.Focus()
            End If

        End If

    End Sub

    Private Sub lkb_Tipo_Pedido_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Tipo_Pedido.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Tipo_Pedido.Text) = True Then Variaveis.Codigo_Pesquisado = txt_Tipo_Pedido.Text
        Call CentraMDIFilho(frm_Principal, frm_Tipo_Pedido, 0)
    End Sub

    Private Sub lkb_Transportador_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Transportador.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Transportador.Text) = True Then Variaveis.Codigo_Pesquisado = txt_Transportador.Text
        Call CentraMDIFilho(frm_Principal, frm_Transportador, 0)
    End Sub

    Private Sub lkb_Vendedor_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Vendedor.LinkClicked
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Vendedor.Text) = True Then Variaveis.Codigo_Pesquisado = txt_Vendedor.Text
        Call CentraMDIFilho(frm_Principal, frm_Vendedor, 0)
    End Sub

    Private Sub txtEnderecoEntrega_Validating(sender As Object, e As CancelEventArgs) Handles txtEnderecoEntrega.Validating
        ' The address is validated only when a client is filled in; the client text is converted
        ' with CInt.
        If txt_Cliente.Text <> "" Then _funcoesGenericasEnderecoEntrega.ValidarEnderecoEntrega(txtEnderecoEntrega, lblEnderecoEntrega, CInt(txt_Cliente.Text))
    End Sub

    Private Sub txt_Motivo_VlUnitario_GotFocus(sender As Object, e As EventArgs) Handles txt_Motivo_VlUnitario.GotFocus
        ComFocus(Me, txt_Motivo_VlUnitario, "Motivo Valor Unitário Abaixo Valor Mínimo Permitido", 0)
    End Sub

    Private Sub txt_Motivo_VlUnitario_LostFocus(sender As Object, e As EventArgs) Handles txt_Motivo_VlUnitario.LostFocus
        SemFocus(Me, txt_Motivo_VlUnitario, 1)
    End Sub

    Private Sub txt_Motivo_VlUnitario_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Motivo_VlUnitario.Validating

        ' The placeholder text that ComFocus shows counts as untouched and is not validated.
        If txt_Motivo_VlUnitario.Text = txt_DescCampo Then Exit Sub

        If Trim(txt_Motivo_VlUnitario.Text) = "" Then

            ' An empty reason gets an error icon, but e.Cancel is not set, so focus can still
            ' leave the field.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Motivo Valor Unitário é Obrigatório.", ErrorIconAlignment.MiddleLeft)

        Else

            Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)

        End If

    End Sub

    Private Sub txt_NrOrdemCompra_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrOrdemCompra.GotFocus
        Call ComFocus(Me, txt_NrOrdemCompra, "Número da Ordem de Compra.", 1)
    End Sub

    Private Sub txt_NrOrdemCompra_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrOrdemCompra.KeyPress
        ' Letras filters each key; its second argument is False here and in the other order-number
        ' fields.
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_NrOrdemCompra_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrOrdemCompra.LostFocus
        Call SemFocus(Me, txt_NrOrdemCompra, 1)
    End Sub

    Private Sub txt_NrOrdemCompra_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrOrdemCompra.Validating
        If txt_NrOrdemCompra.Text = Variaveis.txt_DescCampo Then Exit Sub
        ' An empty order number keeps any earlier error; only a filled field clears it.
        If Trim(txt_NrOrdemCompra.Text) = "" Then Exit Sub
        Provider_Erro(frm_Principal.ErrorProvider, txt_NrOrdemCompra, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
    End Sub

	Private Sub txt_NrPeso_Bruto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Bruto.GotFocus
		Call ComFocus(Me, txt_NrPeso_Bruto, "Peso Bruto.", 0)
	End Sub

	Private Sub txt_NrPeso_Bruto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrPeso_Bruto.KeyPress
		' NumerosD filters the key against the text of the focused control, which is this field
		' while it is being typed in.
		e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
	End Sub

	Private Sub txt_NrPeso_Bruto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Bruto.LostFocus
		Call SemFocus(Me, txt_NrPeso_Bruto, 1)
	End Sub

	Private Sub txt_NrPeso_Bruto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrPeso_Bruto.Validating
		' Formata_Campos reformats the fields after each weight is entered.
		Call Formata_Campos()
	End Sub

	Private Sub txt_NrPeso_Liquido_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Liquido.GotFocus
		Call ComFocus(Me, txt_NrPeso_Liquido, "Peso Liquido.", 0)
	End Sub

	Private Sub txt_NrPeso_Liquido_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrPeso_Liquido.KeyPress
		e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
	End Sub

	Private Sub txt_NrPeso_Liquido_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Liquido.LostFocus
		Call SemFocus(Me, txt_NrPeso_Liquido, 1)
	End Sub

	Private Sub txt_NrPeso_Liquido_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrPeso_Liquido.Validating
		Call Formata_Campos()
	End Sub

    Private Sub txt_Obra_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Obra.GotFocus
        ComFocus(Me, txt_Obra, "Código do Obra.", 1)
    End Sub

    Private Sub txt_Obra_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Obra.KeyDown
        Try
            ' The search key Cd_Campo_Pesq opens the same work search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Obra_Click(sender, e)
            End If
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Obra_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Obra.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Obra_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Obra.LostFocus
        SemFocus(Me, txt_Obra, 1)
    End Sub

    Private Sub txt_Obra_Validating(sender As Object, e As CancelEventArgs) Handles txt_Obra.Validating
        Try
            If txt_Obra.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Obra.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."
                System.Windows.Forms.Application.DoEvents()
                ' Busca_Valor_Parametros gives Nothing when no row matches, which is treated as an
                ' unknown code.
                Dim Descricao As Object = Busca_Valor_Parametros("SELECT DS_OBRA FROM DBO.TBL_OBRAS WHERE CD_OBRA = ?", CLng(txt_Obra.Text))
                If Descricao Is Nothing Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancel keeps focus on the field until a known work code is typed or the
                    ' field is cleared.
                    e.Cancel = True
                Else
                    lbl_Obra.Text = CStr(Descricao)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' An empty or non-numeric code clears the description and the error instead of
                ' failing.
                lbl_Obra.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tabela_Preco_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tabela_Preco.GotFocus
        ComFocus(Me, txt_Tabela_Preco, "Código da Tabela de Preços.", 1)
    End Sub

    Private Sub txt_Tabela_Preco_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tabela_Preco.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Tabela_Preco_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Tabela_Preco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tabela_Preco.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Tabela_Preco_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tabela_Preco.LostFocus
        SemFocus(Me, txt_Tabela_Preco, 1)
    End Sub

    Private Sub txt_Tabela_Preco_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tabela_Preco.Validating
        Try
            If txt_Tabela_Preco.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Tabela_Preco.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço."
                System.Windows.Forms.Application.DoEvents()
                ' Only active price tables match, as on the simplified service order.
                Dim Descricao As Object = Busca_Valor_Parametros("SELECT DS_TABELA_PRECO FROM DBO.TBL_TABELA_PRECOS WHERE CD_TABELA_PRECO = ? AND X_ATIVO = 1", CLng(txt_Tabela_Preco.Text))
                ' An inactive table is filtered out by the query above, so it is reported as not
                ' found and keeps focus on the field.
                If Descricao Is Nothing Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Tabela_Preco.Text = CStr(Descricao)
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                lbl_Tabela_Preco.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_Pedido_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Tipo_Pedido.GotFocus
        ComFocus(Me, txt_Tipo_Pedido, "Código do Tipo de Pedido.", 1)
    End Sub

    Private Sub txt_Tipo_Pedido_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_Pedido.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Tipo_Pedido_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Tipo_Pedido.LostFocus
        SemFocus(Me, txt_Tipo_Pedido, 1)
    End Sub

    Private Sub txt_ValorUnitarioSt_GotFocus(sender As Object, e As EventArgs) Handles txt_ValorUnitarioSt.GotFocus
        Call Procedures.ComFocus(Me, txt_ValorUnitarioSt, "Valor Unitário St.", 0)
    End Sub

    Private Sub txt_ValorUnitarioSt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_ValorUnitarioSt.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_ValorUnitarioSt_LostFocus(sender As Object, e As EventArgs) Handles txt_ValorUnitarioSt.LostFocus
        Call Procedures.SemFocus(Me, txt_ValorUnitarioSt, 1)
    End Sub

    Private Sub txt_ValorUnitarioSt_Validating(sender As Object, e As CancelEventArgs) Handles txt_ValorUnitarioSt.Validating
        ' AtualizarValorUnitarioSt runs each time the tax-substitution unit value is left.
        AtualizarValorUnitarioSt()
    End Sub

    Private Sub txt_VlUnitario_TextChanged(sender As Object, e As EventArgs) Handles txt_VlUnitario.TextChanged
        ' Every edit of the unit value, including edits made by code, updates
        ' valorUnitarioSugerido.
        valorUnitarioSugerido = Funcoes.ToDecimal(txt_VlUnitario.Text)
    End Sub

    Private Sub dgv_Pedidos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Pedidos.Click
        ' A click on the order grid loads the selected order's items, and only when the grid has
        ' rows.
        If dgv_Pedidos.RowCount > 0 Then Call Pesquisar_Pedidos_Itens()
    End Sub

    Private Sub btn_Rastramento_Click(sender As Object, e As EventArgs) Handles btn_Rastramento.Click
        Try
            ' Lists the documents made from this order: invoices (also those that imported it),
            ' other notes and quotes, as the order screen's trace does.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Buscando Documentos Vinculados."
            System.Windows.Forms.Application.DoEvents()

            Dim Rastreamento As String = ""
            ' The order is matched in CD_PEDIDOS_IMPORTADOS between semicolons. Example: order 125
            ' gives "%;125;%", which matches the list "120;125" once it is wrapped as ";120;125;".
            Dim Tb As ADODB.Recordset = Executar_Consulta("SELECT CD_LANCAMENTO, NR_DOCUMENTO FROM DBO.TBL_NOTAS_FATURAMENTO WHERE CD_PEDIDO = ? OR (';' + CD_PEDIDOS_IMPORTADOS + ';' LIKE ?)", CLng(lbl_Cod.Text), "%;" & Trim(lbl_Cod.Text) & ";%")
            Do While Not Tb.EOF
                Rastreamento &= "Nota Fiscal de Venda Nr.: " & Tb.Fields("NR_DOCUMENTO").Value & vbTab & "  Lançamento Nr.: " & Tb.Fields("CD_LANCAMENTO").Value & vbCrLf
                Tb.MoveNext()
            Loop
            Tb.Close()

            Tb = Executar_Consulta("SELECT CD_NOTA, NR_DOCUMENTO FROM DBO.TBL_NOTAS_EMITIDAS WHERE CD_PEDIDO = ?", CLng(lbl_Cod.Text))
            Do While Not Tb.EOF
                Rastreamento &= "Outras Notas Nr.: " & Tb.Fields("NR_DOCUMENTO").Value & "   Lançamento Nr.: " & Tb.Fields("CD_NOTA").Value & vbCrLf
                Tb.MoveNext()
            Loop
            Tb.Close()

            Tb = Executar_Consulta("SELECT CD_ORCAMENTO FROM DBO.TBL_ORCAMENTOS WHERE CD_PEDIDO = ?", CLng(lbl_Cod.Text))
            Do While Not Tb.EOF
                Rastreamento &= "Lançamento em Orçamentos Nr.: " & Tb.Fields("CD_ORCAMENTO").Value & vbCrLf
                Tb.MoveNext()
            Loop
            Tb.Close()

            frm_Principal.st_Status.Text = "Pronto."
            ' An empty result across all three tables shows "NENHUM REGISTRO LOCALIZADO!".
            If Trim(Rastreamento) <> "" Then
                MsgBox("Detalhes do Rastreamento." & vbCrLf & vbCrLf & Rastreamento, vbInformation, My.Application.Info.Title)
            Else
                MsgBox("NENHUM REGISTRO LOCALIZADO!", vbExclamation, My.Application.Info.Title)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Multiplos_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplos.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' Items of an invoiced order are not removed.
            Dim Lancamento As Object = Busca_Valor_Parametros("SELECT CD_LANCAMENTO FROM DBO.TBL_NOTAS_FATURAMENTO WHERE CD_PEDIDO = ?", CLng(lbl_Cod.Text))
            If Lancamento IsNot Nothing Then
                MsgBox("Existe Nota Fiscal de Venda Vinculada ao Pedido Atual!" & vbCrLf &
                       "Impossível Excluir Itens." & vbCrLf &
                       "Lançamento de Venda Vinculado: " & Lancamento, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            frm_Nome = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Exclusao_Multipla_Itens)

            ' After the deletion screen the steps run in order: lot availability is reloaded, the
            ' remaining items are renumbered, the grid and totals are redrawn, the subgroup
            ' quantity discounts are recalculated, and the order is reloaded.
            CarregarLotesQuantidadeIndisponivel(txt_Codigo.Text, "TBL_PEDIDOS_ITENS", LotesIndisponiveis)
            ' The renumbering is limited to this order's rows by its CD_PEDIDO filter.
            ReordenarCodigoItens("TBL_PEDIDOS_ITENS", $"CD_PEDIDO = {CLng(lbl_Cod.Text)}")
            Carrega_Grid_Itens()
            Carrega_Totais_NF()
            _pedidoServico.RecalcularDescontoQuantidadeSubGrupoItensNota(CInt(lbl_Cod.Text))
            Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            ' The code typed only searches: an order of this company is loaded, another code is
            ' refused and the screen starts a new record, as on the order screen.
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub
            If Not IsNumeric(txt_Codigo.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            System.Windows.Forms.Application.DoEvents()

            ' The lookup is limited to the current company, so a code from another company counts
            ' as not found.
            Dim Pedido As Object = Busca_Valor_Parametros("SELECT CD_PEDIDO FROM DBO.TBL_PEDIDOS WHERE CD_PEDIDO = ? AND CD_EMPRESA = ?", CLng(txt_Codigo.Text), CLng(Codigo_Empresa))
            If Pedido IsNot Nothing Then
                Codigo_Pesquisado = CLng(Pedido)
                Localizar()
            Else
                MsgBox("Nenhum Registro Localizado!" & vbCrLf & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                If txt_Codigo.Enabled Then txt_Codigo.Focus()
                ' The search code is cleared before Novo(0) starts the new record.
                txt_Codigo.Text = "" : Novo(0)
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Motivo_VlUnitario_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Motivo_VlUnitario.KeyDown
        ' Enter on the reason, the last field of the item, saves the item as the unit value does.
        If Not txt_PrReducao.Enabled AndAlso e.KeyCode = Keys.Enter Then
            ' Formata_Campos normalizes the item fields before the save is confirmed.
            Formata_Campos()
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call GravarItens()
        End If
    End Sub

    Private Sub txt_PrDescontoItem_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrDescontoItem.Validating
        Try
            If txt_PrDescontoItem.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()
            ' The item's discount value follows its percentage over the item total.
            txt_VlDescontoItem.Text = (ed_VlTotal.Text) * (txt_PrDescontoItem.Text / 100)
            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlDescontoItem_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlDescontoItem.KeyPress
        ' Without a numeric product the key is marked handled and does not reach the field.
        If Not IsNumeric(txt_Produto.Text) Then e.Handled = True
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_VlDescontoItem_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_VlDescontoItem.KeyDown
        ' Enter saves only when the reduction and unit value fields are disabled and the reason is
        ' hidden, so that this is the last field of the item.
        If Not txt_PrReducao.Enabled AndAlso Not txt_VlUnitario.Enabled AndAlso Not txt_Motivo_VlUnitario.Visible AndAlso e.KeyCode = Keys.Enter Then
            Formata_Campos()
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call GravarItens()
        End If
    End Sub

    Private Sub txt_VlDescontoItem_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlDescontoItem.Validating
        Try
            If txt_VlDescontoItem.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()
            ' The percentage follows the value typed over the item total.
            If CDbl(ed_VlTotal.Text) > 0 Then txt_PrDescontoItem.Text = CDbl(txt_VlDescontoItem.Text) / CDbl(ed_VlTotal.Text) * 100
            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NroPedidoCompra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NroPedidoCompra.KeyPress
        ' The same Letras filter is used for the purchase order number.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NroItemOrdemCompra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NroItemOrdemCompra.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NroItemOrdemCompra_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NroItemOrdemCompra.KeyDown
        ' Enter saves the item under the same three conditions as on the discount value.
        If Not txt_PrReducao.Enabled AndAlso Not txt_VlUnitario.Enabled AndAlso Not txt_Motivo_VlUnitario.Visible AndAlso e.KeyCode = Keys.Enter Then
            Formata_Campos()
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call GravarItens()
        End If
    End Sub

    ''' <summary>True when the invoice linked to this order is invoiced and delivered.</summary>
    Private Function ValidarPedidoENotaFaturada() As Boolean
        ' CInt(lbl_Cod.Text) needs a numeric code; btn_Status_Perdido_Click checks this before
        ' calling.
        Dim objDados = _repositorioFaturamento.ObterStatusNotaFiscalVinculadaPedido(CInt(lbl_Cod.Text))
        ' No linked note (Nothing) gives False, and so does any status other than
        ' FaturadoEntregue.
        Return Not IsNothing(objDados) AndAlso objDados.Status = Enums.Faturamento.EStatusLancamento.FaturadoEntregue
    End Function

    Private Sub lkb_Almoxarifado_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Almoxarifado.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(txt_Almoxarifado.Text) Then
            ' Unlike the other links, the code is converted with CLng before it is passed.
            Codigo_Pesquisado = CLng(txt_Almoxarifado.Text)
        End If
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Almoxarifado))
        CentraMDIFilho_Modal(frm_Materiais_Almoxarifado)
        If txt_Almoxarifado.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If
        If IsNumeric(txt_Almoxarifado.Text) Then
            Dim e1 As New CancelEventArgs
            ' As with the lot and product links, Validating is called directly to refresh the
            ' warehouse description, and the field takes focus afterwards.
            txt_Almoxarifado_Validating(Me, e1)
            txt_Almoxarifado.Focus()
        End If
    End Sub

End Class
