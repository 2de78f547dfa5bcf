' Three routines on a counter-quote form: clearing the item entry area for a new item, filling an
' item's unit price, discount and commission from the customer's price table, and rewriting every
' stored item of the current quote with its average cost. The price lookup first finds the
' customer's table code, then searches that table for the product from the most specific match on
' payment form and carteira down to the most generic. The cost update saves the form, updates the
' items one by one with direct SQL, logs each change, and then reloads the record, the grid and
' the totals. All three routines show progress in the main form's status bar and send exceptions
' to Trata_Erros along with the method name.
Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only Comando 2 closes the shared TbItens recordset before the fields are cleared, and only
    ''' if it is open (State 1 is adStateOpen). Any other value leaves it as it is.
    ''' </summary>
    Public Sub Novo_Itens(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            ' DoEvents lets the status text paint before the work starts.
            System.Windows.Forms.Application.DoEvents()

            If Comando = 2 Then
                If TbItens.State = 1 Then TbItens.Close()
            End If

            Formata_Campos()
            ' Controla_Botoes_Itens is called with mode 1 after Formata_Campos, so the buttons are
            ' set once the fields are already blank.
            Controla_Botoes_Itens(1)

            ' Both values are reset here so nothing from the previously edited item carries over
            ' into the new one.
            Linha_Atual = 0

            Cod_Usuario_Autorizou_Desconto = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As System.Exception
            ' The message gets the method name added so the handler can tell where the failure
            ' happened.
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' If the product or the customer box is not numeric, the method returns at once and no field
    ''' is touched. The single recordset is reused for every query and closed before each reopen.
    ''' </summary>
    Private Sub Get_Tabela_Preco()
        Dim TbTabelaPreco As New ADODB.Recordset
        Try
            If Not IsNumeric(txt_Produto.Text) Then Exit Sub
            If Not IsNumeric(txt_Cliente.Text) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Cliente."
            System.Windows.Forms.Application.DoEvents()

            Dim Comando As String = ""
            With TbTabelaPreco

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' First stage: read the table code stored on the customer's own entity row.
                Comando = "SELECT CD_TABELA_PRECO FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " + txt_Cliente.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbTabelaPreco, Comando)
                Comando = String.Empty

                If .RecordCount > 0 Then
                    ' A null or non-numeric code falls back to the view filtered by the current
                    ' filial and empresa. If the customer has no entity row at all, RecordCount is
                    ' 0, the fallback does not run and nothing is filled in.
                    If Not IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then
                        .Close()

                        Comando = "SELECT CD_TABELA_PRECO FROM DBO.SEL_ENTIDADES_TABELA_PRECOS WHERE CD_FILIAL = " + Codigo_Filial + " AND CD_EMPRESA = " + Codigo_Empresa + " AND CD_ENTIDADE = " + txt_Cliente.Text
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbTabelaPreco, Comando)
                        Comando = String.Empty
                    End If
                End If

                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then
                        ' The code is copied to a local before Close because the recordset is
                        ' reopened for the price queries.
                        Dim Cd_Tabela_Preco As Long = .Fields("CD_TABELA_PRECO").Value

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Forma Pagamento."
                        System.Windows.Forms.Application.DoEvents()

                        .Close()

                        ' Most specific tier: both payment form and carteira must match. Val turns
                        ' an empty or non-numeric box into 0, so an empty payment form searches
                        ' for code 0, not for NULL.
                        Comando = "SELECT CD_MOEDA, VL_UNITARIO, VL_MINIMO, PR_COMISSAO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = " + CStr(Cd_Tabela_Preco) + " AND CD_MATERIAL = " + txt_Produto.Text + " AND (CD_FORMA_PAGAMENTO = " + CStr(Val(txt_FrPagto.Text)) + " AND CD_CARTEIRA = " + CStr(Val(txt_Carteira.Text)) + ")"
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbTabelaPreco, Comando)
                        Comando = String.Empty

                        If .RecordCount > 0 Then
                            ' A price is applied only when it is positive. A returned row with a
                            ' zero price stops the search, because the broader tiers run only when
                            ' a query returns no rows.
                            If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then
                                ' The label and Cod_Tabela_Preco_Validar both record which table
                                ' set the price.
                                lbl_Tabela_Preco.Text = Cd_Tabela_Preco
                                Cod_Tabela_Preco_Validar = Cd_Tabela_Preco

                                txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value
                                txt_PrDesconto_Item.Text = .Fields("PR_DESCONTO").Value

                                If IsNumeric(.Fields("CD_MOEDA").Value) Then
                                    ' The currency code, the emission date and the freshly loaded
                                    ' unit price are passed on whenever the row carries a numeric
                                    ' currency.
                                    Call Get_Cotacao_Moeda_Tabela_Preco(.Fields("CD_MOEDA").Value, txt_DtEmissao.Text, txt_VlUnitario.Text)
                                End If

                                ' Worked example: a unit price of 50, a quantity of 4 and a 10%
                                ' discount give 50 × 4 × 0.10 = 20. When the discount is 0,
                                ' txt_VlDesconto_Item keeps its previous value.
                                If txt_PrDesconto_Item.Text > 0 Then
                                    txt_VlDesconto_Item.Text = txt_VlUnitario.Text * txt_NrQuantidade.Text * (txt_PrDesconto_Item.Text / 100)
                                End If

                                ' The commission is overwritten only when this flag is on and the
                                ' table's commission is positive. Otherwise the current commission
                                ' stays.
                                If X_Validar_Comissao_Tabela_Preco Then
                                    If CDbl(.Fields("PR_COMISSAO").Value) > 0 Then
                                        txt_PrComissao.Text = .Fields("PR_COMISSAO").Value
                                    End If
                                End If
                            End If
                        Else
                            ' Second tier: the payment form matches and the price row has no
                            ' carteira.
                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço só da forma de pagamento."
                            System.Windows.Forms.Application.DoEvents()

                            .Close()

                            Comando = "SELECT CD_MOEDA, VL_UNITARIO, VL_MINIMO, PR_COMISSAO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = " + CStr(Cd_Tabela_Preco) + " AND CD_MATERIAL = " + txt_Produto.Text + " AND CD_FORMA_PAGAMENTO = " + CStr(Val(txt_FrPagto.Text)) + " AND CD_CARTEIRA IS NULL"
                            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbTabelaPreco, Comando)
                            Comando = String.Empty

                            If .RecordCount > 0 Then
                                If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then
                                    lbl_Tabela_Preco.Text = Cd_Tabela_Preco
                                    Cod_Tabela_Preco_Validar = Cd_Tabela_Preco

                                    txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value
                                    txt_PrDesconto_Item.Text = .Fields("PR_DESCONTO").Value

                                    If IsNumeric(.Fields("CD_MOEDA").Value) Then
                                        Call Get_Cotacao_Moeda_Tabela_Preco(.Fields("CD_MOEDA").Value, txt_DtEmissao.Text, txt_VlUnitario.Text)
                                    End If

                                    If txt_PrDesconto_Item.Text > 0 Then
                                        txt_VlDesconto_Item.Text = txt_VlUnitario.Text * txt_NrQuantidade.Text * (txt_PrDesconto_Item.Text / 100)
                                    End If

                                    If X_Validar_Comissao_Tabela_Preco Then
                                        If CDbl(.Fields("PR_COMISSAO").Value) > 0 Then
                                            txt_PrComissao.Text = .Fields("PR_COMISSAO").Value
                                        End If
                                    End If
                                End If
                            Else
                                ' Third tier: the price row has no payment form and the carteira
                                ' matches.
                                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço só da carteira."
                                System.Windows.Forms.Application.DoEvents()

                                .Close()

                                Comando = "SELECT CD_MOEDA, VL_UNITARIO, VL_MINIMO, PR_COMISSAO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = " + CStr(Cd_Tabela_Preco) + " AND CD_MATERIAL = " + txt_Produto.Text + " AND CD_FORMA_PAGAMENTO IS NULL AND CD_CARTEIRA = " + CStr(Val(txt_Carteira.Text))
                                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbTabelaPreco, Comando)
                                Comando = String.Empty

                                If .RecordCount > 0 Then
                                    If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then
                                        lbl_Tabela_Preco.Text = Cd_Tabela_Preco
                                        Cod_Tabela_Preco_Validar = Cd_Tabela_Preco

                                        txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value
                                        txt_PrDesconto_Item.Text = .Fields("PR_DESCONTO").Value

                                        If IsNumeric(.Fields("CD_MOEDA").Value) Then
                                            Call Get_Cotacao_Moeda_Tabela_Preco(.Fields("CD_MOEDA").Value, txt_DtEmissao.Text, txt_VlUnitario.Text)
                                        End If

                                        If txt_PrDesconto_Item.Text > 0 Then
                                            txt_VlDesconto_Item.Text = txt_VlUnitario.Text * txt_NrQuantidade.Text * (txt_PrDesconto_Item.Text / 100)
                                        End If

                                        If X_Validar_Comissao_Tabela_Preco Then
                                            If CDbl(.Fields("PR_COMISSAO").Value) > 0 Then
                                                txt_PrComissao.Text = .Fields("PR_COMISSAO").Value
                                            End If
                                        End If
                                    End If
                                Else
                                    ' Last tier: the generic product price, with neither payment
                                    ' form nor carteira set.
                                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Produto."
                                    System.Windows.Forms.Application.DoEvents()

                                    .Close()

                                    Comando = "SELECT CD_MOEDA, VL_UNITARIO, VL_MINIMO, PR_COMISSAO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = " + CStr(Cd_Tabela_Preco) + " AND CD_MATERIAL = " + txt_Produto.Text + " AND CD_FORMA_PAGAMENTO IS NULL AND CD_CARTEIRA IS NULL"
                                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbTabelaPreco, Comando)
                                    Comando = String.Empty

                                    If .RecordCount > 0 Then
                                        If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then
                                            lbl_Tabela_Preco.Text = Cd_Tabela_Preco
                                            Cod_Tabela_Preco_Validar = Cd_Tabela_Preco

                                            txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value
                                            txt_PrDesconto_Item.Text = .Fields("PR_DESCONTO").Value

                                            If IsNumeric(.Fields("CD_MOEDA").Value) Then
                                                Call Get_Cotacao_Moeda_Tabela_Preco(.Fields("CD_MOEDA").Value, txt_DtEmissao.Text, txt_VlUnitario.Text)
                                            End If

                                            If txt_PrDesconto_Item.Text > 0 Then
                                                txt_VlDesconto_Item.Text = txt_VlUnitario.Text * txt_NrQuantidade.Text * (txt_PrDesconto_Item.Text / 100)
                                            End If

                                            If X_Validar_Comissao_Tabela_Preco Then
                                                If CDbl(.Fields("PR_COMISSAO").Value) > 0 Then
                                                    txt_PrComissao.Text = .Fields("PR_COMISSAO").Value
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                ' Closes whichever query was opened last in the chain.
                .Close()

            End With

            TbTabelaPreco = Nothing
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As System.Exception
            ' On error the recordset is closed only if it is still open, so a failure partway
            ' through the chain does not leave it open.
            If TbTabelaPreco IsNot Nothing AndAlso TbTabelaPreco.State = 1 Then TbTabelaPreco.Close()
            TbTabelaPreco = Nothing
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only after the updates and the reload finish. Every early exit and every caught
    ''' error leaves the default False.
    ''' </summary>
    Private Function Atualizar_Valor_Unitario_Com_Base_Custo_Medio() As Boolean
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando dados do documento atual."
            System.Windows.Forms.Application.DoEvents()

            ' Guards: the quote must be saved with a numeric code, the grid must have rows, the
            ' status must not be 2 (the message calls it invoiced), the total must be positive,
            ' the quote must not be merged, and the user must confirm.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Function
            If dgv_Detalhamento.RowCount <= 0 Then Exit Function

            If ed_Status.Text = 2 Then
                MsgBox("Atenção!. O Documento Atual já se Encontra Faturado.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Function
            End If

            If ed_VlTotalNF.Text <= 0 Then
                MsgBox("Documento sem Valor.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Function
            End If

            If IsLancamentoMesclado() Then
                MsgBox("Orçamento Mesclado. Impossível Alterar.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Function
            End If


            ' DefaultButton2 makes No the default, so pressing Enter does not start the update.
            If MsgBox("Confirma Atualizar Valor Unitário?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Function

            ' Gravar(0) saves pending edits first. If it leaves errors on the main ErrorProvider,
            ' focus moves to the flagged field and no item is changed.
            Call Gravar(0)

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Function
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Itens da Nota Atual."
            System.Windows.Forms.Application.DoEvents()

            Dim Comando As String = ""
            Dim TbItens As New ADODB.Recordset
            With TbItens

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Reads every item of the quote and keeps the old VL_UNITARIO for the change log.
                Comando = "SELECT CD_ID, CD_ORCAMENTO, CD_ITEM, CD_MATERIAL, VL_UNITARIO FROM DBO.TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = " + lbl_Cod.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbItens, Comando)
                Comando = String.Empty

                If .RecordCount > 0 Then
                    Dim Custo_Medio = ""

                    Do While Not .EOF

                        'Busca do Custo Médio
                        Custo_Medio = Busca_CustoMedio(.Fields("CD_MATERIAL").Value, Codigo_Filial)

                        ' Commas become dots so a cost formatted with a comma decimal, such as
                        ' "12,5", becomes the SQL literal 12.5. Each row is identified by quote,
                        ' item and material.
                        CnBanco.Execute("UPDATE TBL_ORCAMENTOS_ITENS SET VL_UNITARIO = " + Replace(Custo_Medio, ",", ".") + " WHERE CD_ORCAMENTO = " & .Fields("CD_ORCAMENTO").Value & " AND CD_ITEM =" & .Fields("CD_ITEM").Value & " AND CD_MATERIAL = " & .Fields("CD_MATERIAL").Value)
                        ' Runs as a separate statement after the price update, so VL_TOTAL uses
                        ' the new unit price: 12.5 × 4 units gives 50.
                        CnBanco.Execute("UPDATE TBL_ORCAMENTOS_ITENS SET VL_TOTAL = VL_UNITARIO * NR_QUANTIDADE WHERE CD_ORCAMENTO = " & .Fields("CD_ORCAMENTO").Value & " AND CD_ITEM =" & .Fields("CD_ITEM").Value & " AND CD_MATERIAL = " & .Fields("CD_MATERIAL").Value)

                        ' Called once per item with the quote code and the item number, right
                        ' after that item's rows are updated.
                        Call Atualiza_Registro_D4(lbl_Cod.Text, TbItens.Fields("CD_ITEM").Value, "ORCAMENTO_ITEM", True, 1)

                        ' The new value is logged against the old VL_UNITARIO. The field still
                        ' holds the price read when the recordset opened, because the UPDATE went
                        ' through the connection and not through this client-side recordset.
                        Call Gravar_Log_Manual(.Fields("CD_ID").Value, "TBL_ORCAMENTOS_ITENS", "txt_VlUnitario", Custo_Medio, .Fields("VL_UNITARIO").Value, Me)

                        .MoveNext()
                    Loop

                    ' A single summary entry is logged on the quote header, and only when the
                    ' quote had items.
                    Call Gravar_Log_Manual(lbl_Cod.Text, "TBL_ORCAMENTOS", "txt_VlUnitario", "ATUALIZOU VALOR UNITARIO DE ACORDO COM VALOR DO CUSTO MEDIO - FUNCAO: " + System.Reflection.MethodBase.GetCurrentMethod.Name, "", Me)
                End If

                .Close()
            End With
            TbItens = Nothing

            ' Codigo_Pesquisado is set to this quote before GravarMD5 gets a filter on its items
            ' and Localizar reloads the record.
            Codigo_Pesquisado = lbl_Cod.Text
            Call GravarMD5(String.Format("CD_ORCAMENTO = {0}", Codigo_Pesquisado), "TBL_ORCAMENTOS_ITENS", "")
            Localizar()

            ' The grid and the totals are reloaded so the screen shows the new prices and line
            ' totals written by the direct UPDATEs.
            Call Carrega_Grid_Itens()
            Call Carrega_Totais_NF()

            Atualizar_Valor_Unitario_Com_Base_Custo_Medio = True

        Catch ex As System.Exception
            ' A failure at any step, including partway through the item loop, ends here with the
            ' function returning False, even if some items were already updated.
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function
End Class
