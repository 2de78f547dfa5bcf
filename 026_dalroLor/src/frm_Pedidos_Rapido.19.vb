' Saves one item of a quick sales order, either a product into TBL_PEDIDOS_ITENS or a service into
' TBL_PEDIDOS_SERVICOS. The order header must exist first: Gravar(0) runs when lbl_Cod holds no
' code. Most field checks only mark controls on the shared error provider, and one later check of
' that provider decides whether to stop. Stock, discount, packaging and minimum-price rules run
' next, and then the single ADODB recordset TbPedidosItens is bound to whichever table fits and
' written. After the write, stored procedures, tax services, the grid, commission and payments are
' refreshed in order. Form state shared across calls includes lbl_Cod (order), lbl_ID (item
' identity, empty for a new item), ed_Item (item number) and the before/after snapshot arrays used
' for auditing.
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Servico.Base.Impostos
Imports Mivorio.Empresarial.BD.Enumeradores
Imports Mivorio.Empresarial.Enumerador
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports Mivorio.Empresarial.Servico.RegrasImpostoServico

Partial Public Class frm_Pedidos_Rapido
    Inherits Form

    ''' <summary>
    ''' Comando only matters after a successful save: with 0, and with X_Gravar_Produto_Lote False,
    ''' the item fields are reset for the next entry. Any failed rule returns early, and nothing is
    ''' written if the failure comes before the recordset Update.
    ''' </summary>
    Private Sub Gravar_Itens(ByVal Comando As Byte)

        ' Any exception, including CDbl on empty or non-numeric text, lands in the Catch. The
        ' Catch cancels pending recordset edits and reports the error.
        Try
            ' Only holds the empty-set SELECT used to open TbPedidosItens when the recordset is
            ' closed.
            Dim Comando_SQL As String

            ' An item needs a parent order. When there is no order code yet, the header is saved
            ' first. If it still has no code afterwards, the header save failed and the item is
            ' not saved.
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            End If

            ' SE O BOTÃO SALVAR ESTIVER DESABILITADO NÃO PERMITE GRAVAR O CADASTRO (DEFINIDO NO LOAD OU EDITAR)
            If btn_Salvar.Enabled = False Then Exit Sub

            'FORMATA OS CAMPOS COM PONTO NO BANCO DE DADOS
            Formata_Campos()

            ' VERIFICAR SE VALOR DE CUSTO DO PRODUTO ESTA MENOS QUE O VALOR DE VENDA
            If IsNumeric(txt_CME.Text) And IsNumeric(txt_Produto.Text) Then
                ' Checks the sales rule for this product and stock nature. A False result stops
                ' the save before any database change.
                If Not Verifica_Regra_Venda(CInt(txt_Produto.Text), CInt(txt_CME.Text)) Then Exit Sub
            End If

            ' Every item save zeroes the header discount, both value and percentage, because the
            ' item totals are about to change.
            If IsNumeric(lbl_Cod.Text) Then
                Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET VL_DESCONTO = 0, PR_DESCONTO = 0 WHERE CD_PEDIDO = " + lbl_Cod.Text)
                ' Keeps the main order form's discount box in line with the database reset.
                frm_Pedidos.txt_VlDesconto.Text = "0,00"
                ' Requery reloads the header recordset so its cached row shows the zeroed
                ' discount.
                Call TbPedidos.Requery()
            End If

            ' The status text plus DoEvents lets the label repaint before the slower lookups that
            ' follow.
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            ' The checks from here on only mark controls. The save stops later, in one place, if
            ' any marker is still set. This lets every invalid field be flagged in one pass.
            If Not IsNumeric(txt_Produto.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' CDbl on an empty box throws and goes to the Catch instead of marking the field.
            If CDbl(txt_VlUnitario.Text) <= 0 Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "O Valor Unitário deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            ' A quantity of 0 or less is flagged, never silently accepted.
            If CDbl(txt_NrQuantidade.Text) <= 0 Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            ' A vendor code is needed later for the commission lookups and the grouped commission
            ' step.
            If Not IsNumeric(txt_Vendedor.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' Without a stock nature code, the tax classification below has to be looked up from
            ' client, branch and product instead.
            If Not IsNumeric(txt_CME.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza de Estoque é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' The expiry check runs only for an enabled lot box with text in it. An empty lot is
            ' handled by the required-lot check further down.
            If txt_Lote.Enabled = True And txt_Lote.Text <> "" Then
                ' A True result means the lot is expired, so the lot box is marked.
                If Procedures.Verifica_Lote_Vencido(txt_Lote.Text) Then
                    ' Marks the lot box with the expired-lot message.
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Lote Informado Está Vencido.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Vamos validar o preço em moeda estrangeira
            If IsNumeric(txt_Moeda.Text) Then
                ' Validar o Vlr. Unitário
                If CDbl(txt_VlUnitario_Moeda.Text) <= 0 Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "O Valor Unitário Moeda deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            Else
                ' Caso contrário... limpa o erro
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If

            'CASO MOTIVO SEJA OBRIGATÓRIO VERIFICAR SE FOI SELECIONADO 
            If txt_Motivo_VlUnitario.Visible Then
                ' The motive box is visible only when a motive is required. Trim makes a box
                ' holding only spaces count as empty.
                If Trim(txt_Motivo_VlUnitario.Text) = "" Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Motivo do Valor Unitário Abaixo do Valor Mínimo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' An enabled lot box must hold a numeric code. A non-numeric text is flagged even if
            ' it is not blank.
            If txt_Lote.Enabled = True Then
                If Not IsNumeric(txt_Lote.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Código do Lote é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The same enabled-means-required rule applies to the warehouse, packaging type and
            ' sale-to-order entity boxes that follow.
            If txt_Almoxarifado.Enabled = True Then
                If Not IsNumeric(txt_Almoxarifado.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Packaging type must be numeric when its box is enabled.
            If txt_Tipo_Embalagem.Enabled Then
                If Not IsNumeric(txt_Tipo_Embalagem.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Embalagem, "Código do Tipo de Embalagem é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The sale-to-order entity must be numeric when its box is enabled.
            If txt_Entidade_Venda_Ordem.Enabled Then
                If Not IsNumeric(txt_Entidade_Venda_Ordem.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade_Venda_Ordem, "Código da Entidade para Venda Ordem é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            'VERIFICA ESTOQUE 
            If IsNumeric(txt_Produto.Text) And IsDate(txt_DtEmissao.Text) Then
                ' SE O ITEM É CONTROLADO PELA POLICA FEDERAL
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Produto é Controlado."
                ' Lets the status label repaint before the controlled-product lookup.
                Application.DoEvents()
                ' The X_CONTROLADO column of the product row is used as a flag. Only controlled
                ' products reach the two federal-police paths below.
                If Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_CONTROLADO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "") Then
                    ' The global setting picks one of two checks: a monthly sales limit for the
                    ' client, or the full controlled-product check, which also receives the
                    ' observation and date boxes. A False result from either stops the save.
                    If Not Variaveis.X_Verificar_Limite_Produto_PF_Antes_Data_Vencimento_PF Then
                        ' The monthly limit check gets client, product, quantity, issue date and
                        ' the fixed argument 1.
                        If Not Funcoes.Limite_Venda_Mes(txt_Cliente.Text, txt_Produto.Text, txt_NrQuantidade.Text, txt_DtEmissao.Text, 1) Then Exit Sub
                    Else
                        ' The full controlled-product check gets the form and the client,
                        ' quantity, observation, date and product boxes.
                        If Not Funcoes.Verifica_Produto_Controlado_Policia_Federal(Me, txt_Cliente, txt_NrQuantidade, txt_OBS_Produto, txt_DtEmissao, txt_Produto) Then Exit Sub
                    End If
                End If
            End If

            ' This stock check stops at once on failure, unlike the marker-only checks above. The
            ' quantity is passed formatted to seven decimals, so 2 becomes "2.0000000" in the
            ' current culture's separators.
            If IsNumeric(txt_Produto.Text) Then
                If X_Valida_Estoque Then
                    ' Passes nature, product, branch, quantity, lot, warehouse and the order code,
                    ' with fixed True/False flags.
                    If Not Funcoes.Verifica_Estoque_Material(txt_CME.Text, txt_Produto.Text, Codigo_Filial, Format(CDbl(txt_NrQuantidade.Text), "#,##0.0000000"), txt_Lote.Text, txt_Almoxarifado.Text, True, False, CInt(txt_Codigo.Text), False) Then
                        ' The shortage is reported on the lot box, even when no lot is in use.
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Quantidade Solicitada Indisponível no Lote.", ErrorIconAlignment.MiddleLeft)
                        ' Leaves before the discount and packaging rules run.
                        Exit Sub
                    End If
                End If
            End If

            'VERIFICA PRODUTOS DUPLICADOS
            Funcoes.Verifica_Permite_Item_Duplicado(lbl_ID.Text, txt_Produto, "CD_MATERIAL", dgv_Detalhamento, False)

            ' VALIDAR DESCONTO
            'NOVO REGRAS DE LIBERAÇÃO DE DESCONTO

            'FORMATA OS CAMPOS COM PONTO NO BANCO DE DADOS
            Formata_Campos()

            'NOVO REGRA DE LIBERAÇÃO DE DESCONTO
            If Not controlarLiberacaoDesconto Then
                ' Vendor discount validation runs only when controlarLiberacaoDesconto is False.
                ' An edited item (X_Editou) always goes through it. A new item can skip it only
                ' through the special-condition discount below.
                If Not X_Editou Then
                    ' The permission lets a new item's discount within the special-condition limit
                    ' bypass the vendor check.
                    If X_Permitir_Desconto_Condicao_Especial_Superior_Usuario Then
                        If Trim(lbl_Desconto_especial.Text) <> "" Then
                            ' The bypass needs a special limit above zero and an item discount not
                            ' above it. Example: limit 10, item 8 skips the check; item 12, or
                            ' limit 0, falls through to Validar_Desconto_Vendedor, whose False
                            ' result stops the save.
                            If Not (CDbl(lbl_Desconto_especial.Text) > 0 And CDbl(txt_PrDesconto_Produto.Text) <= CDbl(lbl_Desconto_especial.Text)) Then
                                If Validar_Desconto_Vendedor() = False Then Exit Sub
                            End If
                        Else
                            ' An empty special-condition label means there is no limit, so the
                            ' vendor check applies.
                            If Validar_Desconto_Vendedor() = False Then Exit Sub
                        End If
                    Else
                        ' Without the special-condition permission, every new item goes through
                        ' the vendor check.
                        If Validar_Desconto_Vendedor() = False Then Exit Sub
                    End If
                Else
                    ' VALIDAR DESCONTO ITEM
                    If Validar_Desconto_Vendedor() = False Then Exit Sub
                End If
            End If

            ' VALIDAR DESCONTO ITEM
            Validar_Desconto_Maximo_Saidas_Usuario()

            ' VALIDAR CAMPOS OBRIGATÓRIOS
            If Not IsDate(txt_DtEntrega_Produto.Text) Then
                ' A missing delivery date is an error only when the setting requires it. Otherwise
                ' any earlier marker on the box is cleared so it cannot block the save.
                If X_Obrigatorio_Informar_Data_Entrega_Itens Then
                    ' Marks the delivery date box as required.
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrega_Produto, "Data de Entrega do Item do Pedido é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    ' The empty message clears the marker.
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrega_Produto, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' VERIFICAR CORES NA TELA COM FUNÇÃO 'FOCO ERROR' PARA CAMPOS INVÁLIDOS 
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                ' All markers set by the checks above take effect here. Any one left stops the
                ' save and moves focus to the first flagged control.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                ' Moves focus to the first control carrying an error marker.
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                ' Leaves without writing anything.
                Exit Sub
            End If

            ' GERAR PELA FICHA TECNICA
            frm_Chamou = Me.Name
            ' frm_Chamou tells the technical-sheet routine which form called it. A True result
            ' means the item was handled through the technical sheet, so this ordinary save stops.
            If Procedures.Gerar_Produtos_Ficha_Tecnica_Pedido(Me) = True Then Exit Sub
            ' GERAR PELA FICHA TECNICA - FIM

            ' VALIDAR EMBALAGEM PRODUTO 
            If Cod_Tipo_Empresa = 3 Then
                ' Applies only to company type 3. NR_INDICE is read as the packaging multiple of
                ' the product.
                Dim X_Indice As String = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_INDICE", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")
                ' An index of 0 or less disables the packaging check.
                If CDbl(X_Indice) > 0 Then
                    ' Example: index 6 and quantity 10 gives 10 Mod 6 = 4, so the user must
                    ' confirm. Quantity 12 gives 0 and passes.
                    If CDbl(txt_NrQuantidade.Text) Mod CDbl(X_Indice) <> 0 Then
                        ' Answering No cancels the save. Answering Yes keeps the incompatible
                        ' quantity.
                        If MsgBox("A Quantidade Informada é Incompatível com a Embalagem do Produto!" & vbNewLine & "Confirma Gravar Produto?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                    End If
                End If
            End If
            '-----------------------------------------------

            ' VALIDAR VALOR UNITARIO X VALOR MINIMO
            If Not X_Produto_Promocao Then ' produto normal
                ' The minimum-price check runs only for non-promotional items with the motive box
                ' hidden. When the box is visible, the required-motive check above covers the
                ' below-minimum case.
                If Not txt_Motivo_VlUnitario.Visible Then
                    ' A False result from the minimum-price check stops the save.
                    If Not Get_Valor_Minimo_Venda() Then
                        Exit Sub
                    End If
                End If
            End If

            'FORMATA OS CAMPOS COM PONTO NO BANCO DE DADOS
            Formata_Campos()

            ' TryParse leaves 0 when the product text is not an integer. The lot service then
            ' receives 0 instead of an exception being raised.
            Dim produtoCodigoTemp As Integer
            Integer.TryParse(txt_Produto.Text, produtoCodigoTemp)

            ' Deve atualizar lote
            If _loteServico.UsaControleLote(produtoCodigoTemp) Then
                ' Automatic lot search runs only for lot-controlled products with a search type
                ' other than Nenhum. The edit button is enabled before the lookup fills the lot.
                If (_loteServico.ObterTipoBuscaLoteAutomatica() <> TipoBuscaAutomaticaLote.Nenhum) Then
                    btn_Editar.Enabled = True
                    ' Fills the lot from the available stock.
                    BuscarLoteDisponivel()
                End If
            End If

            ' Marks the start of the write phase on the status bar.
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            ' Lets the status change paint before the loading indicator appears.
            Application.DoEvents()
            ' Starts the loading indicator. The stock-shortage exits below end it with
            ' Loading_Fim.
            Call Procedures.Loading_Inicia(False)

            ' The product's X_SERVICO flag picks the target table. Both branches share the
            ' TbPedidosItens recordset, so a recordset still bound to the other table is closed
            ' first.
            If Not Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_SERVICO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "") Then
                ' The Source text shows which table the recordset was last opened on.
                If TbPedidosItens.Source.ToString.IndexOf("TBL_PEDIDOS_SERVICOS") >= 0 Then
                    ' State 1 is open.
                    If TbPedidosItens.State = 1 Then Call TbPedidosItens.Close()
                End If
                ' This aggregate stock check adds quantities already on the order and, optionally,
                ' quantities on other open orders.
                If X_Valida_Estoque Then
                    ' Receives the stock rows. Only the first row's NR_ESTOQUE is compared.
                    Dim ds_Listagem As New DataSet
                    ' Running requested total, kept as text and converted with CDbl when compared.
                    Dim X_Qtd As String
                    ' Grid row index.
                    Dim I As Integer
                    ' Quantity of this product on other open orders, kept as text.
                    Dim X_Qtd_Pendente_Outros_Pedidos As String
                    ' Without a lot, stock is read per product, branch and warehouse. With a lot,
                    ' it is read for that lot only.
                    If Not IsNumeric(txt_Lote.Text) Then
                        ' Stock for product, branch and warehouse.
                        ds_Listagem = Funcoes.Get_Estoque_Produto(txt_Produto.Text, CStr(Codigo_Filial), txt_Almoxarifado.Text)
                    Else
                        ' Stock for the given lot.
                        ds_Listagem = Funcoes.Get_Estoque_Produto_Lotes(txt_Produto.Text, txt_Lote.Text, False)
                    End If
                    ' With no table at all, the check is skipped.
                    If ds_Listagem.Tables.Count > 0 Then
                        ' An empty stock table goes to the zero-stock branch below.
                        If ds_Listagem.Tables(0).Rows.Count > 0 Then 'se houver os itens
                            ' Starts from the typed quantity.
                            X_Qtd = txt_NrQuantidade.Text
                            ' Only when adding a new item are the order's other rows added in.
                            ' They are matched on product only, on product and lot, or on product
                            ' and warehouse, depending on which of lot and warehouse were filled.
                            ' Example: typed 5, two matching rows of 3 and 2 give 10.
                            If dgv_Detalhamento.RowCount > 0 Then
                                ' Walks every grid row.
                                For I = 0 To dgv_Detalhamento.RowCount - 1
                                    ' When editing, the loop adds nothing, so only the typed
                                    ' quantity counts.
                                    If Not IsNumeric(lbl_ID.Text) Then
                                        ' Neither lot nor warehouse given: rows match on product
                                        ' alone.
                                        If Not IsNumeric(txt_Lote.Text) And Not IsNumeric(txt_Almoxarifado.Text) Then
                                            ' Same product anywhere on the order.
                                            If dgv_Detalhamento.Rows(I).Cells("CD_MATERIAL").Value = txt_Produto.Text Then
                                                ' Adds the row's quantity to the running total.
                                                X_Qtd = X_Qtd + CDbl(dgv_Detalhamento.Rows(I).Cells("NR_QUANTIDADE").Value)
                                            End If
                                        ElseIf IsNumeric(txt_Lote.Text) Then
                                            ' Lot given: rows must match product and lot.
                                            If dgv_Detalhamento.Rows(I).Cells("CD_MATERIAL").Value = txt_Produto.Text And dgv_Detalhamento.Rows(I).Cells("CD_LOTE").Value = txt_Lote.Text Then
                                                ' Adds the matching lot row's quantity.
                                                X_Qtd = X_Qtd + CDbl(dgv_Detalhamento.Rows(I).Cells("NR_QUANTIDADE").Value)
                                            End If
                                        ElseIf IsNumeric(txt_Almoxarifado.Text) Then
                                            ' Warehouse given: rows must match product and
                                            ' warehouse.
                                            If dgv_Detalhamento.Rows(I).Cells("CD_MATERIAL").Value = txt_Produto.Text And dgv_Detalhamento.Rows(I).Cells("CD_ALMOXARIFADO").Value = txt_Almoxarifado.Text Then
                                                ' Adds the matching warehouse row's quantity.
                                                X_Qtd = X_Qtd + CDbl(dgv_Detalhamento.Rows(I).Cells("NR_QUANTIDADE").Value)
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                            ' When the setting is on, quantities pending on other orders of the
                            ' same company and branch also count against stock.
                            If X_Valida_Estoque_Quantidade_Anterior Then
                                ' Shows the pending-orders check on the status bar.
                                frm_Principal.st_Status.Text = "Aguarde... Verificando Estoque Pedidos Pendentes."
                                ' Lets the status label repaint.
                                Application.DoEvents()
                                ' Cleared before the sum so an empty result can be detected.
                                X_Qtd_Pendente_Outros_Pedidos = ""
                                If Not IsNumeric(txt_Lote.Text) Then
                                    ' Pending means not finalized, not lost and not a quotation.
                                    ' This order is excluded so its own items are not counted
                                    ' twice.
                                    X_Qtd_Pendente_Outros_Pedidos = Funcoes.Sum_Campo_Tabela("NR_QUANTIDADE", "SEL_PEDIDOS_ITENS", "CD_MATERIAL = " & txt_Produto.Text & " AND " & "X_FINALIZACAO = 0 AND X_PERDIDO = 0  AND X_ORCAMENTO = 0 AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial & " AND CD_PEDIDO <> " & lbl_Cod.Text)
                                Else
                                    ' The same sum, narrowed to the given lot.
                                    X_Qtd_Pendente_Outros_Pedidos = Funcoes.Sum_Campo_Tabela("NR_QUANTIDADE", "SEL_PEDIDOS_ITENS", "CD_MATERIAL = " & txt_Produto.Text & " AND CD_LOTE = " & txt_Lote.Text & " AND X_FINALIZACAO = 0 AND X_PERDIDO = 0 AND X_ORCAMENTO = 0 AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial & " AND CD_PEDIDO <> " & lbl_Cod.Text)
                                End If
                                ' A NULL or empty sum, meaning no pending orders, counts as 0.
                                If Not IsNumeric(X_Qtd_Pendente_Outros_Pedidos) Then X_Qtd_Pendente_Outros_Pedidos = "0"
                                ' Example: requested 10 plus pending 4 against stock 12 gives 14 >
                                ' 12, so the save is refused with all three figures shown.
                                If CDbl(X_Qtd) + CDbl(X_Qtd_Pendente_Outros_Pedidos) > CDbl(ds_Listagem.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString) Then
                                    ' Shows available, pending and requested quantities in the
                                    ' Standard number format.
                                    MsgBox("Estoque não Disponível para a Quantidade Solicitada!" & vbNewLine & _
                                         "Quantidade Disponível: " & Format(CDbl(ds_Listagem.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString), "Standard") & vbNewLine & _
                                         "Outros Pedidos: " & Format(CDbl(X_Qtd_Pendente_Outros_Pedidos), "Standard") & vbNewLine & _
                                         "Quantidade Solicitada: " & Format(CDbl(X_Qtd), "Standard"), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    ' Returns focus to the quantity so it can be corrected.
                                    txt_NrQuantidade.Focus()
                                    ' Ends the loading indicator before leaving.
                                    Procedures.Loading_Fim(False)
                                    ' Leaves without writing the item.
                                    Exit Sub
                                End If
                            Else
                                ' Without pending orders, only the order's own total is compared.
                                ' Example: 10 against stock 8 is refused.
                                If CDbl(X_Qtd) > CDbl(ds_Listagem.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString) Then
                                    ' Shows available and requested quantities.
                                    MsgBox("Estoque não Disponível para a Quantidade Solicitada!" & vbNewLine & _
                                         "Quantidade Disponível: " & Format(CDbl(ds_Listagem.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString), "Standard") & vbNewLine & _
                                         "Quantidade Solicitada: " & Format(CDbl(X_Qtd), "Standard"), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    ' Returns focus to the quantity.
                                    txt_NrQuantidade.Focus()
                                    ' Ends the loading indicator.
                                    Procedures.Loading_Fim(False)
                                    ' Leaves without writing.
                                    Exit Sub
                                End If
                            End If
                        ElseIf CDbl(txt_NrQuantidade.Text) > 0 Then
                            ' No stock row at all means zero available, so any positive quantity
                            ' is refused.
                            MsgBox("Estoque não Disponível para a Quantidade Solicitada!" & vbNewLine & _
                                "Quantidade Disponível: 0,00 " & vbNewLine & _
                                "Quantidade Solicitada: " & Format(CDbl(txt_NrQuantidade.Text), "Standard"), MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            ' Returns focus to the quantity.
                            txt_NrQuantidade.Focus()
                            ' Ends the loading indicator.
                            Procedures.Loading_Fim(False)
                            ' Leaves without writing.
                            Exit Sub
                        End If
                    End If
                End If

                ' TbPedidosItens is the shared, form-level recordset that every write below goes
                ' through.
                With TbPedidosItens
                    ' State 0 is closed.
                    If .State = 0 Then
                        ' CD_PEDIDO = 0 matches no rows. The query only yields an empty, updatable
                        ' cursor for AddNew, with a dynamic cursor and pessimistic locking.
                        Comando_SQL = "SELECT * FROM DBO.TBL_PEDIDOS_ITENS WHERE (CD_PEDIDO = 0)"
                        Call .Open(Comando_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        ' The query text is not needed once the recordset is open.
                        Comando_SQL = String.Empty
                    End If
                    ' No identity means a new row. Otherwise no AddNew is made and the fields are
                    ' written to the record the recordset currently holds.
                    If Not IsNumeric(lbl_ID.Text) Then
                        ' Starts a new row in the recordset.
                        Call .AddNew()
                        ' The creating user is set only on insert. CD_USUARIOAT records the last
                        ' editor on every save.
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                        ' The item number comes from Busca_MaxItem over this order's rows and is
                        ' shown in ed_Item.
                        ed_Item.Text = Funcoes.Busca_MaxItem("CD_ITEM", "TBL_PEDIDOS_ITENS", "CD_PEDIDO = " & lbl_Cod.Text)
                    End If
                    ' Links the row to the order.
                    .Fields("CD_PEDIDO").Value = lbl_Cod.Text
                    ' Writes the item number.
                    .Fields("CD_ITEM").Value = ed_Item.Text
                    ' Records the last editor.
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    ' Product code.
                    .Fields("CD_MATERIAL").Value = txt_Produto.Text
                    ' Vendor code.
                    .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                    ' Description copied from the screen label.
                    .Fields("DS_MATERIAL").Value = lbl_Produto.Text
                    ' Unit copied from the screen label.
                    .Fields("DS_UNIDADE").Value = lbl_Unidade.Text
                    ' Numeric fields are converted from the screen text with CDbl. An empty box
                    ' raises an exception and the Catch cancels the pending edits.
                    .Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
                    ' Unit value with tax substitution.
                    .Fields("VL_UNITARIO_ST").Value = CDbl(txt_ValorUnitarioSt.Text)
                    ' Unit price.
                    .Fields("VL_UNITARIO").Value = CDbl(txt_VlUnitario.Text)
                    ' Line total.
                    .Fields("VL_TOTAL").Value = CDbl(ed_VlTotal.Text)
                    ' Unit price in the foreign currency.
                    .Fields("VL_UNITARIO_MOEDA").Value = CDbl(txt_VlUnitario_Moeda.Text)
                    ' Total in the foreign currency.
                    .Fields("VL_TOTAL_MOEDA").Value = CDbl(ed_VlTotal_Moeda.Text)
                    ' A text that is not a date is stored as NULL, never as an empty string.
                    If IsDate(txt_DtEntrega_Produto.Text) Then
                        .Fields("DT_ENTREGA").Value = txt_DtEntrega_Produto.Text
                    Else
                        ' Stores NULL for a missing delivery date.
                        .Fields("DT_ENTREGA").Value = DBNull.Value
                    End If
                    ' Gross weight.
                    .Fields("NR_PESO").Value = CDbl(txt_Peso_Bruto.Text)
                    ' Net weight.
                    .Fields("NR_PESO_LIQUIDO").Value = CDbl(txt_Peso_Liquido.Text)
                    ' Commission percentage.
                    .Fields("PR_COMISSAO").Value = CDbl(txt_PrComissao.Text)
                    ' Discount value.
                    .Fields("VL_DESCONTO").Value = CDbl(txt_VlDesconto_Produto.Text)
                    ' Discount percentage.
                    .Fields("PR_DESCONTO").Value = CDbl(txt_PrDesconto_Produto.Text)
                    ' Reduction percentage.
                    .Fields("PR_REDUCAO").Value = CDbl(txt_PrReducao.Text)
                    ' ICMS rate.
                    .Fields("AL_ICMS").Value = CDbl(txt_Aliquota_ICMS.Text)
                    ' IPI rate.
                    .Fields("AL_IPI").Value = CDbl(txt_AliquotaIPI.Text)
                    ' ICMS substitution rate.
                    .Fields("AL_ICMS_SUBST").Value = CDbl(ed_AliquotaICMS_ST.Text)
                    ' Substitution margin.
                    .Fields("AL_MARGEM_SUBST").Value = CDbl(ed_PrMargem_ST.Text)
                    ' Substitution reduction percentage.
                    .Fields("PR_REDUCAO_ST").Value = CDbl(txt_PrReducaoST.Text)
                    ' PIS and COFINS come from form-level rates, not text boxes.
                    .Fields("AL_PIS").Value = CDbl(Al_PIS)
                    ' COFINS rate.
                    .Fields("AL_COFINS").Value = CDbl(Al_COFINS)
                    ' The authorizing user is written only when numeric. When
                    ' controlarLiberacaoDesconto is on, it is set back to NULL before the update.
                    If IsNumeric(Variaveis.Cod_Usuario_Autorizou_Desconto) Then .Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value = Variaveis.Cod_Usuario_Autorizou_Desconto
                    ' Optional text and code fields follow one pattern: blank or non-numeric input
                    ' becomes NULL rather than an empty string or zero.
                    If Trim(txt_Motivo_VlUnitario.Text) <> "" Then
                        ' Motive for the unit price.
                        .Fields("DS_MOTIVO_VL_UNITARIO").Value = txt_Motivo_VlUnitario.Text
                    Else
                        ' NULL when no motive was typed.
                        .Fields("DS_MOTIVO_VL_UNITARIO").Value = DBNull.Value
                    End If
                    ' Item observation, or NULL when blank.
                    If Trim(txt_OBS_Produto.Text) <> "" Then
                        ' Writes the item observation.
                        .Fields("DS_OBS").Value = txt_OBS_Produto.Text
                    Else
                        ' NULL when the observation is blank.
                        .Fields("DS_OBS").Value = DBNull.Value
                    End If
                    ' Lot code, or NULL when not numeric.
                    If IsNumeric(txt_Lote.Text) Then
                        ' Writes the lot code.
                        .Fields("CD_LOTE").Value = txt_Lote.Text
                    Else
                        ' NULL when no valid lot.
                        .Fields("CD_LOTE").Value = DBNull.Value
                    End If
                    ' Packaging type, or NULL.
                    If IsNumeric(txt_Tipo_Embalagem.Text) Then
                        ' Writes the packaging type.
                        .Fields("CD_TIPO_EMBALAGEM").Value = txt_Tipo_Embalagem.Text
                    Else
                        ' NULL when no valid packaging type.
                        .Fields("CD_TIPO_EMBALAGEM").Value = DBNull.Value
                    End If
                    ' Sale-to-order entity, or NULL.
                    If IsNumeric(txt_Entidade_Venda_Ordem.Text) Then
                        ' Writes the sale-to-order entity.
                        .Fields("CD_ENTIDADE_VENDA_ORDEM").Value = txt_Entidade_Venda_Ordem.Text
                    Else
                        ' NULL when no valid entity.
                        .Fields("CD_ENTIDADE_VENDA_ORDEM").Value = DBNull.Value
                    End If
                    ' Stock nature code, or NULL.
                    If IsNumeric(txt_CME.Text) Then
                        ' Writes the stock nature code.
                        .Fields("CD_CME").Value = txt_CME.Text
                    Else
                        ' NULL when no valid nature code.
                        .Fields("CD_CME").Value = DBNull.Value
                    End If
                    ' Price table, or NULL.
                    If IsNumeric(lbl_Tabela_Preco.Text) Then
                        ' Writes the price table.
                        .Fields("CD_TABELA_PRECO").Value = lbl_Tabela_Preco.Text
                    Else
                        ' NULL when no valid price table.
                        .Fields("CD_TABELA_PRECO").Value = DBNull.Value
                    End If
                    ' Stock nature description, or NULL.
                    If Trim(lbl_CME.Text) <> "" Then
                        ' Writes the nature description.
                        .Fields("DS_CME").Value = lbl_CME.Text
                    Else
                        ' NULL when the description is blank.
                        .Fields("DS_CME").Value = DBNull.Value
                    End If
                    ' DT_ENTREGA is written a second time with the same rule, so the value written
                    ' here is the one saved.
                    If IsDate(txt_DtEntrega_Produto.Text) Then
                        ' Writes the delivery date.
                        .Fields("DT_ENTREGA").Value = txt_DtEntrega_Produto.Text
                    Else
                        ' NULL when no valid delivery date.
                        .Fields("DT_ENTREGA").Value = DBNull.Value
                    End If
                    ' Warehouse, or NULL.
                    If IsNumeric(txt_Almoxarifado.Text) Then
                        ' Writes the warehouse.
                        .Fields("CD_ALMOXARIFADO").Value = txt_Almoxarifado.Text
                    Else
                        ' NULL when no valid warehouse.
                        .Fields("CD_ALMOXARIFADO").Value = DBNull.Value
                    End If
                    ' The promotion flag is stored as 0 or 1.
                    If Not X_Produto_Promocao Then
                        ' Marks a normal item.
                        .Fields("X_PROMOCAO").Value = 0
                    Else
                        ' Marks a promotional item.
                        .Fields("X_PROMOCAO").Value = 1
                    End If
                    ' An empty Promocao is created when missing so its properties can be read. Its
                    ' blank values then store NULL in the three promotion fields.
                    If Promocao Is Nothing Then Promocao = New Promocao
                    ' Promotion code, or NULL.
                    If IsNumeric(Promocao.CodigoPromocao) Then
                        ' Writes the promotion code.
                        .Fields("CD_NOME_PROMOCAO").Value = Promocao.CodigoPromocao
                    Else
                        ' NULL when there is no promotion code.
                        .Fields("CD_NOME_PROMOCAO").Value = DBNull.Value
                    End If
                    ' Promotion start date, or NULL.
                    If IsDate(Promocao.DataInicio) Then
                        ' Writes the promotion start.
                        .Fields("DT_INICIO_PROMOCAO").Value = Promocao.DataInicio
                    Else
                        ' NULL when there is no start date.
                        .Fields("DT_INICIO_PROMOCAO").Value = DBNull.Value
                    End If
                    ' Promotion end date, or NULL.
                    If IsDate(Promocao.DataFim) Then
                        ' Writes the promotion end.
                        .Fields("DT_FIM_PROMOCAO").Value = Promocao.DataFim
                    Else
                        ' NULL when there is no end date.
                        .Fields("DT_FIM_PROMOCAO").Value = DBNull.Value
                    End If
                    ' The timestamp comes from the database server, not the local clock, so all
                    ' workstations agree.
                    .Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)

                    '' DELETAR ITEM CONTROLE DE ENTREGAS DO PEDIDO
                    Call Procedures.Deleta_Dados("TBL_PEDIDOS_ITENS_CONTROLE_ENTREGA", "(CD_PEDIDO = " & .Fields("CD_PEDIDO").Value & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                    ' Runs after this item's delivery-control rows were deleted. Under the
                    ' discount release control, the item-level authorizer is reset.
                    If controlarLiberacaoDesconto Then .Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value = DBNull.Value

                    ' Informações da metragem
                    If Metragem.Atualizar Then
                        ' Measurement values are written only when flagged for update, each only
                        ' if numeric. Clear afterwards keeps them from carrying over to the next
                        ' item.
                        If IsNumeric(Metragem.Quantidade) Then TbPedidosItens.Fields("NR_QUANTIDADE_METRAGEM").Value = Metragem.Quantidade
                        ' Length, when numeric.
                        If IsNumeric(Metragem.Comprimento) Then TbPedidosItens.Fields("NR_COMPRIMENTO").Value = Metragem.Comprimento
                        ' Width, when numeric.
                        If IsNumeric(Metragem.Largura) Then TbPedidosItens.Fields("NR_LARGURA").Value = Metragem.Largura
                        ' Thickness, when numeric.
                        If IsNumeric(Metragem.Espessura) Then TbPedidosItens.Fields("NR_ESPESSURA").Value = Metragem.Espessura
                        ' Height, when numeric.
                        If IsNumeric(Metragem.Altura) Then TbPedidosItens.Fields("NR_ALTURA").Value = Metragem.Altura
                        ' Weight index, when numeric.
                        If IsNumeric(Metragem.IndicePeso) Then TbPedidosItens.Fields("NR_INDICE_PESO").Value = Metragem.IndicePeso
                        ' Density, when numeric.
                        If IsNumeric(Metragem.Densidade) Then TbPedidosItens.Fields("NR_DENSIDADE").Value = Metragem.Densidade
                        ' Cut, when numeric.
                        If IsNumeric(Metragem.Corte) Then TbPedidosItens.Fields("NR_CORTE").Value = Metragem.Corte
                        ' Resets the measurement values after they are written.
                        Metragem.Clear()
                    End If
                    ' Always written, whatever the measurement flag.
                    TbPedidosItens.Fields("AL_IMPOSTO_SELETIVO").Value = PercentualImpostoSeletivo

                    ' The IBS/CBS classification is resolved only when a product code is present.
                    If Not String.IsNullOrWhiteSpace(txt_Produto.Text) Then

                        ' Starts from the stock nature on screen.
                        Dim codigoNatureza = txt_CME.Text

                        ' With no nature on screen, the tax reform service finds one for client,
                        ' branch and product.
                        If String.IsNullOrWhiteSpace(codigoNatureza) Then
                            ' Uses the nature found by the tax reform service.
                            codigoNatureza = _reformaTributariaServico.BuscarNatureza(txt_Cliente.Text, Codigo_Filial, txt_Produto.Text).Value
                        End If

                        ' Looks up the tax classification for the nature code.
                        Dim classificacaoTributaria As ClassificacaoTributaria = _classificacaoTributariaServico.ObterClassificacaoTributaria(codigoNatureza)

                        ' With no classification found, both IBS/CBS columns are left unchanged.
                        If classificacaoTributaria IsNot Nothing Then
                            ' IBS/CBS CST code.
                            TbPedidosItens.Fields("CD_CST_IBS_CBS").Value = classificacaoTributaria.CodigoCstIbsCbs
                            ' IBS/CBS tax classification code.
                            TbPedidosItens.Fields("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS").Value = classificacaoTributaria.CodigoClassificacaoTributaria
                        End If

                    End If

                    ' Commits the row. The stored procedures and tax routines below read it from
                    ' the database, so they must run after this call.
                    Call .Update()

                    ' TOTALIZAR VALOR PEDIDO
                    Call ConexaoBd.CnBanco.Execute("SP_TOTAL_PEDIDOS " & CInt(txt_Codigo.Text))

                    ' Recalculates the order's volumes for the company, after the totals
                    ' procedure.
                    Call ConexaoBd.CnBanco.Execute("SP_CALCULA_VOLUMES_PEDIDOS " & CInt(txt_Codigo.Text) & "," & Codigo_Empresa)
                End With

                ' Recalculates the taxes of this item with mode 3.
                Funcoes.Regra_Calculo_Impostos(Me, lbl_Cod.Text, ed_Item.Text, 3, False)

                ' Gera observação do cabeçalho do PEDIDO
                '-----------------------------------------------
                If Trim(Ds_Obs_Cabecalho) <> "" Then
                    ' The header observation is appended only once: if the order's observation box
                    ' already contains it, nothing is added.
                    If txt_OBS.Text.IndexOf(Ds_Obs_Cabecalho) < 0 Then
                        ' Single quotes are doubled so the text stays inside its SQL string
                        ' literal. ISNULL makes appending to an empty observation work.
                        Call ConexaoBd.CnBanco.Execute(" UPDATE DBO.TBL_PEDIDOS SET DS_OBS = ISNULL(DS_OBS,'')  + ' " & Ds_Obs_Cabecalho.Replace("'", "''") & "' WHERE CD_PEDIDO = " & lbl_Cod.Text)
                        ' Updates the screen to match what was appended in the database.
                        If Trim(txt_OBS.Text) <> "" Then
                            ' Adds the text after a space.
                            txt_OBS.Text = Trim(txt_OBS.Text) + " " + Ds_Obs_Cabecalho
                        Else
                            ' Uses the text alone when the box was empty.
                            txt_OBS.Text = Ds_Obs_Cabecalho
                        End If
                    End If
                End If

                ' =============================[ F C P ]=============================
                _fcpServico.CalcularImpostosFcpFcpSt(CInt(txt_Codigo.Text), CInt(ed_Item.Text), CInt(txt_Produto.Text), Funcoes.ToInteger(txt_CME.Text, 0), CInt(txt_Cliente.Text), Mivorio.Empresarial.Negocios.Fcp.Enum.OrigemLancamento.Pedido, False)
                ' ===================================================================

                ' ===================================================================
                ' Validar Desconto em Quantidade por SubGrupo de Produto
                _pedidoServico.ValidarDescontoQuantidadeSubGrupo(CInt(lbl_Cod.Text), CInt(txt_Produto.Text))

                ' IBS/CBS reform taxes for the saved product item.
                _reformaTributariaServico.CalcularImpostos("TBL_PEDIDOS_ITENS", txt_Codigo.Text, CInt(txt_Cliente.Text), txt_Produto.Text, ed_Item.Text, txt_CME.Text, False, False)

            Else
                ' Loads the rates written below as AL_IRRF, AL_INSS and AL_CSLL.
                Get_Aliquota_Impostos(txt_CME.Text, txt_Produto.Text)
                ' Closes the recordset if it is still bound to the product table, so it is
                ' reopened on the service table.
                If TbPedidosItens.Source.ToString.IndexOf("TBL_PEDIDOS_ITENS") >= 0 Then
                    ' State 1 is open.
                    If TbPedidosItens.State = 1 Then
                        ' Closes the recordset bound to the product table.
                        Call TbPedidosItens.Close()
                    End If
                End If
                ' The service row is written through the same shared recordset.
                With TbPedidosItens
                    ' Reopens the closed recordset on the service table.
                    If .State = 0 Then
                        ' The same empty-set trick as the product branch, on the service table.
                        Comando_SQL = "SELECT * FROM DBO.TBL_PEDIDOS_SERVICOS WHERE (CD_PEDIDO = 0)"
                        ' Dynamic cursor with pessimistic locking.
                        Call .Open(Comando_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        ' The query text is not needed once the recordset is open.
                        Comando_SQL = String.Empty
                    End If
                    ' No identity means a new service row. Otherwise the current record is
                    ' updated.
                    If Not IsNumeric(lbl_ID.Text) Then
                        ' Starts a new service row.
                        Call .AddNew()
                        ' Creating user, set only on insert.
                        .Fields("CD_USUARIO").Value = Codigo_Usuario

                        ' The item number is counted separately within the service table.
                        ed_Item.Text = Funcoes.Busca_MaxItem("CD_ITEM", "TBL_PEDIDOS_SERVICOS", "CD_PEDIDO = " & lbl_Cod.Text)
                    End If
                    ' Links the row to the order.
                    .Fields("CD_PEDIDO").Value = lbl_Cod.Text
                    ' Writes the item number.
                    .Fields("CD_ITEM").Value = ed_Item.Text
                    ' Records the last editor.
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    ' Service code.
                    .Fields("CD_SERVICO").Value = txt_Produto.Text
                    ' Vendor code.
                    .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                    ' Description copied from the screen label.
                    .Fields("DS_SERVICO").Value = lbl_Produto.Text
                    ' Services always use the unit "UN".
                    .Fields("DS_UNIDADE").Value = "UN"
                    ' Quantity.
                    .Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
                    ' Unit price.
                    .Fields("VL_UNITARIO").Value = CDbl(txt_VlUnitario.Text)
                    ' Line total.
                    .Fields("VL_TOTAL").Value = CDbl(ed_VlTotal.Text)
                    ' Unit price in the foreign currency.
                    .Fields("VL_UNITARIO_MOEDA").Value = CDbl(txt_VlUnitario_Moeda.Text)
                    ' Total in the foreign currency.
                    .Fields("VL_TOTAL_MOEDA").Value = CDbl(ed_VlTotal_Moeda.Text)
                    ' Discount value.
                    .Fields("VL_DESCONTO").Value = CDbl(txt_VlDesconto_Produto.Text)
                    ' Discount percentage.
                    .Fields("PR_DESCONTO").Value = CDbl(txt_PrDesconto_Produto.Text)
                    ' The ImpostoDoPedido properties are set before ObterValorISS, which reads
                    ' them.
                    ImpostoDoPedido.Empresa = Codigo_Empresa
                    ' Branch used for the ISS lookup.
                    ImpostoDoPedido.Filial = Codigo_Filial
                    ' Order used for the ISS lookup.
                    ImpostoDoPedido.Pedido = Convert.ToInt32(lbl_Cod.Text)
                    ' Takes the item from the product box.
                    ImpostoDoPedido.Item = Convert.ToInt32(txt_Produto.Text)

                    ' Stores the resulting ISS rate.
                    ImpostoDoPedido.ISS = ImpostoDoPedido.ObterValorISS()

                    ' Writes the ISS rate to the row.
                    .Fields("AL_ISS").Value = ImpostoDoPedido.ISS

                    ' Price table, or NULL.
                    If IsNumeric(lbl_Tabela_Preco.Text) Then
                        ' Writes the price table.
                        .Fields("CD_TABELA_PRECO").Value = lbl_Tabela_Preco.Text
                    Else
                        ' NULL when no valid price table.
                        .Fields("CD_TABELA_PRECO").Value = DBNull.Value
                    End If
                    ' Unlike the product branch, nature code and description are written as typed,
                    ' without a NULL fallback.
                    .Fields("CD_CME").Value = txt_CME.Text
                    ' Nature description.
                    .Fields("DS_CME").Value = lbl_CME.Text
                    ' Timestamp from the database server.
                    .Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)
                    ' IRRF rate.
                    .Fields("AL_IRRF").Value = CDbl(Aliquota_IRRF)
                    ' INSS rate.
                    .Fields("AL_INSS").Value = CDbl(Aliquota_INSS)
                    ' CSLL rate.
                    .Fields("AL_CSLL").Value = CDbl(Aliquota_CSLL)
                    ' Commission is the product's percentage. A result of 0 falls back to the
                    ' vendor entity's service commission, with 0 as the default when neither gives
                    ' a value.
                    Dim percentualComissao As Decimal = Funcoes.retornarValorConsulta(Of Decimal)(String.Format("SELECT NR_PERCENTUAL_COMISSAO FROM TBL_MATERIAIS WHERE CD_MATERIAL = {0}", CInt(txt_Produto.Text)), 0D, False)
                    ' A zero product commission triggers the vendor fallback.
                    If percentualComissao = 0D Then
                        ' Vendor entity's service commission.
                        percentualComissao = Funcoes.retornarValorConsulta(Of Decimal)(String.Format("SELECT PR_COMISSAO_SERV FROM TBL_ENTIDADES WHERE CD_ENTIDADE = {0}", CInt(txt_Vendedor.Text)), 0D, False)
                    End If
                    ' Writes the resolved commission.
                    .Fields("PR_COMISSAO").Value = percentualComissao

                    '' DELETAR ITEM CONTROLE DE ENTREGAS DO PEDIDO
                    Call Procedures.Deleta_Dados("TBL_PEDIDOS_ITENS_CONTROLE_ENTREGA", "(CD_PEDIDO = " & .Fields("CD_PEDIDO").Value & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                    ' Same classification rule as the product branch, with the nature looked up as
                    ' a service nature.
                    If Not String.IsNullOrWhiteSpace(txt_Produto.Text) Then

                        ' Starts from the stock nature on screen.
                        Dim codigoNatureza = txt_CME.Text

                        ' With no nature on screen, a service nature is looked up.
                        If String.IsNullOrWhiteSpace(codigoNatureza) Then
                            ' Uses the service nature found.
                            codigoNatureza = _classificacaoTributariaServico.BuscarNaturezaServico(txt_Cliente.Text, Codigo_Filial, txt_Produto.Text).Value
                        End If

                        ' Looks up the tax classification for the nature code.
                        Dim classificacaoTributaria As ClassificacaoTributaria = _classificacaoTributariaServico.ObterClassificacaoTributaria(codigoNatureza)

                        ' With no classification found, both IBS/CBS columns are left unchanged.
                        If classificacaoTributaria IsNot Nothing Then
                            ' IBS/CBS CST code.
                            TbPedidosItens.Fields("CD_CST_IBS_CBS").Value = classificacaoTributaria.CodigoCstIbsCbs
                            ' IBS/CBS tax classification code.
                            TbPedidosItens.Fields("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS").Value = classificacaoTributaria.CodigoClassificacaoTributaria
                        End If

                    End If

                    ' Commits the service row.
                    Call .Update()
                End With
            End If

            ' Under the discount release control, the header's authorizer is cleared too, matching
            ' the item-level reset.
            If controlarLiberacaoDesconto Then Call ConexaoBd.CnBanco.Execute(String.Format("UPDATE TBL_PEDIDOS SET CD_USUARIO_AUTORIZOU_DESCONTO = NULL WHERE CD_PEDIDO =  {0} ", CInt(txt_Codigo.Text)))

            ' Reports success on the status bar.
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' Lets the status label repaint.
            Application.DoEvents()
            ' After an insert, lbl_ID takes the new identity from the table that was written.
            ' X_SERVICO is read again to pick that table.
            If Not IsNumeric(lbl_ID.Text) Then
                ' Looks up the product's service flag.
                If Not Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_SERVICO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "") Then
                    ' Identity from the product item table.
                    lbl_ID.Text = Funcoes.Busca_Identity("TBL_PEDIDOS_ITENS")
                Else
                    ' Identity from the service table.
                    lbl_ID.Text = Funcoes.Busca_Identity("TBL_PEDIDOS_SERVICOS")
                End If
            Else
                ' On edit, takes a snapshot of the screen and compares it with the earlier one. An
                ' audit record is written only when the earlier snapshot holds more than one
                ' element.
                Vetor_Dados_Atual_Itens = Procedures.Carrega_Vetor_Dados_Tela(Me)
                If Vetor_Dados_Anterior_Itens.Length > 1 Then
                    ' Writes the audit record of the changed item.
                    Call Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_PEDIDOS_ITENS", lbl_ID.Text, Vetor_Dados_Atual_Itens, Vetor_Dados_Anterior_Itens)
                End If
            End If
            ' Both snapshots are cut down to one element, so the next edit must capture a fresh
            ' earlier state.
            ReDim Vetor_Dados_Atual_Itens(0)
            ' Resets the earlier-state snapshot.
            ReDim Vetor_Dados_Anterior_Itens(0)

            ' Builds the service tax bases for the whole order, after either branch.
            Dim lancamentoImpostoServico = New LancamentoImpostoServico(TipoLancamentoImpostoServico.Pedido)

            ' Generates the service tax bases for this order.
            Call lancamentoImpostoServico.GerarBaseCalculoImpostosServicos(CInt(lbl_Cod.Text))

            ' ATUALIZA O GRID DOS ITENS DO PEDIDO
            Carrega_Grid_Itens()
            ' Reloads the grid and the totals so they show the saved row.
            Carrega_Totais_NF()
            ' MARGEM DE LUCRO TEM QUE VERIFICAR PARA TODOS OS ITENS 
            If Not X_Produto_Promocao Then ' produto normal
                ' Margin is checked for the order after saving. A failure stops here, so
                ' commission, item reset and payments are skipped, but the item stays saved.
                If Not Get_Margem_Minima() Then
                    ' Leaves after the margin failure.
                    Exit Sub
                End If
            End If

            ' Grouped vendor commission is generated only when a numeric vendor is set.
            If IsNumeric(txt_Vendedor.Text) Then
                '' Gera COMISSAO POR VENDEDOR AGRUPADO NO PARAMETRO PEDIDOS NA TABELA TBL_PEDIDOS_COMISSAO
                Comissao_Vendedor_Agrupado()
            End If

            ' The entry is reset only outside lot-product recording and when Comando is 0.
            If X_Gravar_Produto_Lote = False Then
                ' Only 0 resets the entry fields.
                If Comando = 0 Then
                    ' Clears the fields for the next item.
                    Novo_Itens(0)
                    ' Clears the shared description text.
                    Variaveis.txt_DescCampo = ""
                    ' When the setting is on, the key mapped to Cd_Novo is sent to start a new
                    ' item at once.
                    If X_Novo_Registro_Item = True Then
                        ' Sends the key mapped to the new-item action.
                        SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Novo) & "}")
                    End If
                End If
            End If

            ' Clearing the identity makes the next save insert a new row instead of updating this
            ' one.
            If Variaveis.Codigo_Item_Pesquisado Then
                ' Clears the item identity.
                lbl_ID.Text = ""
            End If

            ' =================================================================================================
            '' Gerar Pagamentos do item
            GerarPagamentoAutomaticamente()

            ' Payments are generated first and then recalculated over the updated order totals.
            RecalcularPagamentos()
            ' =================================================================================================
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' On error, pending field changes on the open recordset are discarded so they are not
            ' written by a later Update.
            If TbPedidosItens.State = 1 Then Call TbPedidosItens.CancelUpdate()
            ' Reports the error with the method name as context.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
