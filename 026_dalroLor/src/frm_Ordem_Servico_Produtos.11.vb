' Backs the product line of a service order form: picking a product, pricing it, showing its stock
' and editing quantity, unit price and total. The product button sets the unit price in stages,
' each later source overwriting the earlier one: the branch table, the calling order's header
' table, average cost, promotion, then a price-table variation. frm_Chamou_Item holds which caller
' (frm_Ordem_Servico or frm_Ordem_Servico_Simplificado) supplies the header values. Toolbar
' buttons only re-send their configured shortcut keys, and field handlers filter keystrokes and
' recalculate the discount when a field is validated.
Imports System.Math
Imports System.Windows.Forms.VisualStyles
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Partial Public Class frm_Ordem_Servico_Produtos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole product selection and pricing sequence. Any exception stops the sequence
    ''' wherever it is and is reported through Trata_Erros, so the fields may keep a partly updated
    ''' price.
    ''' </summary>
    Private Sub btn_Produto_Click(sender As System.Object, e As System.EventArgs) Handles btn_Produto.Click
        Try
            ' Reset before the search so the variation step further down only runs if something
            ' during this click sets the flag back to True.
            X_Retornou_Pesquisa_Produto = False

            frm_Nome                                = Me.Name
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
            ' The label and Cod_Tabela_Preco_Validar are cleared so that no price table from a
            ' previous product survives; later steps fill them again only when a table applies.
            lbl_Tabela_Preco.Text                   = ""
            lbl_Tabela_Preco_Nome.Text              = ""
            Cod_Tabela_Preco_Validar                = ""

            ' If the product fails the authorization check for this supplier, the click ends here
            ' and none of the pricing or stock steps run.
            If Not Get_Produto_Autorizado(ed_Fornecedor.Text, txt_Produto.Text, txt_Produto, Me) Then Exit Sub
            Get_Tabela_Preco()
            Get_Condicao_Especial()
            ' Decides which keystroke filter the quantity field uses, whole numbers or decimals.
            X_Unidade_Inteira = Get_Unidade_Inteira( txt_Produto.Text )

            ' First price source, the branch price table for the order's issue date, with the
            ' current field value passed in as the starting price.
            txt_VlUnitario.Text             = Get_Tabela_Preco_Filial(txt_Produto.Text, txt_VlUnitario.Text, lbl_Tabela_Preco.Text, "", frm_Ordem_Servico.txt_DtEmissao.Text, "")

            ' When the caller's header has a numeric price table, that table overrides the branch
            ' price and is copied into the label, so the variation step below applies to it.
            If frm_Chamou_Item = "frm_Ordem_Servico"            AndAlso IsNumeric(frm_Ordem_Servico.txt_Tabela_Preco.Text) Then
                txt_VlUnitario.Text         = Get_Tabela_Preco_Cabecalho_Lcto(txt_Produto.Text, txt_VlUnitario.Text,  frm_Ordem_Servico.txt_Tabela_Preco.Text, frm_Ordem_Servico.txt_FrPagto.Text, frm_Ordem_Servico.txt_DtEmissao.Text, frm_Ordem_Servico.txt_Moeda.Text, frm_Ordem_Servico.txt_Carteira.Text, frm_Ordem_Servico.txt_Cliente.Text )

                lbl_Tabela_Preco.Text = frm_Ordem_Servico.txt_Tabela_Preco.Text
            End If

            ' Same override as above, reading the header fields of the simplified order form
            ' instead.
            If frm_Chamou_Item = "frm_Ordem_Servico_Simplificado" AndAlso IsNumeric(frm_Ordem_Servico_Simplificado.txt_Tabela_Preco.Text) Then
                txt_VlUnitario.Text         = Get_Tabela_Preco_Cabecalho_Lcto(txt_Produto.Text, txt_VlUnitario.Text,  frm_Ordem_Servico_Simplificado.txt_Tabela_Preco.Text, frm_Ordem_Servico_Simplificado.txt_FrPagto.Text, frm_Ordem_Servico_Simplificado.txt_DtEmissao.Text, frm_Ordem_Servico_Simplificado.txt_Moeda.Text, frm_Ordem_Servico_Simplificado.txt_Carteira.Text, frm_Ordem_Servico_Simplificado.txt_Cliente.Text )

                lbl_Tabela_Preco.Text = frm_Ordem_Servico_Simplificado.txt_Tabela_Preco.Text
            End If

            ' When pricing by average cost is switched on, this replaces every table price set so
            ' far.
            If X_Preco_Venda_Custo_Medio = True Then
                txt_VlUnitario.Text         = Busca_CustoMedio(txt_Produto.Text, Codigo_Filial)
            End If

            ' The promotion lookup gets the price field itself and the promotion variables, and
            ' its return value becomes the unit price.
            If frm_Chamou_Item  = "frm_Ordem_Servico"              Then
                txt_VlUnitario.Text         = Get_Produto_Promocao(Me, False, txt_Produto.Text, frm_Ordem_Servico.txt_FrPagto.Text, frm_Ordem_Servico.txt_DtEmissao.Text, txt_VlUnitario, X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, True, Promocao)
            End If

            If frm_Chamou_Item  = "frm_Ordem_Servico_Simplificado" Then
                txt_VlUnitario.Text         = Get_Produto_Promocao(Me, False, txt_Produto.Text, frm_Ordem_Servico_Simplificado.txt_FrPagto.Text, frm_Ordem_Servico_Simplificado.txt_DtEmissao.Text, txt_VlUnitario, X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, True, Promocao)
            End If

            ' Applies only when the flag is True and a price table is shown in the label.
            If X_Retornou_Pesquisa_Produto = True AndAlso Trim(lbl_Tabela_Preco.Text) <> "" Then
                Dim xPrVariacao As String

                'Get_Variacao_Tabela_Preco
                xPrVariacao = "0"
                ' xPrVariacao is a String, so the comparison and arithmetic below rely on
                ' late-bound conversion to numbers.
                xPrVariacao = Funcoes.Get_Variacao_Tabela_Preco(lbl_Tabela_Preco.Text)
                If xPrVariacao <> 0 Then
                    ' The variation is a percentage of the current price: 100.00 with a variation
                    ' of 10 gives 100 + 100 × 0.10 = 110.00, and −5 gives 95.00. Formata_Campos
                    ' then reformats the fields.
                    txt_VlUnitario.Text         = txt_VlUnitario.Text + ( txt_VlUnitario.Text * (xPrVariacao / 100) )
                    Formata_Campos()
                End If
            End If

            Dim ds_Estoque As New DataSet

            ' Only the first row of the first table is read. With no table or no rows, the stock
            ' text is left unchanged.
            ds_Estoque = Get_Estoque_Produto(txt_Produto.Text, Codigo_Filial, "")

            If ds_Estoque.Tables.Count > 0 Then
                If ds_Estoque.Tables(0).Rows.Count > 0 Then
                    ' When this flag is on, quantities on other open service orders are also
                    ' subtracted from the stock shown.
                    If X_Validar_Estoque_Ordem_Serviço_Anterior = True Then
                        Dim vNR_ORD_SERV_PEND As String = ""
                        ' Sums NR_QUANTIDADE on items of this material in this company and branch,
                        ' leaving out status 2 and 4 and the order being edited. Val before CLng
                        ' turns a non-numeric code into 0 instead of raising an error.
                        vNR_ORD_SERV_PEND = Sum_Campo_Tabela("NR_QUANTIDADE", "SEL_ORDEM_SERVICO_ITENS", "CD_MATERIAL = " & CLng(Val(txt_Produto.Text)) & " AND CD_STATUS <> 2 AND CD_STATUS <> 4 AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial &
                                                                    " AND CD_ORDEM <> " & CLng(Val(ed_Ordem.Text)))
                        ' A non-numeric sum falls back to "0" so that CDbl and the subtraction
                        ' below do not raise an error.
                        If Not IsNumeric(vNR_ORD_SERV_PEND) Then
                            vNR_ORD_SERV_PEND = "0"
                        End If

                        ' The text is appended to whatever lbl_Estoque already holds. Allowed
                        ' stock = stock − pending orders − pending service orders, for example 50
                        ' − 10 − 5 = 35, shown with seven decimals.
                        lbl_Estoque.Text = lbl_Estoque.Text & "   Estoque Disponível: " & ds_Estoque.Tables(0).Rows(0)("NR_ESTOQUE").ToString &
                            "   Pedidos Pendentes: " & ds_Estoque.Tables(0).Rows(0)("NR_QUANTIDADE_PEDIDOS").ToString & "  OS Pendentes: " & Format(CDbl(vNR_ORD_SERV_PEND), "#,#######0.0000000") & "  Estoque Permitido: " & Format(ds_Estoque.Tables(0).Rows(0)("NR_ESTOQUE").ToString - ds_Estoque.Tables(0).Rows(0)("NR_QUANTIDADE_PEDIDOS").ToString - vNR_ORD_SERV_PEND, "#,#######0.0000000")
                    Else
                        ' Without the service-order check, allowed stock is just stock minus
                        ' pending orders, for example 50 − 10 = 40.
                        lbl_Estoque.Text = lbl_Estoque.Text & "   Estoque Disponível: " & ds_Estoque.Tables(0).Rows(0)("NR_ESTOQUE").ToString &
                            "   Pedidos Pendentes: " & ds_Estoque.Tables(0).Rows(0)("NR_QUANTIDADE_PEDIDOS").ToString & "  Estoque Permitido: " & Format(ds_Estoque.Tables(0).Rows(0)("NR_ESTOQUE").ToString - ds_Estoque.Tables(0).Rows(0)("NR_QUANTIDADE_PEDIDOS").ToString, "#,#######0.0000000")
                    End If
                End If
            End If

            ' The material's allowed portfolio and payment form are checked against the calling
            ' order's header.
            If frm_Chamou_Item  = "frm_Ordem_Servico"              Then
                Get_Carteira_Autorizada_Material( txt_Produto, frm_Ordem_Servico.txt_Carteira.Text )
                Get_Forma_Pagamento_Autorizada_Material( txt_Produto, frm_Ordem_Servico.txt_FrPagto.Text )
            End If

            If frm_Chamou_Item  = "frm_Ordem_Servico_Simplificado" Then
                Get_Carteira_Autorizada_Material( txt_Produto, frm_Ordem_Servico_Simplificado.txt_Carteira.Text )
                Get_Forma_Pagamento_Autorizada_Material( txt_Produto, frm_Ordem_Servico_Simplificado.txt_FrPagto.Text )
            End If

        Catch ex As Exception
            ' Errors are reported with the method name added and are not rethrown, which is the
            ' pattern every handler here follows.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the shortcut key configured for the action, in braces as SendKeys expects for named
    ''' keys, so clicking behaves like pressing that key. The other toolbar buttons below do the
    ''' same with their own key codes.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Exit also goes through its configured key rather than closing the form directly.
    ''' </summary>
    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlUnitario_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlUnitario.GotFocus
        Call ComFocus(Me, Me.txt_VlUnitario, "Valor Unitário.", 0)
    End Sub

    ''' <summary>
    ''' Typing is blocked until a numeric product code is present. Each character is still passed
    ''' through NumerosD together with the active control's current text.
    ''' </summary>
    Private Sub txt_VlUnitario_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlUnitario.KeyPress
        If Not IsNumeric(txt_Produto.Text) Then
            e.Handled = True
        End If

        e.KeyChar =  Convert.ToChar(NumerosD(Convert.ToInt32( e.KeyChar), Me.ActiveControl.Text) )
    End Sub

    Private Sub txt_VlUnitario_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_VlUnitario.KeyDown
        Try
            ' The search key does nothing until a numeric product code is entered.
            If Not IsNumeric(txt_Produto.Text) Then Return

            ' Pressing the configured search key opens the price table lookup, just as clicking
            ' its button would.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_TabelaPreco_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlUnitario_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlUnitario.LostFocus
        Call SemFocus(Me, Me.txt_VlUnitario, 1)
    End Sub

    Private Sub txt_VlUnitario_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            ' When the field holds the same text as txt_DescCampo, nothing is recalculated.
            If txt_VlUnitario.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()
            ' Reset each time the unit price is revalidated.
            X_Autorizou_Credito = False

            ' A positive price clears the error icon by setting an empty message. A zero price
            ' leaves any existing icon in place.
            If CDbl(txt_VlUnitario.Text) > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' Keeps the discount value in step with the percentage: a total of 200.00 at 5% gives
            ' 10.00. If the total is not positive, both the value and the percentage are set to 0.
            If CDbl(txt_PrDesconto.Text) > 0 Then
                If CDbl(ed_VlTotal.Text) > 0 Then
                    txt_VlDesconto.Text = CDbl(ed_VlTotal.Text) * (CDbl(txt_PrDesconto.Text) / 100)
                Else
                    txt_VlDesconto.Text = 0
                    txt_PrDesconto.Text = 0
                End If

                Formata_Campos()
            End If

            ' Puts the caller's header price table back into the label, undoing any table chosen
            ' for this line.
            If frm_Chamou_Item  = "frm_Ordem_Servico" AndAlso IsNumeric(frm_Ordem_Servico.txt_Tabela_Preco.Text) Then
                lbl_Tabela_Preco.Text = frm_Ordem_Servico.txt_Tabela_Preco.Text
            End If

            If frm_Chamou_Item  = "frm_Ordem_Servico_Simplificado" AndAlso IsNumeric(frm_Ordem_Servico_Simplificado.txt_Tabela_Preco.Text) Then
                lbl_Tabela_Preco.Text = frm_Ordem_Servico_Simplificado.txt_Tabela_Preco.Text
            End If

            ' Runs after the price and discount are settled, so the minimum sale value check sees
            ' the final figures.
            Get_Valor_Minimo_Venda(True)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrQuantidade_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrQuantidade.GotFocus
        Call ComFocus(Me, Me.txt_NrQuantidade, "Informa a Quantidade.", 0)
    End Sub

    Private Sub txt_NrQuantidade_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        If Not IsNumeric(txt_Produto.Text) Then
            e.Handled = True
        End If

        ' Units flagged as whole go through Numeros, which gets no field text. The others go
        ' through NumerosD, which also receives the current text.
        If X_Unidade_Inteira = False Then
            e.KeyChar = Convert.ToChar( NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text) )
        Else
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

    Private Sub txt_NrQuantidade_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrQuantidade.LostFocus
        Call SemFocus(Me, Me.txt_NrQuantidade, 1)
    End Sub

    Private Sub txt_NrQuantidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade.Validating
        Try
            ' Same early exit as the unit price field when the text equals txt_DescCampo.
            If Me.txt_NrQuantidade.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

            If CDbl(Me.txt_NrQuantidade.Text) > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_NrQuantidade, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' Same discount recalculation as the unit price field, so changing the quantity also
            ' keeps the discount value consistent with the percentage.
            If CDbl(txt_PrDesconto.Text) > 0 Then
                If CDbl(ed_VlTotal.Text) > 0 Then
                    txt_VlDesconto.Text = CDbl(ed_VlTotal.Text) * (CDbl(txt_PrDesconto.Text) / 100)
                Else
                    txt_VlDesconto.Text = 0
                    txt_PrDesconto.Text = 0
                End If

                Call Formata_Campos()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_VlTotal_GotFocus(sender As Object, e As System.EventArgs) Handles ed_VlTotal.GotFocus
        Call ComFocus(Me, Me.ed_VlTotal, "Valor Total do Produtos.", 0)
    End Sub

    ''' <summary>
    ''' Filters total-field keystrokes through NumerosD, without the product check the other fields
    ''' use.
    ''' </summary>
    Private Sub txt_VlTotal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        e.KeyChar =  Convert.ToChar( NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text) )
    End Sub

    Private Sub ed_VlTotal_LostFocus(sender As Object, e As System.EventArgs) Handles ed_VlTotal.LostFocus
        Call SemFocus(Me, Me.ed_VlTotal, 1)
    End Sub

    Private Sub ed_VlTotal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_VlTotal.Validating
        Try
            ' Only reformats the fields; editing the total does not recalculate the discount.
            If ed_VlTotal.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As System.Object, e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            With dgv_Detalhamento
                ' The scroll position is saved before Localizar runs and restored afterwards, so
                ' the grid stays where the user clicked.
                iTopRow = .FirstDisplayedScrollingRowIndex
                If dgv_Detalhamento.RowCount > 0 Then
                    ' The clicked row's CD_ITEM becomes the code Localizar loads, and its index is
                    ' kept so that row can be reselected.
                    Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
                    Linha_Atual = dgv_Detalhamento.CurrentRow.Index
                    Call Localizar()
                    .FirstDisplayedScrollingRowIndex = iTopRow
                    dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
                End If
            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Returns False only when the order's situation permits the action and the order already has
    ''' items. In that case it first loads item 1. CInt raises an error on a non-numeric order
    ''' number, and that error reaches the caller.
    ''' </summary>
    Private Function ValidarEdicaoPermissaoSituacao(ByVal acao As String) As Boolean
        If ValidarEdicaoInclusaoPermissoes(BuscarCodigoSituacaoOrdemServico(CInt(ed_Ordem.Text)), acao) AndAlso VerificarExisteItemLancado(ed_Ordem.Text, "CD_ORDEM", "TBL_ORDEM_SERVICO_ITENS") Then
            Codigo_Pesquisado = 1
            Localizar()
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Returns the situation permission check for the action alone, without looking at existing
    ''' items or loading anything.
    ''' </summary>
    Private Function ValidarGravacaoPermissaoSituacao(ByVal acao As String) As Boolean
        Return ValidarEdicaoInclusaoPermissoes(BuscarCodigoSituacaoOrdemServico(CInt(ed_Ordem.Text)), acao)
    End Function

    Private Sub Carrega_Configuracoes_Usuario()
        Try
            ' DoEvents lets the status bar message be drawn before the query blocks the interface.
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações do Usuário."
            Application.DoEvents()

            Dim rst_Seg     As New ADODB.Recordset
            Dim sql         As String
            Dim cur_Seg     As ADODB.Recordset = rst_Seg

            With cur_Seg
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor is used for the user lookup.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                sql         = "SELECT X_ALTERA_VALOR_PRE_VENDA, PR_MAXIMO_DESCONTO_SAIDAS FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO = " & Codigo_Usuario

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Seg, sql)
                sql         = String.Empty

                ' Reads the first returned row. If the user code matches no row, reading the field
                ' raises an error that the Catch reports, and the limit keeps its previous value.
                Pr_Maximo_Desconto_Usuario              = .Fields("PR_MAXIMO_DESCONTO_SAIDAS").Value

                .Close()
            End With

            ' Both variables point to the same recordset, so both are cleared after it is closed.
            rst_Seg                                 = Nothing
            cur_Seg                                 = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
