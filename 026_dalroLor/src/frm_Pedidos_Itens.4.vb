' Handles the order-item form's editing states and actions: which fields and buttons are enabled
' for each mode and permission, plus the report, edit, cancel, delete and save flows for one item.
' Controla_Botoes is the hub. Alterar enters edit mode through it, Cancelar returns to new-item
' mode or reloads the saved item, and Excluir removes the item and recalculates the order.
' GravarItens chooses between the automatic-lot checks and a direct Gravar call. Form-level state
' such as the screen snapshots, promotion fields, LotesIndisponiveis and Linha_Atual carries over
' from one of these calls to the next.
Imports System.ComponentModel
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Design.Enumeradores
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Pedidos_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Comando picks the mode: 1 prepares a new item, 3 opens the current item for editing, and 4
    ''' returns to read-only. Any other value skips the Select and runs only the closing status and
    ''' finalized-order steps. If the user lacks all three permissions, fields and the
    ''' Novo/Salvar/Editar/Excluir buttons are disabled whatever Comando is, but btn_Excluir_Item
    ''' and btn_Excluir_Multiplos keep their current state.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status label repaint before the work that follows.
            Application.DoEvents()

            Tag = ""
            ' And does not short-circuit, so all three permission fields are read on every call.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        ' In new-item mode, btn_Excluir first follows X_INCLUIR here, but the
                        ' X_EXCLUIR block below sets it again, so X_EXCLUIR decides its final
                        ' state.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False

                        End If
                        ' The quantity tracker is reset to "0" before Configura_Campos runs, so a
                        ' fresh item starts without a previous quantity.
                        NrQuantidadeAtual = "0"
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
                        ' Both snapshots get length 1. Mode 4 writes the audit only when the
                        ' previous snapshot is longer than 1, so the first mode-4 call after a new
                        ' item only stores a snapshot, and the comparison starts on the next call.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        ' Promotion state is cleared so a previous product's promotion, message or
                        ' unit price cannot carry into the new item.
                        X_Produto_Promocao = False
                        Promocao = Nothing
                        Ds_Mensagem_Promocao = ""
                        Vl_Unitario_Anterior = 0

                        ed_VlTotal_Liquido_Item.Text = 0
                        lbl_Tabela_Preco.Text = ""
                        lbl_Tabela_Preco_Nome.Text = ""
                        Cod_Tabela_Preco_Validar = ""

                        ed_AliquotaICMS_ST.Text = 0
                        ed_PrMargem_ST.Text = 0

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' The header currency from frm_Pedidos goes in here, and the enabled state
                        ' of txt_VlUnitario_Moeda after this call decides whether the currency
                        ' columns below are shown.
                        Call Procedures.ControlarValoresUnitarios(txt_VlUnitario, txt_VlUnitario_Moeda, txt_ValorUnitarioSt, frm_Pedidos.txt_Moeda.Text)
                        If txt_Produto.Enabled = True Then
                            txt_Produto.Focus()
                        End If

                        If txt_VlUnitario_Moeda.Enabled = False Then
                            dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").Visible = False
                            dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").Visible = False
                        Else
                            dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").Visible = True
                            dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").Visible = True
                        End If

                        txt_Motivo_VlUnitario.Visible = False
                        lab_Motivo_VlUnitario.Visible = False

                        ' The next item number comes from the highest CD_ITEM for this order. The
                        ' order code is concatenated directly into the filter, so
                        ' frm_Pedidos.lbl_Cod must hold a numeric code.
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_PEDIDOS_ITENS", "CD_PEDIDO = " & frm_Pedidos.lbl_Cod.Text)

                        ' Header data, seller/customer and sale-order data are loaded before
                        ' Formata_Campos so the formatting sees the filled values.
                        Call Carrega_Dados_Cabecalho()

                        Call Get_Vendedor_Cliente()

                        Call Get_Venda_Ordem()

                        Formata_Campos()

                        ' A blank CancelEventArgs is created only so the validating handler can be
                        ' called directly.
                        Dim e As New System.ComponentModel.CancelEventArgs
                        ' When the logged user is linked to a seller, that code is filled,
                        ' validated through txt_Vendedor_Validating and then locked with its
                        ' lookup button. Otherwise the seller fields are left empty.
                        If Codigo_Usuario_Vendedor > 0 Then
                            txt_Vendedor.Text = Codigo_Usuario_Vendedor
                            txt_DescCampo = ""
                            frm_Principal.st_Status.Text = "Aguarde... Buscando Vendedor."
                            txt_Vendedor_Validating(Me, e)
                            txt_Vendedor.Enabled = False
                            btn_Vendedor.Enabled = False
                        Else
                            txt_Vendedor.Text = ""
                            lbl_Vendedor.Text = ""
                        End If

                        ' Lot fields depend on the product code. With an empty or non-numeric
                        ' product, produto 0 is checked.
                        ConfiguraCamposLote()

                        ' Warehouse controls are enabled only when warehouse control is set to 1
                        ' and the user is allowed to pick a warehouse.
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

                        ' The default warehouse is prefilled only when its code is numeric, so an
                        ' unset default leaves the fields as they are.
                        If IsNumeric(Cod_Almoxarifado_Padrao) Then
                            txt_Almoxarifado.Text = Cod_Almoxarifado_Padrao
                            lbl_Almoxarifado.Text = Ds_Almoxarifado_Padrao
                        End If

                        ' The discount panels are only ever disabled here. When discounts are
                        ' permitted, they keep whatever state earlier calls gave them.
                        If X_Permite_Desconto = False Then
                            pnlPrDesconto.Enabled = False
                            pnlVlDesconto.Enabled = False
                        End If

                        ' The commission, CME and ICMS controls are set by user flags only when
                        ' Codigo_Usuario is non-zero. For user 0 they keep the state set by
                        ' Habilita_Campo.
                        If Codigo_Usuario <> 0 Then
                            If X_Comissao_NF = True Then
                                txt_PrComissao.Enabled = True
                            Else
                                txt_PrComissao.Enabled = False
                            End If

                            ' The CME link, text box and button all follow the same X_Altera_CME
                            ' flag.
                            If X_Altera_CME = True Then
                                lkb_CME.Enabled = True
                            Else
                                lkb_CME.Enabled = False
                            End If
                            If X_Altera_CME = True Then
                                txt_CME.Enabled = True
                            Else
                                txt_CME.Enabled = False
                            End If
                            If X_Altera_CME = True Then
                                btn_CME.Enabled = True
                            Else
                                btn_CME.Enabled = False
                            End If

                            If X_Altera_ICMS = True Then
                                txt_Aliquota_ICMS.Enabled = True
                            Else
                                txt_Aliquota_ICMS.Enabled = False
                            End If
                            If X_Altera_ICMS = True Then
                                lab_Aliquota_ICMS.Enabled = True
                            Else
                                lab_Aliquota_ICMS.Enabled = False
                            End If
                        End If

                        ' The field description and any error icons are cleared so the new item
                        ' starts without leftover validation marks.
                        txt_DescCampo = ""
                        frm_Principal.ErrorProvider.Clear()
                    ' Edit mode does nothing without X_ALTERAR. Unlike mode 1, it keeps the loaded
                    ' item values, assigns no new item number and sets commission from
                    ' X_Comissao_NF whatever Codigo_Usuario is.
                    Case 3
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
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
                            Call Procedures.ControlarValoresUnitarios(txt_VlUnitario, txt_VlUnitario_Moeda, txt_ValorUnitarioSt, frm_Pedidos.txt_Moeda.Text)
                            btn_Cancelar.Enabled = True

                            ConfiguraCamposLote()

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

                            If txt_VlUnitario_Moeda.Enabled = False Then
                                dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").Visible = False
                                dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").Visible = False
                            Else
                                dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").Visible = True
                                dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").Visible = True
                            End If

                            If X_Comissao_NF = True Then
                                txt_PrComissao.Enabled = True
                            Else
                                txt_PrComissao.Enabled = False
                            End If

                            If X_Permite_Desconto = False Then
                                pnlPrDesconto.Enabled = False
                                pnlVlDesconto.Enabled = False
                            End If

                            ' Bloqueia_Aliquota_ICMS runs before the per-user ICMS block below, so
                            ' for a non-zero user X_Altera_ICMS has the last word on
                            ' txt_Aliquota_ICMS.
                            Bloqueia_Aliquota_ICMS()

                            Get_Venda_Ordem()

                            If Codigo_Usuario <> 0 Then
                                If X_Altera_CME = True Then
                                    lkb_CME.Enabled = True
                                Else
                                    lkb_CME.Enabled = False
                                End If
                                If X_Altera_CME = True Then
                                    txt_CME.Enabled = True
                                Else
                                    txt_CME.Enabled = False
                                End If
                                If X_Altera_CME = True Then
                                    btn_CME.Enabled = True
                                Else
                                    btn_CME.Enabled = False
                                End If

                                If X_Altera_ICMS = True Then
                                    txt_Aliquota_ICMS.Enabled = True
                                Else
                                    txt_Aliquota_ICMS.Enabled = False
                                End If
                                If X_Altera_ICMS = True Then
                                    lab_Aliquota_ICMS.Enabled = True
                                Else
                                    lab_Aliquota_ICMS.Enabled = False
                                End If
                            End If
                        End If
                    ' Read-only mode disables all fields and enables only the buttons the
                    ' permissions allow. Salvar and Cancelar are always off.
                    Case 4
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
                        ' This disable is overridden right away by the X_EXCLUIR check below.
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
                        frm_Principal.ErrorProvider.Clear()
                        ' --> Ao Alterar algum Campo dos Itens na Tela, Recupera Promoção do Produto se Houver.
                        If IsNumeric(txt_Produto.Text) Then
                            ' The promotion lookup uses the product code, the payment terms and
                            ' the issue date from the order header, together with the form's
                            ' promotion fields and unit price box.
                            Call Funcoes.Get_Produto_Promocao(Me, False, txt_Produto.Text, frm_Pedidos.txt_FrPagto.Text, frm_Pedidos.txt_DtEmissao.Text, txt_VlUnitario, X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, False, Promocao)
                        End If

                        ' A new snapshot of the screen is taken. When an earlier snapshot with
                        ' more than one element exists, both go to Grava_Vetor_Dados_Tela under
                        ' the item's ID. The current snapshot then becomes the baseline for the
                        ' next call.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_PEDIDOS_ITENS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            st_Status.Text = "Pronto."
            ' For a finalized order, delete is switched off after any mode, even when X_EXCLUIR
            ' allows it.
            If XPedidoFinalizado Then
                btn_Excluir.Enabled = False
            End If
        Catch ex As Exception
            ' Errors are reported with this method's name and not rethrown, so a failure can leave
            ' buttons partly configured.
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Turns the four lot controls on or off together, depending on whether the product uses lot
    ''' control. A non-numeric product code makes TryParse leave 0.
    ''' </summary>
    Private Sub ConfiguraCamposLote()
        Dim produtoId As Integer
        Integer.TryParse(txt_Produto.Text, produtoId)
        If _loteServico.UsaControleLote(produtoId) Then
            txt_Lote.Enabled = True
            lbl_Lote.Enabled = True
            btn_Lote.Enabled = True
            lkb_Lote.Enabled = True
        Else
            txt_Lote.Enabled = False
            lbl_Lote.Enabled = False
            btn_Lote.Enabled = False
            lkb_Lote.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Prints the order report. An unsaved item is saved first, and if it still has no numeric ID
    ''' afterwards, nothing is printed. For a saved item in edit mode (Editar disabled) with alter
    ''' permission, the user is asked whether to save first.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_ID.Text) Then
                Call GravarItens()
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call GravarItens()
                        End If
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' The print-settings form is centred first, and the report formula filters on the
            ' order code. The report covers the whole order, not just this item.
            Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            Ds_Formula_Relatorio = "{SEL_PEDIDOS.CD_PEDIDO} = " & ed_Pedido.Text
            Centra_Relatorio("rel_Pedido.lay", "DADOS DO PEDIDO.", "Relatório de Pedidos", New Opcoes_Relatorio(True, True), "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                            Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Checks run in this order: order finalized, Editar button available, allowed edit period from
    ''' the registration date. Only then does the form switch to mode 3. The order's unavailable
    ''' lots are reloaded into LotesIndisponiveis after the switch.
    ''' </summary>
    Private Sub Alterar()
        Try
            dalroLor.frm_Principal.st_Status.Text = "Aguarde... Verificando Status é de Finalização."
            Application.DoEvents()

            If X_Finalizacao Then
                MsgBox("Atenção! Pedido já Finalizado! Impossível Fazer Alterações.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            If Not btn_Editar.Enabled Then Exit Sub

            If Not Verifica_Dias_Alterar_Dados(Me, ed_DtCadastro.Text) Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Produto.Enabled = True Then
                txt_Produto.Focus()
            End If

            CarregarLotesQuantidadeIndisponivel(ed_Pedido.Text, "TBL_PEDIDOS_ITENS", LotesIndisponiveis)

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                            Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' A saved item is reloaded by setting Codigo_Pesquisado to its item number and calling
    ''' Localizar. An unsaved one is cleared with Type_Cast, the last-sale grid is loaded for 0, and
    ''' new-item mode is restored.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Carrega_Grid_Ultima_Venda(0)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                            Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Runs only while btn_Excluir is enabled. A saved item is deleted after a confirmation that
    ''' defaults to No, and the order is then recalculated. For an unsaved item the user only
    ''' confirms cancelling the entry. Both paths then reload totals, call Novo(2) and reapply tax
    ''' rules and header totals.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then
                If MsgBox("Confirma Exclusão do Produto : " & lbl_Produto.Text & "?",
                        MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo,
                        My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)

                ' Deleting any item resets the whole order's discount to zero, both in the
                ' database and in the header's discount box.
                CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET VL_DESCONTO = 0, PR_DESCONTO = 0 WHERE CD_PEDIDO = " & CLng(ed_Pedido.Text))
                frm_Pedidos.txt_VlDesconto.Text = "0,00"

                ' Child rows go before the item row. CLng on a non-numeric order code throws and
                ' ends up in the Catch, while Val turns a non-numeric item number into 0.
                Call Deleta_Dados("TBL_PEDIDOS_ITENS_NUMEROS_SERIE", "(CD_PEDIDO = " & CLng(ed_Pedido.Text) & ") AND (CD_ITEM_PEDIDO = " & Val(ed_Item.Text) & ")")
                Call Deleta_Dados("TBL_PEDIDOS_ITENS_COMISSOES", "CD_PEDIDO = " & CLng(ed_Pedido.Text) & " AND CD_ITEM_PEDIDO = " & Val(ed_Item.Text))
                Call Deleta_Dados("TBL_PEDIDOS_ITENS_INFORMACOES_TECNICAS", "(CD_PEDIDO = " & CLng(ed_Pedido.Text) & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")")
                Call Deleta_Dados("TBL_PEDIDOS_ITENS", "(CD_PEDIDO = " & CLng(ed_Pedido.Text) & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")")
                ' Volumes are removed when no order item in the table still references them, so
                ' this cleanup is not limited to the current order.
                Call Deleta_Dados("TBL_PEDIDOS_ITENS_VOLUMES", "CD_ID NOT IN (SELECT CD_ID_VOLUME FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_ID_VOLUME IS NOT NULL)")
                Call Deleta_Dados("TBL_PEDIDOS_ITENS_CONTROLE_ENTREGA", "(CD_PEDIDO = " & CLng(ed_Pedido.Text) & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")")

                ZerarValores(False)

                Funcoes.RecalcularFcpItensPedido(ed_Pedido.Text, ed_Cliente.Text, False)

                GerarPagamentoAutomaticamente()

                ' The current row index is moved back one because the item is gone, and
                ' Atualiza_Item then refreshes from that position.
                Linha_Atual = Linha_Atual - 1
                Call Atualiza_Item()
                CarregarLotesQuantidadeIndisponivel(ed_Pedido.Text, "TBL_PEDIDOS_ITENS", LotesIndisponiveis)

                ' The sub-group discount check still reads txt_Produto from the deleted item,
                ' which works because the fields are only cleared later by Novo(2).
                _pedidoServico.ValidarDescontoQuantidadeSubGrupo(ed_Pedido.Text, txt_Produto.Text)

                _pedidoServico.CalcularIrrfItens(ed_Pedido.Text)
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            Carrega_Totais_Itens()

            Call Novo(2)

            If txt_Produto.Enabled = True Then
                txt_Produto.Focus()
            End If

            Verifica_Regra_Impostos(Me, ed_Pedido.Text, 3)

            ' Header totals are recalculated last, after the tax rules have been reapplied to the
            ' remaining items.
            _reformaTributariaServico.CalcularTotaisCabecalho("TBL_PEDIDOS", ed_Pedido.Text, ed_Cliente.Text)

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Each check only marks a field on the main form's ErrorProvider. The method then goes on to
    ''' Gravar(0, False), and it returns False on every path.
    ''' </summary>
    Private Function AutomatizaControleLotes() As Boolean
        If Not IsNumeric(txt_Produto.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)

        ' CDbl throws on non-numeric text, and there is no Try here, so the exception goes back to
        ' the caller.
        If CDbl(txt_VlDesconto.Text) > CDbl(ed_VlTotal.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "Valor do Desconto não pode ser Maior que o Valor Total.", ErrorIconAlignment.MiddleLeft)

        ' The text is converted implicitly for the comparison: "150" is greater than 100 and gets
        ' marked, while non-numeric text throws.
        If txt_PrDesconto.Text > 100 Then Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto não pode ser Maior que 100%.", ErrorIconAlignment.MiddleLeft)

        If Not IsNumeric(txt_Vendedor.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)

        frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação Automática dos Itens"
        Application.DoEvents()
        Gravar(0, False)
        Return False
    End Function

    ''' <summary>
    ''' A product with lot control whose automatic lot lookup type is not Nenhum goes through
    ''' AutomatizaControleLotes. Any other product is saved straight away. Both routes end in the
    ''' same Gravar(0, False) call and differ only in the checks and status message before it.
    ''' </summary>
    Private Sub GravarItens()
        Dim produtoId As Integer
        Integer.TryParse(txt_Produto.Text, produtoId)
        If _loteServico.UsaControleLote(produtoId) AndAlso _loteServico.ObterTipoBuscaLoteAutomatica <> Enumeradores.TipoBuscaAutomaticaLote.Nenhum Then
            AutomatizaControleLotes()
            Exit Sub
        End If
        Gravar(0, False)
    End Sub
End Class
