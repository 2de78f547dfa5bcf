' Saves one order item from this form into TBL_PEDIDOS_ITENS, running a long chain of checks
' before the write and a chain of recalculations after it. Gravar reads its inputs from this
' form's text boxes and labels and from fields of frm_Pedidos. It marks bad fields through
' frm_Principal.ErrorProvider and stops at the first check that fails or that the user declines.
' The marked fields meet a single gate, Verifica_ErrorProvider, and after it come the stock,
' packaging, controlled-product and minimum-price checks. The row is written through the shared
' ADODB recordset TbOrcamentosItens, and taxes, observations, serial numbers, margin, commission
' and totals are then worked out again for the stored item.
#Region "Option"
Option Explicit On
#End Region

#Region "Imports"
Imports Mivorio.Empresarial.BD.Enumeradores
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports Mivorio.Empresarial.Entities.Entidades
Imports Mivorio.Empresarial.Entities.Pedidos
Imports Mivorio.Empresarial.Negocios.Fcp.Enum
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.UI
Imports Mivorio.SuporteOnline.Views
Imports System.Windows.Forms.ComponentModel
#End Region

Partial Public Class frm_Pedidos_Itens
    Inherits Form

#Region "Procedimentos"

    ''' <summary>
    ''' Setting gravacaoAutomaticaLote to True changes four things. A disabled Save button no longer
    ''' blocks the save, and the duplicate-item check is skipped. lbl_ID is cleared, so the row is
    ''' always inserted. The grid refresh through Localizar after the write is also skipped.
    ''' </summary>
    Private Sub Gravar(Comando As Byte, Optional gravacaoAutomaticaLote As Boolean = False)

        ' The order total is read before any check and read again at the end, after this item has
        ' been stored and its taxes worked out.
        BuscarValorTotalPedido(frm_Pedidos.lbl_Cod.Text)

        Try

            ' For an interactive call, a disabled Save button ends the method without any message.
            If btn_Salvar.Enabled = False And Not gravacaoAutomaticaLote Then
                Exit Sub
            Else

                ' The Tab keystroke is sent only when no items are waiting to be imported from a
                ' file.
                If Not ValidaExisteItensAImportarArquivo() Then
                    SendKeys.Send("{TAB}")
                End If

                ' These three calls run before any field is checked, so the checks below see the
                ' formatted values and the recalculated item total.
                Formata_Campos()
                ValidaQuantidadeEmbalagem()
                CalculaValorTotalItemValorMetragem()

                ValidaAlteraçãoClassificacaoCabecalho(frm_Pedidos.txt_Cliente.Text, frm_Pedidos.txtUltimaClassificacao.Text)

                Dim codigoClasif As String = frm_Pedidos.ed_Filial.Text

                ' The sales rule is checked only when both the nature code and the product code
                ' are numeric. A False result ends the save with no field marked.
                If IsNumeric(txt_CME.Text) And IsNumeric(txt_Produto.Text) Then

                    If Not Verifica_Regra_Venda(CInt(txt_Produto.Text), CInt(txt_CME.Text)) Then
                        Exit Sub
                    End If

                End If

                ZerarValores(True)

                ' Each status message is followed by DoEvents so that the status bar can repaint
                ' while the long checks run on the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
                System.Windows.Forms.Application.DoEvents()

                ' From here the checks only mark fields through Provider_Erro and then carry on.
                ' The marks are acted on together at the Verifica_ErrorProvider test further down,
                ' so several fields can be flagged in a single pass.
                If IsNumeric(txt_Produto.Text) = False Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If

                ' The discount and total boxes are converted with CDbl. If either text is not a
                ' number, CDbl throws and control goes to the Catch block at the end.
                If CDbl(txt_VlDesconto.Text) > CDbl(ed_VlTotal.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "Valor do Desconto não pode ser Maior que o Valor Total.", ErrorIconAlignment.MiddleLeft)
                End If

                If CDbl(txt_PrDesconto.Text) > 100.0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto não pode ser Maior que 100%.", ErrorIconAlignment.MiddleLeft)
                End If

                If IsNumeric(txt_Vendedor.Text) = False Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If

                ' The days-allowed-to-change check runs only when the emission date on the order
                ' header is a valid date, and it returns at once when that check fails.
                If IsDate(frm_Pedidos.txt_DtEmissao.Text) = True Then

                    If Verifica_Dias_Alterar_Dados(Me, frm_Pedidos.txt_DtEmissao.Text) = False Then
                        Exit Sub
                    End If

                End If

                Validar_Desconto_Maximo_Saidas_Usuario()

                ' When zero values are not allowed, both the unit price and the quantity must be
                ' strictly positive. For example, a quantity of 0 or -1 is marked.
                If Not X_Permitir_Valor_Zerado Then

                    If CDbl(txt_VlUnitario.Text) <= 0.0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "O Valor Unitário deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
                    End If

                    If CDbl(txt_NrQuantidade.Text) <= 0.0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "A Quantidade deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
                    End If

                End If

                ' The currency unit price is required only when the order has a numeric currency
                ' code and the currency field is shown. In every other case Provider_Erro is
                ' called with an empty message for that box.
                If IsNumeric(frm_Pedidos.txt_Moeda.Text) And txt_VlUnitario_Moeda.Visible = True Then

                    If CDbl(txt_VlUnitario_Moeda.Text) <= 0.0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "O Valor Unitário Moeda deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
                    End If

                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario_Moeda, "", ErrorIconAlignment.MiddleLeft)
                End If

                ' When the motive box is visible, a blank or all-space motive is marked. The same
                ' visibility later decides whether the minimum-price check is skipped.
                If txt_Motivo_VlUnitario.Visible = True Then

                    If Trim(txt_Motivo_VlUnitario.Text) = "" Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Motivo do Valor Unitário Abaixo do Valor Mínimo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    End If

                End If

                ' Lot, warehouse, packaging type and third-party sale entity are each required
                ' only while their box is enabled. A disabled box is never marked here.
                If txt_Lote.Enabled = True Then

                    If IsNumeric(txt_Lote.Text) = False Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Código do Lote é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    End If

                End If

                If txt_Almoxarifado.Enabled = True Then

                    If IsNumeric(txt_Almoxarifado.Text) = False Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    End If

                End If

                If txt_Tipo_Embalagem.Enabled = True Then

                    If IsNumeric(txt_Tipo_Embalagem.Text) = False Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Embalagem, "Código do Tipo de Embalagem é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    End If

                End If

                If txt_Entidade_Venda_Ordem.Enabled = True Then

                    If IsNumeric(txt_Entidade_Venda_Ordem.Text) = False Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade_Venda_Ordem, "Código da Entidade para Venda Ordem é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    End If

                End If

                ' TryParse leaves IdProduto at 0 when the product text is not an integer. That 0
                ' is then passed to the lot service calls below.
                Dim IdProduto As Integer
                Int32.TryParse(Me.txt_Produto.Text, IdProduto)

                ' The duplicate-item check runs only for interactive saves and only when the
                ' product code is numeric.
                If IsNumeric(txt_Produto.Text) And Not gravacaoAutomaticaLote Then
                    Verifica_Permite_Item_Duplicado(lbl_ID.Text, txt_Produto, "CD_MATERIAL", dgv_Detalhamento, False)
                End If

                ' This block runs only when discount release is not being controlled.
                ' Validar_Desconto_Vendedor runs in every branch but one: the item is not being
                ' edited, special-condition discounts above the user's limit are allowed, the
                ' special-discount label holds a positive value, and the typed percentage does not
                ' exceed that value.
                If Not controlarLiberacaoDesconto Then
                    If X_Editou = False Then

                        If X_Permitir_Desconto_Condicao_Especial_Superior_Usuario = True Then

                            If Trim(lbl_Desconto_especial.Text) <> "" Then

                                ' With a special discount of 15 and a typed discount of 10, the
                                ' condition holds and the seller check is skipped. With a typed
                                ' 20, or a label of 0, the seller check runs and a False result
                                ' ends the save.
                                If CDbl(lbl_Desconto_especial.Text) > 0.0 And CDbl(txt_PrDesconto.Text) <= CDbl(lbl_Desconto_especial.Text) Then
                                    'Não Faz Nada
                                Else
                                    If Validar_Desconto_Vendedor() = False Then
                                        Exit Sub
                                    End If
                                End If

                            Else

                                If Validar_Desconto_Vendedor() = False Then
                                    Exit Sub
                                End If

                            End If

                        Else

                            If Validar_Desconto_Vendedor() = False Then
                                Exit Sub
                            End If

                        End If

                    Else

                        If Validar_Desconto_Vendedor() = False Then
                            Exit Sub
                        End If

                    End If
                End If


                ' A missing or invalid delivery date is marked only when the setting makes it
                ' mandatory. Otherwise the box gets an empty message.
                If IsDate(txt_DtEntrega.Text) = False Then

                    If X_Obrigatorio_Informar_Data_Entrega_Itens Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrega, "Data de Entrega do Item do Pedido é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrega, "", ErrorIconAlignment.MiddleLeft)
                    End If

                End If

                ' ValidarLote receives the batch flag and can end the save before the error-mark
                ' gate.
                If Not ValidarLote(gravacaoAutomaticaLote) Then
                    Exit Sub
                End If

                ' This is the only place where the marks set above stop the save. The user is
                ' warned and focus is moved to a marked field.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                    MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                    Exit Sub
                End If

                ' frm_Chamou is set to this form's name just before the technical-sheet call. A
                ' True result from that call ends the save here, and the item is not written.
                frm_Chamou = Me.Name

                If Gerar_Produtos_Ficha_Tecnica_Pedido(Me) Then
                    Exit Sub
                End If

                '-- Verifica Estoque
                If X_Valida_Estoque Then

                    ' The stock check runs only when the global setting is on, the nature code is
                    ' numeric, and that nature's X_ESTOQUE column is true.
                    If IsNumeric(txt_CME.Text) AndAlso retornarValorConsulta(Of Boolean)(String.Format("SELECT X_ESTOQUE FROM TBL_CME WHERE CD_CME = {0}", CLng(txt_CME.Text)), False, False) Then

                        ' The stock alert flag comes from the order status. It is False when the
                        ' status code is not numeric, and it is passed on to each stock message
                        ' call below.
                        Dim X_Alerta_Estoque = If(IsNumeric(frm_Pedidos.txt_Status.Text), retornarValorConsulta(Of Boolean)(String.Format("SELECT X_ALERTA_ESTOQUE FROM TBL_STATUS_GLOBAL WHERE CD_STATUS = {0}", CLng(frm_Pedidos.txt_Status.Text)), False, False), False)

                        Dim Ds_Estoque As New DataSet

                        ' Without a numeric lot, stock is read by product, branch and warehouse.
                        ' With a lot, it is read by product and lot, and the service is also told
                        ' whether the product uses lot control.
                        If Not IsNumeric(txt_Lote.Text) Then
                            Ds_Estoque = Get_Estoque_Produto(txt_Produto.Text, Codigo_Filial, txt_Almoxarifado.Text)
                        Else
                            Ds_Estoque = Get_Estoque_Produto_Lotes(txt_Produto.Text, txt_Lote.Text, _loteServico.UsaControleLote(IdProduto))
                        End If

                        ' If no table comes back, every stock check is skipped. If a table comes
                        ' back with no rows, the item is treated as having zero stock in the Else
                        ' branch further down.
                        If Ds_Estoque.Tables.Count > 0 Then

                            If Ds_Estoque.Tables(0).Rows.Count > 0 Then

                                Dim NrQuantidadePedido As String = txt_NrQuantidade.Text
                                Dim CodigoItem = ed_Item.Text

                                ' The quantity to compare starts as the typed quantity, and the
                                ' grid rows of other items that draw on the same stock are added
                                ' to it. The row whose CD_ITEM equals the current item is skipped,
                                ' so an item being edited is not counted twice.
                                If dgv_Detalhamento.RowCount > 0 Then

                                    For i = 0 To dgv_Detalhamento.RowCount - 1

                                        If Not CodigoItem = dgv_Detalhamento.Rows(i).Cells("CD_ITEM").Value Then

                                            ' The three branches match rows by product only, by
                                            ' product and lot, or by product and warehouse,
                                            ' following which of the lot and warehouse boxes are
                                            ' numeric. Example: typed 5, plus another row of the
                                            ' same product with 3, gives 8.
                                            If IsNumeric(txt_Lote.Text) = False And IsNumeric(txt_Almoxarifado.Text) = False Then

                                                If dgv_Detalhamento.Rows(i).Cells("CD_MATERIAL").Value = txt_Produto.Text Then
                                                    NrQuantidadePedido = CStr(CDbl(NrQuantidadePedido) + CDbl(dgv_Detalhamento.Rows(i).Cells("NR_QUANTIDADE").Value))
                                                End If

                                            ElseIf IsNumeric(txt_Lote.Text) Then
                                                If dgv_Detalhamento.Rows(i).Cells("CD_MATERIAL").Value.ToString = txt_Produto.Text And dgv_Detalhamento.Rows(i).Cells("CD_LOTE").Value.ToString = txt_Lote.Text Then
                                                    NrQuantidadePedido = CStr(CDbl(NrQuantidadePedido) + CDbl(dgv_Detalhamento.Rows(i).Cells("NR_QUANTIDADE").Value))
                                                End If

                                            ElseIf IsNumeric(txt_Almoxarifado.Text) Then

                                                Dim codigoAlmoxarifado = 0

                                                ' A grid row with no warehouse value counts as
                                                ' warehouse 0, so it never matches a numeric
                                                ' warehouse code above 0.
                                                If Not IsNothing(dgv_Detalhamento.Rows(i).Cells("CD_ALMOXARIFADO").Value) AndAlso Not IsDBNull(dgv_Detalhamento.Rows(i).Cells("CD_ALMOXARIFADO").Value) Then
                                                    codigoAlmoxarifado = CInt(dgv_Detalhamento.Rows(i).Cells("CD_ALMOXARIFADO").Value)
                                                End If

                                                If dgv_Detalhamento.Rows(i).Cells("CD_MATERIAL").Value = txt_Produto.Text And codigoAlmoxarifado = txt_Almoxarifado.Text Then
                                                    NrQuantidadePedido = CStr(CDbl(NrQuantidadePedido) + CDbl(dgv_Detalhamento.Rows(i).Cells("NR_QUANTIDADE").Value))
                                                End If

                                            End If

                                        End If

                                    Next

                                End If

                                ' In this mode, quantities already held by other open orders are
                                ' added to the grid total before comparing with stock. The open
                                ' orders are those not finalised, not lost and not quotations, in
                                ' the same company and branch.
                                If X_Valida_Estoque_Quantidade_Anterior Then

                                    frm_Principal.st_Status.Text = "Aguarde... Verificando Estoque Pedidos Pendentes."
                                    System.Windows.Forms.Application.DoEvents()

                                    Dim Nr_Quantidade_Pendente As String = ""

                                    If Not IsNumeric(txt_Lote.Text) Then

                                        If IsNumeric(txt_Almoxarifado.Text) Then
                                            ' When the warehouse is numeric, the sum is also
                                            ' limited to that warehouse. In both non-lot sums,
                                            ' lines of the current order are left out because the
                                            ' grid total already accounts for them.
                                            Nr_Quantidade_Pendente = Sum_Campo_Tabela("NR_QUANTIDADE", "SEL_PEDIDOS_ITENS", "CD_MATERIAL = " & txt_Produto.Text & " AND " & _
                                                                                                                                            "X_FINALIZACAO = 0 AND " & _
                                                                                                                                            "X_PERDIDO = 0 AND " & _
                                                                                                                                            "X_ORCAMENTO = 0 AND " & _
                                                                                                                                            "CD_EMPRESA = " & Codigo_Empresa & " AND " & _
                                                                                                                                            "CD_FILIAL = " & Codigo_Filial & " AND " & _
                                                                                                                                            "CD_PEDIDO <> " & CLng(ed_Pedido.Text) & " AND " & _
                                                                                                                                            "CD_ALMOXARIFADO = " & txt_Almoxarifado.Text)
                                        Else
                                            Nr_Quantidade_Pendente = Sum_Campo_Tabela("NR_QUANTIDADE", "SEL_PEDIDOS_ITENS", "CD_MATERIAL = " & txt_Produto.Text & " AND " & _
                                                                                                                                        "X_FINALIZACAO = 0 AND " & _
                                                                                                                                        "X_PERDIDO = 0 AND " & _
                                                                                                                                        "X_ORCAMENTO = 0 AND " & _
                                                                                                                                        "CD_EMPRESA = " & Codigo_Empresa & " AND " & _
                                                                                                                                        "CD_FILIAL = " & Codigo_Filial & " AND " & _
                                                                                                                                        "CD_PEDIDO <> " & CLng(ed_Pedido.Text))
                                        End If

                                    Else

                                        ' When the product has lot control and automatic lot
                                        ' search is set to something other than Nenhum, both the
                                        ' lot filter and the exclusion of the current order are
                                        ' left out. The sum then covers every lot of the product,
                                        ' and it includes this order's own lines.
                                        Nr_Quantidade_Pendente = Sum_Campo_Tabela("NR_QUANTIDADE", "SEL_PEDIDOS_ITENS", "CD_MATERIAL = " & txt_Produto.Text & _
                                                                                                                                        If(Not _loteServico.UsaControleLote(IdProduto) OrElse _loteServico.ObterTipoBuscaLoteAutomatica() = TipoBuscaAutomaticaLote.Nenhum, " AND CD_LOTE = " & txt_Lote.Text, "") & " AND " &
                                                                                                                                        "X_FINALIZACAO = 0 AND " & _
                                                                                                                                        "X_PERDIDO = 0 AND " & _
                                                                                                                                        "X_ORCAMENTO = 0 AND " & _
                                                                                                                                        "CD_EMPRESA = " & Codigo_Empresa & " AND " & _
                                                                                                                                        "CD_FILIAL = " & Codigo_Filial & _
                                                                                                                                        If(Not _loteServico.UsaControleLote(IdProduto) OrElse _loteServico.ObterTipoBuscaLoteAutomatica() = TipoBuscaAutomaticaLote.Nenhum, " AND CD_PEDIDO <> " & CLng(ed_Pedido.Text), ""))
                                    End If

                                    ' A result that is not numeric, such as an empty sum when no
                                    ' rows match, is treated as zero pending.
                                    If Not IsNumeric(Nr_Quantidade_Pendente) Then
                                        Nr_Quantidade_Pendente = "0"
                                    End If

                                    ' Example: grid total 8 plus 4 pending gives 12. Against a
                                    ' stock of 10, the overstock message is shown, and a False
                                    ' answer ends the save with validaEstoque set to False.
                                    Dim NrQuantidade As Decimal = CDec(NrQuantidadePedido) + CDec(Nr_Quantidade_Pendente)

                                    Dim nrEstoque As Decimal = CDec(Ds_Estoque.Tables(0).Rows(0).Item("NR_ESTOQUE"))

                                    If NrQuantidade > nrEstoque Then

                                        If Not _loteServico.MensagemInclusaoSemEstoquePedidos(X_Alerta_Estoque, IdProduto, CDec(Ds_Estoque.Tables(0).Rows(0).Item("NR_ESTOQUE")), CDec(NrQuantidadePedido), CDec(Nr_Quantidade_Pendente), CType(txt_CME.Text, Integer)) Then
                                            txt_NrQuantidade.Focus()
                                            validaEstoque = False
                                            Loading_Fim(False)
                                            Exit Sub
                                        End If

                                    End If

                                Else

                                    ' Without pending orders, only the grid total is compared with
                                    ' the first stock row.
                                    Dim nrQuantidadeAtual As Decimal = CDec(NrQuantidadePedido)

                                    Dim nrEstoqueAtual As Decimal = CDec(Ds_Estoque.Tables(0).Rows(0).Item("NR_ESTOQUE"))


                                    If nrQuantidadeAtual > nrEstoqueAtual Then

                                        ' When lot control with automatic lot search is active,
                                        ' going over stock in this mode is not reported, and the
                                        ' save continues.
                                        If Not _loteServico.UsaControleLote(IdProduto) OrElse _loteServico.ObterTipoBuscaLoteAutomatica() = TipoBuscaAutomaticaLote.Nenhum Then

                                            If Not _loteServico.MensagemInclusaoSemEstoque(X_Alerta_Estoque, IdProduto, CDec(Ds_Estoque.Tables(0).Rows(0).Item("NR_ESTOQUE")), CDec(NrQuantidadePedido), CType(txt_CME.Text, Integer)) Then
                                                txt_NrQuantidade.Focus()
                                                Loading_Fim(False)
                                                Exit Sub
                                            End If

                                        End If

                                    End If

                                End If
                            Else

                                ' When there is no stock row, any positive typed quantity is
                                ' reported as a sale against zero stock. A False answer returns
                                ' focus to the quantity box.
                                Dim nQtdEstoque As Decimal = CDec(txt_NrQuantidade.Text)

                                If nQtdEstoque > 0 Then
                                    If Not _loteServico.MensagemInclusaoSemEstoque(X_Alerta_Estoque, IdProduto, 0, nQtdEstoque, CType(txt_CME.Text, Integer)) Then
                                        txt_NrQuantidade.Focus()
                                        Loading_Fim(False)
                                        Exit Sub
                                    End If
                                End If

                            End If
                        End If
                    End If
                End If


                ' The packaging-multiple check applies only when the company type is 3, and only
                ' when the product's NR_INDICE is above zero.
                If Cod_Tipo_Empresa = 3 Then

                    Dim Nr_Indice As String = ""

                    If IsNumeric(txt_Produto.Text) = True Then
                        Nr_Indice = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_INDICE", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")
                    End If

                    If CDbl(Nr_Indice) > 0.0 Then

                        ' Example: a quantity of 10 with an index of 4 leaves 10 Mod 4 = 2. The
                        ' user is then asked, and answering No ends the save, while a quantity of
                        ' 8 passes silently.
                        If (CDbl(txt_NrQuantidade.Text) Mod CDbl(Nr_Indice)) <> 0.0 Then

                            If MsgBox("A Quantidade Informada é Incompatível com a Embalagem do Produto!" & vbNewLine & _
                                      "Confirma Gravar Produto?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                                Exit Sub
                            End If

                        End If

                    End If

                End If

                ' This check is for new items only. An order may carry a single third-party sale
                ' entity, so a new item naming a different entity than one already stored on the
                ' order is refused.
                If IsNumeric(lbl_ID.Text) = False Then

                    If txt_Entidade_Venda_Ordem.Enabled = True Then

                        If Busca_Count("TBL_PEDIDOS_ITENS", "CD_ENTIDADE_VENDA_ORDEM > 0 AND CD_PEDIDO = " & CLng(ed_Pedido.Text)) > 0 Then

                            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_ENTIDADE_VENDA_ORDEM", "TBL_PEDIDOS_ITENS", "CD_PEDIDO = " & CLng(ed_Pedido.Text) & " AND CD_ENTIDADE_VENDA_ORDEM IS NOT NULL", "", "") <> txt_Entidade_Venda_Ordem.Text Then

                                MsgBox("Já Existe Outra Entidade Informada para Gerar Venda Ordem!" & vbNewLine & _
                                       "Não é Possível Gerar Entidades Diferentes para Venda Ordem.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                Exit Sub

                            End If

                        End If

                    End If

                End If

                'Mensagem = Limite de Venda de Produtos Controlados
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Produto é Controlado."
                System.Windows.Forms.Application.DoEvents()

                ' For a controlled product, the monthly sales limit for this client, product,
                ' quantity and emission date is checked, and a result of 0 ends the save.
                If CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_CONTROLADO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")) = True Then
                    If Limite_Venda_Mes(frm_Pedidos.txt_Cliente.Text, txt_Produto.Text, txt_NrQuantidade.Text, frm_Pedidos.txt_DtEmissao.Text, 1) = 0 Then
                        Exit Sub
                    End If
                End If

                'Mensagem = Valor Mínimo de Venda de Produto
                If Not X_Produto_Promocao Then
                    ' The minimum sale value is checked only for products not on promotion and
                    ' only while the below-minimum motive box is hidden.
                    If txt_Motivo_VlUnitario.Visible = False Then

                        If Get_Valor_Minimo_Venda() = False Then
                            Exit Sub
                        End If

                    End If
                End If

                ' A batch save clears lbl_ID, so the IsNumeric tests below always take the insert
                ' path.
                If gravacaoAutomaticaLote Then
                    lbl_ID.Text = ""
                Else
                    Formata_Campos()
                End If

                frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                System.Windows.Forms.Application.DoEvents()

                Loading_Inicia(False)

                Dim sSQL As String = ""

                Dim Rst2 As New ADODB.Recordset
                Rst2.ActiveConnection = CnBanco
                Rst2.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                With TbOrcamentosItens

                    ' A closed recordset, or one about to receive a new item, is reopened with a
                    ' filter on order 0, which serves only as a base for AddNew. An existing item
                    ' is reopened on its own order and item numbers with a pessimistic lock, so
                    ' the fields below overwrite that row.
                    If .State = ADODB.ObjectStateEnum.adStateClosed Then
                        sSQL = "SELECT * FROM DBO.TBL_PEDIDOS_ITENS WHERE (CD_PEDIDO = 0)"
                        .Open(sSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                        sSQL = String.Empty
                    Else

                        If IsNumeric(lbl_ID.Text) = False Then
                            .Close()
                            sSQL = "SELECT * FROM DBO.TBL_PEDIDOS_ITENS WHERE (CD_PEDIDO = 0)"
                            .Open(sSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                            sSQL = String.Empty
                        Else
                            .Close()
                            sSQL = String.Format("SELECT * FROM DBO.TBL_PEDIDOS_ITENS WHERE (CD_PEDIDO = {0}) AND (CD_ITEM = {1})", CLng(ed_Pedido.Text), CLng(ed_Item.Text))
                            .Open(sSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                            sSQL = String.Empty
                        End If

                    End If

                    If IsNumeric(lbl_ID.Text) = False Then

                        ' CD_USUARIO is set only when the row is inserted, while CD_USUARIOAT is
                        ' written on every save. The new item number comes from Busca_MaxItem over
                        ' this order's items, and it is shown in ed_Item before being stored.
                        .AddNew()
                        .Fields("CD_USUARIO").Value = Codigo_Usuario

                        ed_Item.Text = CStr(Busca_MaxItem("CD_ITEM", "TBL_PEDIDOS_ITENS", "CD_PEDIDO = " & frm_Pedidos.lbl_Cod.Text))

                    End If

                    ' The product label can carry a second-price suffix, and only the text before
                    ' the separator is stored as the description. For example, "PARAFUSO  Vl.
                    ' Venda Dois: 2,50" gives "PARAFUSO".
                    Dim X_Produto = Split(lbl_Produto.Text, "  Vl. Venda Dois: ")

                    .Fields("CD_PEDIDO").Value = ed_Pedido.Text
                    .Fields("CD_ITEM").Value = ed_Item.Text
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text
                    .Fields("CD_MATERIAL").Value = txt_Produto.Text
                    .Fields("DS_MATERIAL").Value = X_Produto(0)
                    .Fields("DS_UNIDADE").Value = lbl_Unidade.Text
                    ' These numeric fields are converted with CDbl straight from the boxes. The
                    ' Formata_Campos call earlier fills them before they are read here.
                    .Fields("NR_QUANTIDADE").Value = CDbl(txt_NrQuantidade.Text)
                    .Fields("VL_UNITARIO_ST").Value = CDbl(txt_ValorUnitarioSt.Text)
                    .Fields("VL_UNITARIO").Value = CDbl(txt_VlUnitario.Text)
                    .Fields("VL_TOTAL").Value = CDbl(ed_VlTotal.Text)
                    .Fields("VL_UNITARIO_MOEDA").Value = CDbl(txt_VlUnitario_Moeda.Text)
                    .Fields("VL_TOTAL_MOEDA").Value = CDbl(ed_VlTotal_Moeda.Text)
                    .Fields("NR_PESO").Value = CDbl(txt_Peso_Bruto.Text)
                    .Fields("NR_PESO_LIQUIDO").Value = CDbl(txt_Peso_Liquido.Text)
                    .Fields("PR_COMISSAO").Value = CDbl(txt_PrComissao.Text)
                    .Fields("VL_DESCONTO_ITEM").Value = CDbl(txt_VlDesconto.Text)
                    ' The same typed discount value goes into both the item discount field and the
                    ' general discount field.
                    .Fields("VL_DESCONTO").Value = CDbl(txt_VlDesconto.Text)
                    .Fields("PR_DESCONTO").Value = CDbl(txt_PrDesconto.Text)
                    .Fields("PR_REDUCAO").Value = CDbl(txt_PrReducao.Text)
                    .Fields("PR_REDUCAO_ST").Value = CDbl(txt_PrReducaoST.Text)
                    .Fields("AL_ICMS").Value = CDbl(txt_Aliquota_ICMS.Text)
                    .Fields("AL_ICMS_SUBST").Value = CDbl(ed_AliquotaICMS_ST.Text)
                    .Fields("AL_MARGEM_SUBST").Value = CDbl(ed_PrMargem_ST.Text)
                    .Fields("AL_IPI").Value = CDbl(txt_AliquotaIPI.Text)
                    .Fields("VL_DESCONTO_AUTOMATICO").Value = CDbl(lbl_VlDesconto_Automatico.Text)
                    .Fields("PR_DESCONTO_AUTOMATICO").Value = CDbl(lbl_PrDesconto_Automatico.Text)
                    .Fields("NR_ALTURA_ITEM").Value = CDbl(lbl_NrAltura.Text)
                    .Fields("NR_LARGURA_ITEM").Value = CDbl(lbl_NrLargura.Text)
                    .Fields("VL_M2").Value = CDbl(lbl_NrMetro_Quadrado.Text)
                    .Fields("VL_M2_CALCULADO").Value = CDbl(lbl_NrMetro_Quadrado_Calculado.Text)
                    .Fields("VL_UNITARIO_VENDA").Value = CDbl(Vl_Unitario_Anterior)
                    .Fields("VL_UNITARIO_SEM_TROCA").Value = CDbl(lbl_ValorUnitario.Text)
                    .Fields("AL_PIS").Value = CDbl(Al_PIS)
                    .Fields("AL_COFINS").Value = CDbl(Al_COFINS)

                    ' Each optional code or text below is stored as DBNull when it is not numeric,
                    ' not blank or not a valid date. It is never stored as an empty string or as
                    ' zero.
                    If IsNumeric(txt_Nr_Pedido_Compra.Text) Then
                        .Fields("DS_PEDIDO_COMPRA").Value = txt_Nr_Pedido_Compra.Text
                    Else
                        .Fields("DS_PEDIDO_COMPRA").Value = DBNull.Value
                    End If


                    If txt_Cod_Item_Ordem_Compra.Text <> "" AndAlso IsNumeric(txt_Cod_Item_Ordem_Compra.Text) Then
                        .Fields("NR_ITEM_ORDEM_COMPRA").Value = txt_Cod_Item_Ordem_Compra.Text
                    Else
                        .Fields("NR_ITEM_ORDEM_COMPRA").Value = DBNull.Value
                    End If

                    ' Under discount release control, the authoriser is cleared on the item, and
                    ' later on the order header as well. Otherwise it is written only when
                    ' numeric, so a non-numeric value leaves whatever the row already held.
                    If controlarLiberacaoDesconto Then
                        .Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value = DBNull.Value
                    Else
                        If IsNumeric(Cod_Usuario_Autorizou_Desconto) Then
                            .Fields("CD_USUARIO_AUTORIZOU_DESCONTO").Value = Cod_Usuario_Autorizou_Desconto
                        End If
                    End If

                    If IsNumeric(txt_Lote.Text) Then
                        .Fields("CD_LOTE").Value = txt_Lote.Text
                    Else
                        .Fields("CD_LOTE").Value = DBNull.Value
                    End If

                    If IsNumeric(txt_Almoxarifado.Text) Then
                        .Fields("CD_ALMOXARIFADO").Value = txt_Almoxarifado.Text
                    Else
                        .Fields("CD_ALMOXARIFADO").Value = DBNull.Value
                    End If

                    If IsNumeric(txt_Tipo_Embalagem.Text) Then
                        .Fields("CD_TIPO_EMBALAGEM").Value = txt_Tipo_Embalagem.Text
                    Else
                        .Fields("CD_TIPO_EMBALAGEM").Value = DBNull.Value
                    End If

                    If IsNumeric(txt_Entidade_Venda_Ordem.Text) Then
                        .Fields("CD_ENTIDADE_VENDA_ORDEM").Value = txt_Entidade_Venda_Ordem.Text
                    Else
                        .Fields("CD_ENTIDADE_VENDA_ORDEM").Value = DBNull.Value
                    End If

                    If IsNumeric(lbl_Tabela_Preco.Text) = True Then
                        .Fields("CD_TABELA_PRECO").Value = lbl_Tabela_Preco.Text
                    Else
                        .Fields("CD_TABELA_PRECO").Value = DBNull.Value
                    End If

                    If IsNumeric(txt_CME.Text) = True Then
                        .Fields("CD_CME").Value = txt_CME.Text
                    Else
                        .Fields("CD_CME").Value = DBNull.Value
                    End If

                    If IsNumeric(Cod_Vendedor_Indicador) = True Then
                        .Fields("CD_VENDEDOR_INDICADOR").Value = Cod_Vendedor_Indicador
                    Else
                        .Fields("CD_VENDEDOR_INDICADOR").Value = DBNull.Value
                    End If

                    If Trim(txt_Motivo_VlUnitario.Text) <> "" Then
                        .Fields("DS_MOTIVO_VL_UNITARIO").Value = txt_Motivo_VlUnitario.Text
                    Else
                        .Fields("DS_MOTIVO_VL_UNITARIO").Value = DBNull.Value
                    End If

                    If Trim(txt_OBS.Text) <> "" Then
                        .Fields("DS_OBS").Value = txt_OBS.Text
                    Else
                        .Fields("DS_OBS").Value = DBNull.Value
                    End If

                    If Trim(lbl_CME.Text) <> "" Then
                        .Fields("DS_CME").Value = lbl_CME.Text
                    Else
                        .Fields("DS_CME").Value = DBNull.Value
                    End If

                    If IsDate(txt_DtEntrega.Text) Then
                        .Fields("DT_ENTREGA").Value = txt_DtEntrega.Text
                    Else
                        .Fields("DT_ENTREGA").Value = DBNull.Value
                    End If

                    ' X_PROMOCAO is stored as 0 or 1 from the promotion flag.
                    If X_Produto_Promocao = False Then
                        .Fields("X_PROMOCAO").Value = 0
                    Else
                        .Fields("X_PROMOCAO").Value = 1
                    End If

                    ' An empty Promocao is created when none exists, so that the three checks
                    ' below can read its properties.
                    If Promocao Is Nothing Then
                        Promocao = New Promocao()
                    End If

                    If IsNumeric(Promocao.CodigoPromocao) Then
                        .Fields("CD_NOME_PROMOCAO").Value = Promocao.CodigoPromocao
                    Else
                        .Fields("CD_NOME_PROMOCAO").Value = DBNull.Value
                    End If

                    If IsDate(Promocao.DataInicio) Then
                        .Fields("DT_INICIO_PROMOCAO").Value = Promocao.DataInicio
                    Else
                        .Fields("DT_INICIO_PROMOCAO").Value = DBNull.Value
                    End If

                    If IsDate(Promocao.DataFim) Then
                        .Fields("DT_FIM_PROMOCAO").Value = Promocao.DataFim
                    Else
                        .Fields("DT_FIM_PROMOCAO").Value = DBNull.Value
                    End If


                    If Trim(lbl_PrDesconto_Cascata.Text) <> "" Then
                        .Fields("DS_DESCONTO_CASCATA").Value = lbl_PrDesconto_Cascata.Text
                    Else
                        .Fields("DS_DESCONTO_CASCATA").Value = DBNull.Value
                    End If

                    If IsNumeric(txt_obra.Text) Then
                        .Fields("CD_OBRA").Value = txt_obra.Text
                    Else
                        .Fields("CD_OBRA").Value = DBNull.Value
                    End If

                    ' The update timestamp comes from the server through Busca_DataHora_Servidor
                    ' and not from the local clock.
                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                    ' Measurement fields are written only when a measurement update is pending,
                    ' and a non-numeric part leaves that column as it was. Clear then runs, so a
                    ' later save does not write the same measurements again.
                    If Metragem.Atualizar = True Then

                        If IsNumeric(Metragem.Quantidade) Then
                            TbOrcamentosItens.Fields("NR_QUANTIDADE_METRAGEM").Value = Metragem.Quantidade
                        End If

                        If IsNumeric(Metragem.Comprimento) Then
                            TbOrcamentosItens.Fields("NR_COMPRIMENTO").Value = Metragem.Comprimento
                        End If

                        If IsNumeric(Metragem.Largura) Then
                            TbOrcamentosItens.Fields("NR_LARGURA").Value = Metragem.Largura
                        End If

                        If IsNumeric(Metragem.Espessura) Then
                            TbOrcamentosItens.Fields("NR_ESPESSURA").Value = Metragem.Espessura
                        End If

                        If IsNumeric(Metragem.Altura) Then
                            TbOrcamentosItens.Fields("NR_ALTURA").Value = Metragem.Altura
                        End If

                        If IsNumeric(Metragem.IndicePeso) Then
                            TbOrcamentosItens.Fields("NR_INDICE_PESO").Value = Metragem.IndicePeso
                        End If

                        If IsNumeric(Metragem.Densidade) Then
                            TbOrcamentosItens.Fields("NR_DENSIDADE").Value = Metragem.Densidade
                        End If

                        If IsNumeric(Metragem.Corte) Then
                            TbOrcamentosItens.Fields("NR_CORTE").Value = Metragem.Corte
                        End If

                        Metragem.Clear()

                    End If

                    ' The selective tax rate is written on every save.
                    TbOrcamentosItens.Fields("AL_IMPOSTO_SELETIVO").Value = PercentualImpostoSeletivo

                    ' A blank nature code is filled from BuscarNatureza, or with an empty string
                    ' when that returns Nothing. The filled text also feeds the FCP and tax calls
                    ' after the write. CD_CME was already assigned above from the earlier text, so
                    ' in this Update the new code only reaches the classification lookup.
                    Dim codigoNatureza As String = txt_CME.Text

                    If String.IsNullOrWhiteSpace(codigoNatureza) Then
                        txt_CME.Text = CStr(If(_reformaTributariaServico.BuscarNatureza(ed_Cliente.Text, Codigo_Filial, txt_Produto.Text), ""))
                        codigoNatureza = txt_CME.Text
                    End If

                    Dim classificacao As ClassificacaoTributaria = _classificacaoTributariaServico.ObterClassificacaoTributaria(codigoNatureza)

                    ' When no classification is found for the nature, the two IBS/CBS columns keep
                    ' their previous values.
                    If Not classificacao Is Nothing Then
                        TbOrcamentosItens.Fields("CD_CST_IBS_CBS").Value = classificacao.CodigoCstIbsCbs
                        TbOrcamentosItens.Fields("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS").Value = classificacao.CodigoClassificacaoTributaria
                    End If

                    ' Update commits the row. Delivery-control rows for this order and item are
                    ' then deleted using the values just stored in the recordset.
                    .Update()

                    Call Deleta_Dados("TBL_PEDIDOS_ITENS_CONTROLE_ENTREGA", "(CD_PEDIDO = " & .Fields("CD_PEDIDO").Value & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                    ' This clears the discount authoriser on the order header, to match the item
                    ' field cleared above.
                    If controlarLiberacaoDesconto Then
                        CnBanco.Execute(String.Format("UPDATE TBL_PEDIDOS Set CD_USUARIO_AUTORIZOU_DESCONTO = NULL WHERE CD_PEDIDO =  {0} ", .Fields("CD_PEDIDO").Value))
                    End If

                End With


                'Busca Regras Calculo Impostos
                Regra_Calculo_Impostos(Me, ed_Pedido.Text, ed_Item.Text, 3, False)

                Get_Informacoes_Tecnicas_Produto()

                frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

                If gravacaoAutomaticaLote = False Then

                    If Not Variaveis.X_Gravar_Produto_Lote Then

                        ' After an interactive save of a new item, the CD_ID just generated is
                        ' copied into lbl_ID, so the next save edits this row instead of inserting
                        ' another. The item is then located again. Edited items are only located
                        ' again.
                        If IsNumeric(lbl_ID.Text) = False Then
                            lbl_ID.Text = CType(TbOrcamentosItens.Fields("CD_ID").Value, String)
                            Codigo_Pesquisado = CLng(ed_Item.Text)
                            Localizar()
                        Else
                            Variaveis.Codigo_Pesquisado = CLng(ed_Item.Text)
                            Call Localizar()
                        End If

                    End If

                End If

                frm_Principal.st_Status.Text = "Aguarde... Calculando FCP."
                System.Windows.Forms.Application.DoEvents()

                ' The FCP taxes are worked out for the stored item. A nature code that is not
                ' numeric is passed as 0.
                _fcpServico.CalcularImpostosFcpFcpSt(ed_Pedido.Text, ed_Item.Text, txt_Produto.Text, ToInteger(txt_CME.Text, 0), ed_Cliente.Text, OrigemLancamento.Pedido, False)

                'Buscar Observação de Acordo com a Regra
                Dim obs_Regra = Get_Regra_OBS_NF_Item(ed_Pedido.Text, ed_Item.Text, txt_OBS.Text, 3)

                ' A rule observation is applied only when it is not blank and not already part of
                ' the item's observation text. Quotes are doubled before the UPDATE.
                If Trim(obs_Regra) <> "" Then

                    If txt_OBS.Text.IndexOf(obs_Regra) < 0 Then

                        If X_Gerar_Observacao_Regra_Automatico = False Then

                            ' Unless automatic observations are on, the user is asked first, and
                            ' No is the default button. With the setting on, the observation is
                            ' written without asking.
                            If MsgBox("Atualizar Observações de Acordo com a Regra?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                                System.Windows.Forms.Application.DoEvents()

                                CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS Set DS_OBS = '" & obs_Regra.Replace("'", "''") & "' WHERE CD_PEDIDO = " & CLng(ed_Pedido.Text) & _
                                                                                                                   " AND CD_ITEM = " & CLng(ed_Item.Text))

                            End If

                        Else

                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                            System.Windows.Forms.Application.DoEvents()

                            CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS SET DS_OBS = '" & obs_Regra.Replace("'", "''") & "' WHERE CD_PEDIDO = " & CLng(ed_Pedido.Text) & _
                                                                                                            " AND CD_ITEM = " & CLng(ed_Item.Text))

                        End If

                    End If

                End If

                frm_Principal.st_Status.Text = "Aguarde... Gerando Contabilização do Lançamento."
                System.Windows.Forms.Application.DoEvents()

                ' Item totals are loaded here, and again at the end once the remaining taxes have
                ' been worked out.
                Carrega_Totais_Itens()

                'Produto com controle de número de série
                If ValidarProdutoControleArmamento(txt_Produto.Text) Then

                    ' A serial-controlled product with no serials yet opens the serial form. The
                    ' loop keeps asking until the number of serials reaches the whole part of the
                    ' quantity; for example, 3.7 needs 3.
                    If Me.RetornarNumeroSerie(ed_Pedido.Text, txt_Produto.Text, ed_Item.Text).Count = 0 Then

                        MsgBox("Produto com controle de número de série. Necessário informá-lo.", vbExclamation, My.Application.Info.Title)

                        frm_Nome = Me.Name
                        Centra_Detalhamento(frm_Pedidos_Itens_Numero_Serie, 1)


                        While Not Me.RetornarNumeroSerie(ed_Pedido.Text, txt_Produto.Text, ed_Item.Text).Count >= System.Convert.ToInt32(Math.Floor(System.Convert.ToDecimal(txt_NrQuantidade.Text)))
                            If MsgBox($"Para o produto {txt_Produto.Text}, é obrigatório o preenchimento total dos números de série. Deseja inseri-lo?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Centra_Detalhamento(frm_Pedidos_Itens_Numero_Serie, 1)
                            Else
                                Me._pedidoServico.RemoverItensNumeroSeriePedido(Me.ed_Pedido.Text, Me.ed_Item.Text, Me.txt_Produto.Text)
                                Me._pedidoServico.RemoverItemPedido(Me.ed_Pedido.Text, Me.ed_Item.Text, Me.txt_Produto.Text)
                                Me.Carrega_Grid_Itens()
                                Me.Novo(0)
                                Exit While
                            End If
                        End While

                        If IsNumeric(txt_Produto.Text) Then
                            AdicionarNumerosSerieObservacaoItem(Me.RetornarNumeroSerie(ed_Pedido.Text, txt_Produto.Text, ed_Item.Text), ed_Pedido.Text, ed_Item.Text)
                        End If

                    End If

                End If

                '-- Atualiza Margem Minima
                If Not X_Produto_Promocao Then

                    ' The minimum margin check runs after the row is already saved. A False result
                    ' ends the method, and the commission, tax-rule, payment and total steps below
                    ' are skipped.
                    If Get_Margem_Minima() = False Then
                        Exit Sub
                    End If

                End If

                '-- Comissao Vendedor
                If IsNumeric(txt_Vendedor.Text) = True Then
                    ' The grouped commission runs only when the seller code is numeric.
                    Comissao_Vendedor_Agrupado()
                End If


                ' When a model or a command is in use, the additional information step runs just
                ' as if its button had been clicked.
                If X_UtilizaModelo = True Or X_UtilizaComando = True Then

                    Dim e As New EventArgs

                    btn_Detalhamento_Informacao_Adicional_Click(Me, e)

                End If

                '-- Regra de Impostos
                Verifica_Regra_Impostos(Me, ed_Pedido.Text, 3)

                ' When no file import is pending and the setting for a new record after saving is
                ' on, the key mapped to the new-record action is sent.
                If Not ValidaExisteItensAImportarArquivo() Then
                    If Variaveis.X_Novo_Registro_Item Then
                        SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
                    End If
                End If

                BuscarValorTotalPedido(frm_Pedidos.lbl_Cod.Text)

                GerarPagamentoAutomaticamente()

                ' When the header has a last classification, its description is appended to the
                ' client label after " - ". If no match is found, FirstOrDefault yields Nothing,
                ' so only the separator is added.
                If Not String.IsNullOrEmpty(frm_Pedidos.txtUltimaClassificacao.Text) Then
                    lbl_Cliente.Text &= String.Format(" - {0}", (From x In _entidadeRepositorio.ObterMultiplasClassificacoes Where x.CodigoClassificacao = frm_Pedidos.txtUltimaClassificacao.Text Select x.DescricaoClassificacao).FirstOrDefault)
                End If

                _pedidoServico.ValidarDescontoQuantidadeSubGrupo(ed_Pedido.Text, txt_Produto.Text)

                ' Manual-adjustment validation applies only to items imported from a file.
                If _importarItensArquivo Then
                    ValidaAjusteManualItemImportadoArquivo(txt_Produto.Text)
                End If

                ' The tax-reform taxes and the income tax withholding are worked out after every
                ' other item calculation. Totals are then reloaded, so the final display includes
                ' them.
                _reformaTributariaServico.CalcularImpostos("TBL_PEDIDOS_ITENS", ed_Pedido.Text, ed_Cliente.Text, txt_Produto.Text, ed_Item.Text, txt_CME.Text, False, False)

                _pedidoServico.CalcularIrrfItens(ed_Pedido.Text)

                Carrega_Totais_Itens()

                st_Status.Text = "Pronto."
                System.Windows.Forms.Application.DoEvents()
            End If

        Catch ex As Exception
            ' State 1 is an open recordset. A pending AddNew or edit is cancelled only when the
            ' cursor is positioned on a record, and then the error goes to Trata_Erros with this
            ' method's name.
            If TbOrcamentosItens.State = 1 AndAlso Not TbOrcamentosItens.BOF AndAlso Not TbOrcamentosItens.EOF Then TbOrcamentosItens.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
