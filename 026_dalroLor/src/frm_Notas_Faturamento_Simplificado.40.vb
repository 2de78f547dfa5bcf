' Handles the line items of a sales invoice on this form. It deletes an item together with its
' dependent rows, renumbers the items that remain, clears the entry fields for the next item, sets
' the quantity-discount flag and checks a minimum-margin rule against the unit price. The invoice
' code in txt_Codigo is passed through ValorNumerico and built into SQL filters on the
' TBL_NOTAS_FATURAMENTO_ITENS tables, after which the form reloads its grid and totals. The global
' flags X_Autorizou_Permissao and X_Autorizou_Credito carry the outcome of authorization forms
' back to these methods, and frm_Chamou tells those forms which caller opened them. Deletion
' depends on a fixed order: dependent rows first, then the item, then renumbering, payment
' recalculation and a reload.
Imports dalroLor.Procedures
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Entidades
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Negocios.Estoque.DebitoLote
Imports Mivorio.Empresarial.Negocios.Faturamento.NotaVenda
Imports Mivorio.Empresarial.Repositorio.RepositorioDados.Consultas.Comercial.Faturamento.NotasVendas

Partial Public Class frm_Notas_Faturamento_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does nothing unless the conference form exists and the caller asks for an update. The
    ''' quantity and product text are passed on before NovoItem clears those fields, so the calls
    ''' must stay in this order.
    ''' </summary>
    Private Sub MostrarTelaConferencia(atualizarQuantidadeProdutosNovos As Boolean)
        If _frmConferenciaProdutosNotaFiscal IsNot Nothing Then
            If atualizarQuantidadeProdutosNovos Then
                _frmConferenciaProdutosNotaFiscal.AtualizarListaProdutosNovos(txt_NrQuantidade.Text, txt_Produto.Text)

                NovoItem()
                _frmConferenciaProdutosNotaFiscal.BuscarDadosEPopularGridItens()
                _frmConferenciaProdutosNotaFiscal.Show()
            End If
        End If
    End Sub

    Private Sub ExcluirItem(ByVal codigoItem As Integer)
        Try
            If IsNumeric(codigoItem) Then
                ' The default button is No, so pressing Enter cancels the deletion.
                If MsgBox("Confirma Exclusão do Item: " & codigoItem & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
                ' A user without the delete permission can still go on if another user authorizes
                ' the action through AutorizaEvento.
                If Not CBool(TbPermissoes.Fields("X_EXCLUIR").Value) Then
                    If Not AutorizaEvento() Then Exit Sub
                End If

                ' ValorNumerico throws on empty or non-numeric text, and the Catch block then
                ' reports the error before anything is deleted.
                Dim codigoLancamento As String = ValorNumerico(txt_Codigo.Text)

                ' The serial-number, commission and export rows point to the item by its number,
                ' so they are removed before the item row itself.
                Deleta_Dados("TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE", "CD_LANCAMENTO = " & codigoLancamento & " AND CD_ITEM_NF = " & codigoItem)
                Deleta_Dados("TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES", "CD_LANCAMENTO = " & codigoLancamento & " AND CD_ITEM_VENDA = " & codigoItem)
                Deleta_Dados("TBL_NOTAS_FATURAMENTO_ITENS_EXPORTACAO", "CD_LANCAMENTO = " & codigoLancamento & " AND CD_ITEM_NF = " & codigoItem)
                Deleta_Dados("TBL_NOTAS_FATURAMENTO_ITENS", "(CD_LANCAMENTO = " & codigoLancamento & ") AND (CD_ITEM = " & codigoItem & ")")

                Zerar_Valores_Rateio(False)
                ' Keeps the form's row counter in step with the row that was just removed.
                Linha_Atual -= 1

                ' Closes the gap left by the removed item so that the remaining items are numbered
                ' 1..n again.
                Atualiza_Item()

                Funcoes.CarregarLotesQuantidadeIndisponivel(codigoLancamento, "TBL_NOTAS_FATURAMENTO_ITENS", LotesIndisponiveis)

                Funcoes.RecalcularFcpItensNota(codigoLancamento, txt_Cliente.Text, False)
                ' Reads the material from the grid's current row before Localizar reloads the
                ' form, so this is still the row that was clicked.
                _notaVendaServico.ValidarDescontoQuantidadeSubGrupo(lbl_Cod.Text, dgv_Detalhamento.CurrentRow.Cells.Item("CD_MATERIAL").Value)
            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            ' Renumbers the items of this invoice again and then recalculates payments against the
            ' reduced item list.
            Funcoes.ReordenarCodigoItens("TBL_NOTAS_FATURAMENTO_ITENS", $"CD_LANCAMENTO = {ValorNumerico(txt_Codigo.Text)}")
            RecalcularPagamentos()

            ' Codigo_Pesquisado makes Localizar reload this same invoice. The seller text is saved
            ' here and written back after NovoItem, so the reload leaves the seller field
            ' unchanged.
            Codigo_Pesquisado = txt_Codigo.Text
            Dim lEcondico As String = txt_Vendedor.Text
            Localizar()

            NovoItem()
            ValoresTotaisNota()

            txt_Vendedor.Text = lEcondico

            txt_Produto.Focus()

            Controla_Botoes(3)
        Catch EX As Exception
            ' The message includes the name of the current method, so error reports show which
            ' routine failed.
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets frm_Chamou so the authorization form knows its caller. It returns X_Autorizou_Permissao
    ''' as that form leaves it.
    ''' </summary>
    Private Function AutorizaEvento() As Boolean
        frm_Chamou = Me.Name
        Centra_Pesquisa_Sem_Maximizar(frm_Autorizar_Permissoes)
        Return X_Autorizou_Permissao
    End Function

    ''' <summary>
    ''' Parses the text as an integer in the current culture, allowing surrounding blanks and a
    ''' leading sign, and writes it back in invariant form. For example, " 0042 " becomes "42". The
    ''' result holds only an optional minus sign and digits. It throws FormatException on empty or
    ''' non-numeric text and OverflowException outside the Long range.
    ''' </summary>
    Private Shared Function ValorNumerico(valor As String) As String
        Return Long.Parse(valor, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.CurrentCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Sub dgv_Detalhamento_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellContentClick
        Try
            ' Clicks are ignored while btn_Editar is enabled.
            If btn_Editar.Enabled = True Then Exit Sub

            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            pnl_Principal.AutoScroll = True

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            ' Lets the status text appear before the deletion work starts.
            System.Windows.Forms.Application.DoEvents()

            ' Only the delete-button column deletes an item. The product and discount checks below
            ' run for a click on any cell.
            If dgv_Detalhamento.Columns.Item(e.ColumnIndex).Name = "btnExcluirItem" Then
                ExcluirItem(dgv_Detalhamento.CurrentRow.Cells.Item("CD_ITEM").Value)
            End If

            ValidarAlteracaoProduto()
            ValidarCamposDescontoUsuario()

            frm_Principal.st_Status.Text = "Pronto."
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the item entry fields, then sets the quantity to 1 as the default for a new item.
    ''' Formata_Campos runs last so the values just written get formatted.
    ''' </summary>
    Private Sub NovoItem()
        txt_Almoxarifado.Text = ""
        txt_PrDesconto.Text = 0
        txt_NrQuantidade.Text = 0
        txt_Produto.Text = ""
        txt_VlUnitario.Text = 0
        txt_Lote.Text = 0
        txt_VlDesconto_Item.Text = 0
        ed_VlTotal_Item.Text = 0

        lblMaterial.Text = ""
        lblAlmoxarifado.Text = ""
        lblLote.Text = ""

        txt_NrQuantidade.Text = 1

        Formata_Campos()
        Controla_Botoes(1)
    End Sub

    ''' <summary>
    ''' Sets X_DESCONTO_QUANTIDADE to 1 or 0 on every row of this invoice that has the current
    ''' material, not only on one item number.
    ''' </summary>
    Private Sub ValidarDescontoQuantidadeItem(comando As Boolean)
        Try
            Dim codigoLancamento As String = ValorNumerico(txt_Codigo.Text)
            Dim codigoMaterial As String = ValorNumerico(txt_Produto.Text)

            RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando($"UPDATE TBL_NOTAS_FATURAMENTO_ITENS SET X_DESCONTO_QUANTIDADE = {If(comando = False, "0", "1")} WHERE CD_LANCAMENTO = {codigoLancamento} AND CD_MATERIAL = {codigoMaterial}")

            ' The item rows have changed, so the checksum for this invoice's items is written
            ' again, and the pending flag is cleared.
            GravarMD5($"CD_LANCAMENTO = {codigoLancamento}", "TBL_NOTAS_FATURAMENTO_ITENS", "")
            X_Desconto_Quantidade = False
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the unit price passes the minimum-margin rule or no rule applies. Returns
    ''' False when the price is refused and no override is authorized, in which case the saved item
    ''' is also removed. If an exception is caught, the function ends without a Return and so gives
    ''' Boolean's default, False.
    ''' </summary>
    Private Function Get_Margem_Minima() As Boolean
        Try
            ' With no product code or an empty grid there is nothing to check, so the price is
            ' accepted.
            If Not IsNumeric(txt_Produto.Text) Then Return True
            If dgv_Detalhamento.RowCount = 0 Then Return True

            Application.DoEvents()

            Dim X_Margem As Boolean = False
            Dim X_MARGEM_MINIMA As String = 0
            Dim X_SQL As String
            Dim X_Subgrupo As String

            Dim TbMargem As New ADODB.Recordset

            With TbMargem
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                X_SQL = "SELECT VL_MARGEM_MINIMA FROM DBO.TBL_MATERIAIS_DADOS_ADICIONAIS WHERE CD_MATERIAL = " & ValorNumerico(txt_Produto.Text)

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbMargem, X_SQL)
                X_SQL = ""

                ' When the product has no row or a margin of zero or less, X_Margem stays False
                ' and no product-level rule applies.
                If TbMargem.RecordCount > 0 Then
                    X_MARGEM_MINIMA = TbMargem.Fields("VL_MARGEM_MINIMA").Value

                    If X_MARGEM_MINIMA > 0 Then
                        X_Margem = True
                    End If
                End If

                .Close()
            End With

            TbMargem = Nothing

            Application.DoEvents()

            ' The product's subgroup is fetched so that a subgroup-level minimum margin can be
            ' used when the product has none.
            X_Subgrupo = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                    Me.Name,
                                                    "CD_SUBGRUPO",
                                                    "TBL_MATERIAIS",
                                                    "CD_MATERIAL = " & ValorNumerico(txt_Produto.Text),
                                                    "",
                                                    "")

            Application.DoEvents()

            Dim X_Margem_Subgrupo = False
            Dim X_MARGEM_MINIMA_Subgrupo As String = 0
            Dim Tb_Margem_Subgrupo As New ADODB.Recordset

            With Tb_Margem_Subgrupo
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                X_SQL = "SELECT VL_MARGEM_MINIMA FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & CodigoOuNulo(X_Subgrupo)

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Margem_Subgrupo, X_SQL)
                X_SQL = ""

                If Tb_Margem_Subgrupo.RecordCount > 0 Then
                    X_MARGEM_MINIMA_Subgrupo = Tb_Margem_Subgrupo.Fields("VL_MARGEM_MINIMA").Value

                    If X_MARGEM_MINIMA_Subgrupo > 0 Then
                        X_Margem_Subgrupo = True
                    End If
                End If

                .Close()
            End With

            Tb_Margem_Subgrupo = Nothing

            ' A positive product margin takes precedence, and the subgroup margin is checked only
            ' in the ElseIf branch.
            If X_Margem = True Then
                Dim TbCusto As New ADODB.Recordset
                Dim X_CusMedio As String = ""

                ' CÁLCULO DA PORCENTAGEM PARA BUCAR MARGEM MÍNIMA DE VENDA DO PRODUTO DAQUELA FILIAL EMITENTE
                With TbCusto
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Adds up the ICMS, PIS, COFINS, commission and freight amounts stored on the
                    ' current item (_codigoItem) for this invoice.
                    X_SQL = "SELECT VL_ICMS +  VL_PIS +  VL_COFINS +  VL_COMISSAO +  VL_FRETE AS VL_DESCONTOS " &
                    "FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = " & ValorNumerico(txt_Codigo.Text) & " AND CD_ITEM = " & _codigoItem

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbCusto, X_SQL)
                    X_SQL = ""

                    ' If the item row is not found, no comparison is made and the function falls
                    ' through to return True.
                    If TbCusto.RecordCount > 0 Then
                        X_CusMedio = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                                Me.Name,
                                                                "VL_CUSTO_MEDIO",
                                                                "SEL_MATERIAIS_PESQUISA",
                                                                "CD_MATERIAL = " & ValorNumerico(txt_Produto.Text),
                                                                "",
                                                                "")

                        ' A missing or non-numeric average cost counts as 0.
                        If Not IsNumeric(X_CusMedio) Then X_CusMedio = 0

                        Dim X_Valor_Venda As String
                        Dim X_Valor_Margem As String

                        ' The value compared is the unit price minus the average cost minus the
                        ' item charges. For example, a price of 100 with a cost of 60 and charges
                        ' of 15 gives 25, which fails a minimum margin of 30.
                        X_Valor_Venda = (CDbl(txt_VlUnitario.Text) - CDbl(X_CusMedio) - CDbl(TbCusto.Fields("VL_DESCONTOS").Value))
                        X_Valor_Margem = X_Valor_Venda / txt_VlUnitario.Text * 100

                        If CDbl(X_Valor_Venda) < CDbl(X_MARGEM_MINIMA) Then
                            ' The recordset is closed here because the Return statements below
                            ' leave the With block before the later Close is reached.
                            .Close()

                            MsgBox("Valor de Venda não Pode ser Inferior a Margem Mínima de Venda do Produto.Verifique as Configurações do Produto.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            ' An override goes through frm_Autoriza_Credito, with frm_Chamou
                            ' marked "_Valor_Margem". A True X_Autorizou_Credito accepts the
                            ' price.
                            If MsgBox("DESEJA AUTORIZAR VENDA DESTE PRODUTO?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                                frm_Chamou = Me.Name & "_Valor_Margem"
                                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                                If X_Autorizou_Credito = True Then
                                    Return True
                                End If
                            End If

                            ' The item is already saved only when _codigoItem is greater than 0.
                            ' In that case its commissions and the item are deleted, and the
                            ' remaining items are renumbered.
                            If _codigoItem > 0 Then
                                ' APAGANDO COMISSÃO DO ÍTEM
                                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES WHERE CD_LANCAMENTO = " & ValorNumerico(txt_Codigo.Text) & " AND CD_ITEM_VENDA = " & _codigoItem)

                                ' APAGANDO ÍTEM...
                                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE (CD_LANCAMENTO = " & ValorNumerico(txt_Codigo.Text) & ") AND (CD_ITEM = " & _codigoItem & ")")

                                Linha_Atual -= 1

                                Atualiza_Item()
                            End If

                            ' Reloads the grid and resets the buttons for a new entry before
                            ' reporting the refusal.
                            Carrega_Grid_Itens()
                            Controla_Botoes(1)
                            If txt_Produto.Enabled = True Then txt_Produto.Focus()
                            Return False
                        End If
                    End If

                    .Close()
                End With

                TbCusto = Nothing

            ElseIf X_Margem_Subgrupo = True Then
                Dim TbCusto As New ADODB.Recordset
                Dim X_CusMedio As String = ""

                ' CÁLCULO DA PORCENTAGEM PARA BUCAR MARGEM MÍNIMA DE VENDA DO PRODUTO DAQUELA FILIAL EMITENTE
                With TbCusto
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    X_SQL =
                        "SELECT VL_ICMS +  VL_PIS +  VL_COFINS +  VL_COMISSAO +  VL_FRETE AS VL_DESCONTOS " &
                        "FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE CD_LANCAMENTO = " & ValorNumerico(txt_Codigo.Text) & " AND CD_ITEM = " & _codigoItem

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbCusto, X_SQL)
                    X_SQL = ""

                    If TbCusto.RecordCount > 0 Then
                        X_CusMedio = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                                Me.Name,
                                                                "VL_CUSTO_MEDIO",
                                                                "SEL_MATERIAIS_PESQUISA",
                                                                "CD_MATERIAL = " & ValorNumerico(txt_Produto.Text),
                                                                "",
                                                                "")

                        If Not IsNumeric(X_CusMedio) Then X_CusMedio = 0

                        Dim X_Valor_Venda As String
                        Dim X_Valor_Margem As String

                        X_Valor_Venda = (CDbl(txt_VlUnitario.Text) - CDbl(X_CusMedio) - CDbl(TbCusto.Fields("VL_DESCONTOS").Value))
                        X_Valor_Margem = X_Valor_Venda / txt_VlUnitario.Text * 100

                        ' Uses the same price-minus-cost-minus-charges difference, compared with
                        ' the subgroup threshold.
                        If CDbl(X_Valor_Venda) < CDbl(X_MARGEM_MINIMA_Subgrupo) Then
                            .Close()

                            MsgBox("Valor de Venda não Pode ser Inferior a Margem Mínima de Venda do Produto.Verifique as Configurações do Produto.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            If MsgBox("DESEJA AUTORIZAR VENDA DESTE PRODUTO?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                                frm_Chamou = Me.Name & "_Valor_Margem"
                                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                                If X_Autorizou_Credito = True Then
                                    Return True
                                End If
                            End If

                            ' Deletes the refused item the same way as in the product branch, when
                            ' it has already been saved.
                            If _codigoItem > 0 Then
                                ' APAGANDO COMISSÃO DO ÍTEM
                                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES WHERE CD_LANCAMENTO = " & ValorNumerico(txt_Codigo.Text) & " AND CD_ITEM_VENDA = " & _codigoItem)

                                ' APAGANDO ÍTEM...
                                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE (CD_LANCAMENTO = " & ValorNumerico(txt_Codigo.Text) & ") AND (CD_ITEM = " & _codigoItem & ")")

                                Linha_Atual -= 1

                                Atualiza_Item()
                            End If

                            Carrega_Grid_Itens()
                            Controla_Botoes(1)
                            If txt_Produto.Enabled = True Then txt_Produto.Focus()
                            Return False
                        End If
                    End If

                    .Close()
                End With

                TbCusto = Nothing
            End If
            ' Reached when no positive margin is set, the item row is missing or the price meets
            ' the threshold.
            Return True
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Renumbers this invoice's items 1..n in their current CD_ITEM order. For example, items 1, 3
    ''' and 4 become 1, 2 and 3.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TbItens As New ADODB.Recordset
            Dim X_SQL As String

            With TbItens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Application.DoEvents()

                Dim codigoLancamento As String = ValorNumerico(txt_Codigo.Text)

                X_SQL = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE (CD_LANCAMENTO = " & codigoLancamento & ") ORDER BY CD_ITEM"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbItens, X_SQL)
                X_SQL = ""

                ' With no items nothing is updated and the checksum is not rewritten.
                If TbItens.RecordCount > 0 Then
                    Dim ItemCorrente As Integer = 1

                    TbItens.MoveFirst()
                    Do While TbItens.EOF = False
                        ' Each update targets the item's old number as read from the client-side
                        ' recordset. Rows are visited in ascending order and the new number is
                        ' never higher than the old one, so an update cannot land on a number that
                        ' a later row still holds.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET CD_ITEM = " & ItemCorrente & " WHERE (CD_LANCAMENTO = " & codigoLancamento & ") AND (CD_ITEM = " & TbItens.Fields("CD_ITEM").Value & ")")

                        ItemCorrente += 1

                        TbItens.MoveNext()
                    Loop

                    ' The checksum for this invoice's items is recomputed after all numbers have
                    ' changed.
                    GravarMD5($"CD_LANCAMENTO = {codigoLancamento}", "TBL_NOTAS_FATURAMENTO_ITENS", "")
                End If
                .Close()
            End With

            TbItens = Nothing
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
