' Handles item entry on a counter-sale order form. Choosing a product runs a pricing chain: table
' or branch price, currency conversion, special condition, average cost, promotion, payment-form
' index and table variation. It then shows stock and the ST unit value. Double-clicking a grid row
' loads that item back into the entry fields. The grid's delete button removes a product or
' service from the order in the database, renumbers the remaining items and reloads the grid and
' totals. The code shares state through the form's text boxes, the order code in lbl_Cod,
' Linha_Atual, AcaoLocalizar and several X_ flags. Every handler reports exceptions to Trata_Erros
' with the current method name.
Partial Public Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

    Private Sub CarregarTotalMoeda()
        Try
            ' When the field holds the placeholder text from Variaveis.txt_DescCampo, nothing is
            ' validated or reformatted.
            If txt_VlUnitario_Moeda.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Provider_Erro gets an empty message here, unlike the required-client message used
            ' for the product button, so a numeric value leaves no error text on the field.
            If IsNumeric(txt_VlUnitario_Moeda.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If

            Formata_Campos()

        Catch excecao As Exception
            Trata_Erros(excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click

        Try

            ' The flag is cleared before the search opens and is read near the end to decide
            ' whether the price-table variation applies. A true value left from an earlier click
            ' therefore cannot trigger it.
            X_Retornou_Pesquisa_Produto = False

            ' Without a client, the product code and its label are cleared and the search is never
            ' opened.
            If txt_Cliente.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                txt_Produto.Text = ""
                lbl_Produto.Text = ""
                Exit Sub
            End If

            Variaveis.frm_Nome = Name
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais")

            ' The label is cleared because the variation step later depends on it; it must hold
            ' only a table set during this click.
            lbl_Tabela_Preco.Text = ""
            Cod_Tabela_Preco_Validar = ""

            ' An unauthorized product stops the chain before any price is written.
            If Not Get_Produto_Autorizado(txt_Cliente.Text, txt_Produto.Text, txt_Produto, Me) Then
                Exit Sub
            End If

            X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)

            Get_Tabela_Preco()

            ' Val turns non-numeric product or currency text into 0 inside the SQL. The quote
            ' query takes the latest positive VL_COTACAO for the currency, ordered by DT_COTACAO
            ' descending.
            Dim X_Venda_Esperado As Decimal = retornarValorConsulta(Of Decimal)(String.Format("SELECT VL_VENDA FROM TBL_MATERIAIS WHERE CD_MATERIAL = {0}", Val(txt_Produto.Text)), 0)
            Dim X_Cotacao As Decimal = retornarValorConsulta(Of Decimal)(String.Format("SELECT TOP 1 VL_COTACAO FROM TBL_FINANCEIRO_MOEDAS_COTACAO WHERE VL_COTACAO > 0 AND CD_MOEDA = {0} ORDER BY DT_COTACAO DESC", Val(txt_Moeda.Text)), 1)

            ' A numeric price table takes the header-level table price and the quote-table lookup.
            ' Otherwise the branch price is used with empty table arguments.
            If IsNumeric(txt_Tabela_Preco.Text) Then
                Dim X_Copiar As String = txt_VlUnitario.Text
                txt_VlUnitario.Text = Get_Tabela_Preco_Cabecalho_Lcto(txt_Produto.Text, txt_VlUnitario.Text, txt_Tabela_Preco.Text, txt_FrPagto.Text, txt_DtEmissao.Text, txt_Moeda.Text, txt_Carteira.Text, txt_Cliente.Text)
                lbl_Tabela_Preco.Text = txt_Tabela_Preco.Text
                Dim Preco As New List(Of Decimal)
                Dim tabelaAtual As Integer
                ' Each code is converted to 0 when its text is not numeric, so
                ' retornaCotacaoTabelaPreco always gets integers.
                If Not IsNumeric(txt_Tabela_Preco.Text) Then
                    tabelaAtual = 0
                Else
                    tabelaAtual = CInt(txt_Tabela_Preco.Text)
                End If

                Dim produto As Integer
                If Not IsNumeric(txt_Produto.Text) Then
                    produto = 0
                Else
                    produto = CInt(txt_Produto.Text)
                End If

                Dim formaPagamento As Integer

                If Not IsNumeric(txt_FrPagto.Text) Then
                    formaPagamento = 0
                Else
                    formaPagamento = CInt(txt_FrPagto.Text)
                End If

                Dim carteira As Integer

                If Not IsNumeric(txt_Carteira.Text) Then
                    carteira = 0
                Else
                    carteira = CInt(txt_Carteira.Text)
                End If
                Dim moeda As Integer

                If Not IsNumeric(Me.txt_Moeda.Text) Then
                    moeda = 0
                Else
                    moeda = CInt(txt_Moeda.Text)
                End If

                Preco = retornaCotacaoTabelaPreco(tabelaAtual, produto, formaPagamento, carteira, moeda)

                ' With two values, index 1 is the local price and index 0 the currency price. With
                ' one value, e.g. 50 and a quote of 5, the local price is 50 and the currency
                ' price 10. With none, VL_VENDA is used and divided by the quote when there is a
                ' currency.
                If Preco.Count > 0 Then
                    If Preco.Count > 1 Then
                        txt_VlUnitario.Text = Preco.Item(1)
                        txt_VlUnitario_Moeda.Text = Preco.Item(0)
                    Else
                        txt_VlUnitario.Text = Preco.Item(0)
                        If moeda > 0 Then
                            txt_VlUnitario_Moeda.Text = Preco.Item(0) / X_Cotacao
                        End If
                    End If
                Else
                    txt_VlUnitario.Text = X_Venda_Esperado
                    If moeda > 0 Then
                        If X_Cotacao > 0 Then
                            txt_VlUnitario_Moeda.Text = txt_VlUnitario.Text / X_Cotacao
                        End If
                    Else
                        ' With no currency code, the currency unit field is set to 1.
                        txt_VlUnitario_Moeda.Text = 1
                    End If
                End If

            Else
                ' When the currency code is not numeric, the currency field becomes 1 here as
                ' well.
                txt_VlUnitario.Text = Get_Tabela_Preco_Filial(txt_Produto.Text, txt_VlUnitario.Text, "", txt_FrPagto.Text, txt_DtEmissao.Text, "")
                If IsNumeric(txt_Moeda.Text) Then
                    If X_Cotacao > 0 Then
                        txt_VlUnitario_Moeda.Text = txt_VlUnitario.Text / X_Cotacao
                    End If
                Else
                    txt_VlUnitario_Moeda.Text = 1
                End If
            End If

            ' After the special condition, a numeric currency code makes the currency field take
            ' the latest positive quote. This replaces whatever was computed above.
            Get_Condicao_Especial()

            If IsNumeric(txt_Moeda.Text) Then
                txt_VlUnitario_Moeda.Text = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                                                "VL_COTACAO", "TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & txt_Moeda.Text, "TOP 1 VL_COTACAO", " ORDER BY DT_COTACAO DESC ")
            End If

            ' The average cost replaces the price before the promotion is applied, so a promotion
            ' works from that cost.
            If X_Preco_Venda_Custo_Medio Then
                txt_VlUnitario.Text = Busca_CustoMedio(txt_Produto.Text, Variaveis.Codigo_Filial)
            End If

            ' The promotion result becomes the unit price. The payment-form index is applied only
            ' when no special condition was found.
            txt_VlUnitario.Text = Get_Produto_Promocao(Me, False, txt_Produto.Text, txt_FrPagto.Text, txt_DtEmissao.Text, txt_VlUnitario,
                                                       X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, True, Promocao)

            If Not Possui_Condicao_Especial Then
                Calcula_Venda_Indice_FrPagto(Me, txt_VlUnitario.Text, Pr_Indice_Forma_Pagamento)
            End If

            ' Variation runs only after a search that returned a product, and only when a table
            ' was recorded. For example, a price of 100 with a variation of 5 becomes 100 + 100 ×
            ' 0.05 = 105. The sum relies on VB's implicit string-to-number conversion.
            If X_Retornou_Pesquisa_Produto Then
                If Trim(lbl_Tabela_Preco.Text) <> "" Then
                    Dim X_Variacao As String = "0"
                    X_Variacao = Get_Variacao_Tabela_Preco(lbl_Tabela_Preco.Text)
                    If X_Variacao <> 0 Then
                        txt_VlUnitario.Text =
                            txt_VlUnitario.Text + (txt_VlUnitario.Text * (X_Variacao / 100))
                        Formata_Campos()
                    End If
                End If
            End If


            ' The product's portfolio and payment form are checked after pricing, using the values
            ' currently on screen.
            Call Get_Carteira_Autorizada_Material(txt_Produto, txt_Carteira.Text)
            Call Get_Forma_Pagamento_Autorizada_Material(txt_Produto, txt_FrPagto.Text)

            If X_Exibir_Dados_Estoque Then
                Dim Ds_Estoque As New DataSet
                Ds_Estoque = Get_Estoque_Produto(txt_Produto.Text, Variaveis.Codigo_Filial, "")
                If Ds_Estoque.Tables.Count > 0 Then
                    If Ds_Estoque.Tables(0).Rows.Count > 0 Then
                        ' Permitted stock is NR_ESTOQUE minus NR_QUANTIDADE_PEDIDOS. For example,
                        ' 120 − 20 shows as 100 with seven decimal places.
                        lbl_Estoque.Text = "Estoque Disponível: " & Ds_Estoque.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString & "   Pedidos Pendentes: " & Ds_Estoque.Tables(0).Rows(0).Item("NR_QUANTIDADE_PEDIDOS").ToString & "  Estoque Permitido: " & Format(Ds_Estoque.Tables(0).Rows(0).Item("NR_ESTOQUE").ToString - Ds_Estoque.Tables(0).Rows(0).Item("NR_QUANTIDADE_PEDIDOS").ToString, "#,#######0.0000000")
                    End If
                End If
            End If

            ' The ST unit value is computed only when both a product and an order code are
            ' present; otherwise it is set to 0.
            If txt_Produto.Text <> "" And txt_Codigo.Text <> "" Then
                txt_ValorUnitarioSt.Text = ObterValorUnitarioSt() : AtualizarValorUnitarioSt()
            Else
                txt_ValorUnitarioSt.Text = 0
            End If
        Catch excecao As Exception
            Trata_Erros(excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick

        Try
            ' The scroll position is saved first so it can be restored after Localizar_Itens
            ' reloads the item.
            iTopRow = dgv_Detalhamento.FirstDisplayedScrollingRowIndex

            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            Variaveis.Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            txt_Produto.Text = dgv_Detalhamento.CurrentRow.Cells("CD_MATERIAL").Value

            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            ' AcaoLocalizar is true only while Localizar_Itens runs; the Finally block resets it
            ' even after an exception.
            AcaoLocalizar = True
            Localizar_Itens()

            dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
            dgv_Detalhamento.Rows(Linha_Atual).Selected = True

            ' The FCP value is read from TBL_PEDIDOS for the row's CD_ID once the item has been
            ' loaded.
            valorFcpAntesEdicao = ObterValorFcpItem("TBL_PEDIDOS", dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value)

        Catch excecao As Exception
            Trata_Erros(excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        Finally
            AcaoLocalizar = False
        End Try
    End Sub

    Private Sub dgv_Detalhamento_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellContentClick

        Try

            ' Deletion is ignored while btn_Editar is enabled. It acts only on the delete-button
            ' column, and only when the user has X_Excluir permission.
            If btn_Editar.Enabled = True Then Exit Sub

            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            ' The status text is set before the column is checked, so clicks elsewhere in the grid
            ' just reset it to "Pronto."
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If (dgv_Detalhamento.Columns(e.ColumnIndex).Name = "BTN_EXCLUIR_PRODUTO") And
                 TbPermissoes.Fields("X_Excluir").Value Then

                ' X_SERVICO decides the path. Products clear child rows in several tables, while
                ' services are removed from TBL_PEDIDOS_SERVICOS only.
                If Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                      "X_SERVICO", "TBL_MATERIAIS", "CD_MATERIAL = " & dgv_Detalhamento.CurrentRow.Cells("CD_MATERIAL").Value) = False Then

                    ' Primeiro, verifica se o produto é um serviço.
                    If MsgBox("Confirma Remover Produto " & dgv_Detalhamento.CurrentRow.Cells(2).Value & " ?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                        frm_Principal.st_Status.Text = "Pronto."
                        Exit Sub
                    End If

                    ' Removing a product zeroes the order-level discount in the database and on
                    ' screen, then requeries TbOrcamentos.
                    If IsNumeric(lbl_Cod.Text) Then
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET VL_DESCONTO = 0, PR_DESCONTO = 0 WHERE CD_PEDIDO = " & lbl_Cod.Text)
                        txt_VlDesconto.Text = "0,00"
                        txt_PrDesconto.Text = "0,00"
                        TbOrcamentos.Requery()
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Produto do Pedido."
                    Application.DoEvents()

                    ' FCP is recalculated before the deletes. The deletes run in this order:
                    ' commissions, technical data, the item, volumes no item references in any
                    ' order, then delivery control.
                    RecalcularFcpItensPedido(txt_Codigo.Text, txt_Cliente.Text, False)

                    'DADOS DA COMISSÃO
                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_PEDIDOS_ITENS_COMISSOES WHERE CD_PEDIDO = " & lbl_Cod.Text & " AND CD_ITEM_PEDIDO = " & dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value)

                    'DADOS DA ANÁLISE
                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_PEDIDOS_ITENS_INFORMACOES_TECNICAS WHERE (CD_PEDIDO = " & lbl_Cod.Text & ") AND (CD_ITEM = " & dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value & ")")

                    'DADOS DO ITEM
                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & lbl_Cod.Text & " AND CD_ITEM = " & dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value)

                    'DADOS DO VOLUME
                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_PEDIDOS_ITENS_VOLUMES WHERE CD_ID NOT IN (SELECT CD_ID_VOLUME FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_ID_VOLUME IS NOT NULL)")

                    ' CONTROLE DE ENTREGA
                    Deleta_Dados("TBL_PEDIDOS_ITENS_CONTROLE_ENTREGA",
                                 "(CD_PEDIDO = " & lbl_Cod.Text & ") AND (CD_ITEM = " & dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value & ")")

                    ' Unavailable lots are reloaded after the item's rows are gone.
                    CarregarLotesQuantidadeIndisponivel(txt_Codigo.Text, "TBL_PEDIDOS_ITENS", LotesIndisponiveis)

                    RecalcularPagamentos()

                    ' The grid has not been reloaded yet, so CurrentRow still gives the removed
                    ' item's material for the subgroup discount check.
                    _pedidoServico.ValidarDescontoQuantidadeSubGrupo(lbl_Cod.Text, dgv_Detalhamento.CurrentRow.Cells("CD_MATERIAL").Value)
                Else
                    ' Caso o item seja um serviço, exclui somente da tabela TBL_PEDIDOS_SERVICOS.
                    If MsgBox("Confirma Remover Serviço " & dgv_Detalhamento.CurrentRow.Cells(2).Value & " ?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                        frm_Principal.st_Status.Text = "Pronto."
                        Exit Sub
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Serviço do Pedido."
                    Application.DoEvents()
                    'DADOS DO SERVIÇO
                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_PEDIDOS_SERVICOS WHERE CD_PEDIDO = " & lbl_Cod.Text & " AND CD_ITEM = " & dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value)

                    RecalcularPagamentos()
                End If

                ' Linha_Atual is moved back one row after a removal.
                Linha_Atual = Linha_Atual - 1

                ' Both item tables are renumbered for the order, so item codes stay in sequence
                ' after the gap left by the delete.
                ReordenarCodigoItens("TBL_PEDIDOS_ITENS", $"CD_PEDIDO = {lbl_Cod.Text}")
                ReordenarCodigoItens("TBL_PEDIDOS_SERVICOS", $"CD_PEDIDO = {lbl_Cod.Text}")

            Else
                frm_Principal.st_Status.Text = "Pronto."
                Exit Sub
            End If

            ' The grid and totals are reloaded after the deletes and renumbering, then item entry
            ' is reset with Novo_Itens(2).
            Carrega_Grid_Itens()

            Carrega_Totais_NF()

            Novo_Itens(2)
            If txt_Produto.Enabled Then txt_Produto.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch excecao As Exception
            Trata_Erros(excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Numbers CD_ITEM from 1 upward in the current user's TMP_IMPORTAR_LANCAMENTOS rows, in the
    ''' order the query returns them. Each row is updated through the connection while the read-only
    ''' recordset is only read.
    ''' </summary>
    Private Sub Ajusta_NrItens()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Ajustando Itens."
            Application.DoEvents()

            Dim X_SQL As String

            Dim Tb_Ajuste As New ADODB.Recordset

            With Tb_Ajuste
                ' A client-side cursor makes RecordCount the real row count, which the check below
                ' depends on.
                .ActiveConnection = ConexaoBd.CnBanco : .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                X_SQL = "SELECT * FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Variaveis.Codigo_Usuario & ")"
                .Open(X_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)

                ' Codigo_Pesquisado is reset to 0 whether or not any rows exist.
                Variaveis.Codigo_Pesquisado = 0
                X_SQL = String.Empty

                If .RecordCount > 0 Then
                    .MoveFirst()

                    ' The counter starts at 1, so three rows become items 1, 2 and 3.
                    Dim CD_ITEM As Long : CD_ITEM = 1

                    Do While Not .EOF
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_IMPORTAR_LANCAMENTOS SET CD_ITEM = " & CD_ITEM & " WHERE CD_ID = " & .Fields("CD_ID").Value)
                        CD_ITEM = CD_ITEM + 1
                        .MoveNext()
                    Loop
                End If

                .Close()
            End With

            Tb_Ajuste = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch excecao As Exception
            Trata_Erros(excecao.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub


End Class
