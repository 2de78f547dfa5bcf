' Reprices every item of the open order after its payment form or wallet changes, walking the
' order items and choosing each one's unit price from a chain of lookups. The price from the
' customer's or the form's price table is replaced by a branch price, then by a subgroup or
' product promotion, and the product's own sale price is used only when none of these yields a
' positive value. The chosen price passes through the item launch service together with the item's
' stored discounts, and the result is written back to the item row. The two form-level flags
' decide whether payment form or wallet codes filter every lookup, and the status bar in the main
' form reports each step.
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Repositorio.Materiais

Partial Public Class frm_Pedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only runs when one of the two flags is set, when the order code is numeric, and when the
    ''' text box that matches the active flag holds a number; otherwise it returns without touching
    ''' the database.
    ''' </summary>
    Private Sub Atualiza_Valores_Itens_FrPagto()

        ' Both flags false means neither the payment form nor the wallet changed, so there is
        ' nothing to reprice.
        If X_Atualiza_Vl_Venda_Altera_Forma_Pagamento = False And X_Atualiza_Vl_Venda_Altera_Carteira = False Then

            Exit Sub

        End If

        If Not IsNumeric(lbl_Cod.Text) Then

            Exit Sub

        End If

        ' The payment form code is concatenated unquoted into later SQL, so a non-numeric value
        ' stops the routine here.
        If X_Atualiza_Vl_Venda_Altera_Forma_Pagamento = True Then

            If Not IsNumeric(txt_FrPagto.Text) Then

                Exit Sub

            End If

        End If

        If X_Atualiza_Vl_Venda_Altera_Carteira = True Then

            If Not IsNumeric(txt_Carteira.Text) Then

                Exit Sub

            End If

        End If

        ' Declared outside the Try so the Catch block can still close whichever recordsets were
        ' opened.
        Dim X_Rs As ADODB.Recordset = Nothing
        Dim X_Rs2 As ADODB.Recordset = Nothing

        Try

            Dim X_SubGrupo As String = ""
            Dim X_Dt, X_Dt_Da_Emissao As Date, X_Prim_Dia_Mes, X_Ult_Dia_Mes, X_CdFormaPag, X_CdCarteira As String
            Dim X_Valor_Unitario As String
            Dim X_Atualiza As Boolean
            Dim X_CdTabelaPreco As Long
            Dim X_sql As ADODB.Recordset
            Dim X_Tabela_Preco_Valores As String
            Dim X_Data As String = txt_DtEmissao.Text
            Dim X_Dia As Date = CDate(X_Data)

            'Pegando o primeiro dia do mês
            X_Dt_Da_Emissao = Convert.ToDateTime("01" & "/" & X_Dia.ToString("MM/yyyy"))

            'Pegando o ultimo dia do mês...
            Dim P = X_Dt_Da_Emissao.AddMonths(1)
            ' Adding one month to the first day and stepping back one day gives the month's last
            ' day; an emission on day 15 of a 30-day month gives 01 and 30.
            X_Dt = P.AddDays(-1)

            X_Prim_Dia_Mes = Format(X_Dt_Da_Emissao, "dd/MM/yyyy")
            ' Only the day part comes from X_Dt; month and year are taken from the emission date
            ' itself.
            X_Ult_Dia_Mes = Format(DatePart(DateInterval.Day, X_Dt), "00") & "/" & X_Dia.ToString("MM/yyyy")

            X_Valor_Unitario = ""

            X_CdFormaPag = txt_FrPagto.Text

            X_CdCarteira = txt_Carteira.Text

            ' X_Atualiza becomes True once any item row is updated and decides whether the
            ' confirmation message is shown.
            X_Atualiza = False
            X_CdTabelaPreco = 0

            X_Rs = New ADODB.Recordset
            X_Rs2 = New ADODB.Recordset
            X_sql = New ADODB.Recordset
            X_Tabela_Preco_Valores = ""

            X_Rs.ActiveConnection = ConexaoBd.CnBanco
            X_Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            X_Rs2.ActiveConnection = ConexaoBd.CnBanco
            X_Rs2.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            With X_Rs

                If X_Rs.State = 1 Then X_Rs.Close()

                ' Loads every item of the current order with its stored discounts, which are
                ' carried into the repricing.
                X_Tabela_Preco_Valores = "SELECT CD_ID, CD_MATERIAL, VL_UNITARIO, VL_DESCONTO, PR_DESCONTO FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & lbl_Cod.Text

                Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, X_Rs, X_Tabela_Preco_Valores)

                X_Tabela_Preco_Valores = String.Empty


                ' An order with no items skips the loop and the message entirely.
                If X_Rs.RecordCount > 0 Then

                    Do Until .EOF

                        X_Valor_Unitario = ""

                        ' A fresh client-side recordset is built for each item so the lookups of
                        ' one item never see rows left from another.
                        If X_Rs2.State = 1 Then X_Rs2.Close()
                        X_Rs2 = New ADODB.Recordset
                        X_Rs2.ActiveConnection = ConexaoBd.CnBanco
                        X_Rs2.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Preço Entidade."
                        ' DoEvents lets the status text repaint while the loop runs on the UI
                        ' thread.
                        Application.DoEvents()

                        If X_Rs2.State = 1 Then X_Rs2.Close()

                        ' Val turns a blank or non-numeric customer code into 0 instead of raising
                        ' an error.
                        X_Tabela_Preco_Valores = "SELECT CD_TABELA_PRECO FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & Val(txt_Cliente.Text)
                        Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, X_Rs2, X_Tabela_Preco_Valores)

                        X_Tabela_Preco_Valores = String.Empty

                        If X_Rs2.RecordCount > 0 Then

                            ' Proceeds when either the customer row or the form's price table box
                            ' has a numeric table code.
                            If IsNumeric(X_Rs2.Fields.Item("CD_TABELA_PRECO").Value) = True Or IsNumeric(txt_Tabela_Preco.Text) = True Then

                                ' The price table typed on the form wins over the customer's
                                ' default table.
                                X_CdTabelaPreco = If(IsNumeric(txt_Tabela_Preco.Text), txt_Tabela_Preco.Text, X_Rs2.Fields.Item("CD_TABELA_PRECO").Value)

                                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Forma Pagamento."
                                Application.DoEvents()

                                If X_Rs2.State = 1 Then X_Rs2.Close()

                                ' The payment form flag is tested first, so when both flags are
                                ' set the lookup filters by payment form and ignores the wallet.
                                If X_Atualiza_Vl_Venda_Altera_Forma_Pagamento = True Then

                                    X_Tabela_Preco_Valores = "SELECT VL_UNITARIO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = " & X_CdTabelaPreco & " AND CD_MATERIAL = " & X_Rs.Fields.Item("CD_MATERIAL").Value & " AND CD_FORMA_PAGAMENTO = " & X_CdFormaPag


                                ElseIf X_Atualiza_Vl_Venda_Altera_Carteira = True Then

                                    X_Tabela_Preco_Valores = "SELECT VL_UNITARIO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = " & X_CdTabelaPreco & " AND CD_MATERIAL = " & X_Rs.Fields.Item("CD_MATERIAL").Value & " AND CD_CARTEIRA = " & X_CdCarteira

                                End If

                                Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, X_Rs2, X_Tabela_Preco_Valores)

                                X_Tabela_Preco_Valores = String.Empty

                                ' A zero or negative table price is ignored and leaves the item
                                ' without a price at this stage.
                                If X_Rs2.RecordCount > 0 AndAlso CDbl(X_Rs2.Fields.Item("VL_UNITARIO").Value) > 0 Then

                                    X_Valor_Unitario = X_Rs2.Fields.Item("VL_UNITARIO").Value

                                End If

                            End If

                        End If

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Preço Filial."
                        Application.DoEvents()

                        If X_Rs2.State = 1 Then X_Rs2.Close()

                        ' The branch price is looked up for the current branch and company and,
                        ' when positive, replaces the price found in the customer's table.
                        If X_Atualiza_Vl_Venda_Altera_Forma_Pagamento = True Then

                            X_Tabela_Preco_Valores = "SELECT VL_UNITARIO FROM DBO.SEL_TABELA_PRECOS_FILIAL WHERE (CD_FILIAL = " & Variaveis.Codigo_Filial & ") AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND (CD_MATERIAL = " & X_Rs.Fields.Item("CD_MATERIAL").Value & ") AND (CD_FORMA_PAGAMENTO = " & X_CdFormaPag & ")"

                        ElseIf X_Atualiza_Vl_Venda_Altera_Carteira = True Then

                            X_Tabela_Preco_Valores = "SELECT VL_UNITARIO FROM DBO.SEL_TABELA_PRECOS_FILIAL WHERE (CD_FILIAL = " & Variaveis.Codigo_Filial & ") AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND (CD_MATERIAL = " & X_Rs.Fields.Item("CD_MATERIAL").Value & ") AND (CD_CARTEIRA = " & X_CdCarteira & ")"

                        End If

                        Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, X_Rs2, X_Tabela_Preco_Valores)

                        X_Tabela_Preco_Valores = String.Empty

                        If X_Rs2.RecordCount > 0 AndAlso CDbl(X_Rs2.Fields.Item("VL_UNITARIO").Value) > 0 Then

                            X_Valor_Unitario = X_Rs2.Fields.Item("VL_UNITARIO").Value

                        End If

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo do Produto."
                        Application.DoEvents()

                        ' The subgroup code is placed unquoted into the promotion query below.
                        X_SubGrupo = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, "", "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & X_Rs.Fields.Item("CD_MATERIAL").Value, "", "")

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Promoção Produto - Subgrupo."
                        Application.DoEvents()

                        If X_Rs2.State = 1 Then X_Rs2.Close()

                        ' The emission date is sent as yyMMdd text, so the promotion's start and
                        ' end bounds are compared in that same text form.
                        X_Tabela_Preco_Valores = "SELECT CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_SUBGRUPO, DS_SUBGRUPO, DT_INICIO, DT_FIM, VL_PROMOCIONAL" &
                                                    " FROM DBO.SEL_MATERIAIS_PROMOCAO" &
                                                    " WHERE (CD_SUBGRUPO = " & X_SubGrupo & ") AND" &
                                                    " (DT_INICIO <= '" & Format(CDate(X_Data), "yyMMdd") & "' AND DT_FIM >= '" & Format(CDate(X_Data), "yyMMdd") & "')"
                        Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, X_Rs2, X_Tabela_Preco_Valores)

                        X_Tabela_Preco_Valores = String.Empty

                        ' A subgroup promotion takes precedence; the product-level promotion is
                        ' searched only when the subgroup has none active.
                        If X_Rs2.RecordCount > 0 Then

                            If X_Atualiza_Vl_Venda_Altera_Forma_Pagamento = True Then

                                ' The ADO Filter narrows the rows to the current payment form and
                                ' RecordCount then counts only those rows, so a promotion for
                                ' another form is not applied; in wallet mode no filter is set and
                                ' the first row is used.
                                X_Rs2.Filter = "CD_FORMA_PAGAMENTO = " & X_CdFormaPag

                            End If

                            ' A positive promotional price overrides both the table and branch
                            ' prices.
                            If X_Rs2.RecordCount > 0 AndAlso CDbl(X_Rs2.Fields.Item("VL_PROMOCIONAL").Value) > 0 Then

                                X_Valor_Unitario = X_Rs2.Fields.Item("VL_PROMOCIONAL").Value

                            End If

                        Else

                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Promoção Produto."
                            Application.DoEvents()

                            If X_Rs2.State = 1 Then X_Rs2.Close()

                            X_Tabela_Preco_Valores = "SELECT CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_SUBGRUPO, DS_SUBGRUPO, DT_INICIO, DT_FIM, VL_PROMOCIONAL" &
                                                    " FROM DBO.SEL_MATERIAIS_PROMOCAO" &
                                                    " WHERE (CD_MATERIAL = " & X_Rs.Fields.Item("CD_MATERIAL").Value & ") AND" &
                                                    " (DT_INICIO <= '" & Format(CDate(X_Data), "yyMMdd") & "' AND DT_FIM >= '" & Format(CDate(X_Data), "yyMMdd") & "')"
                            Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, X_Rs2, X_Tabela_Preco_Valores)

                            X_Tabela_Preco_Valores = String.Empty

                            If X_Rs2.RecordCount > 0 Then

                                If X_Atualiza_Vl_Venda_Altera_Forma_Pagamento = True Then

                                    X_Rs2.Filter = "CD_FORMA_PAGAMENTO = " & X_CdFormaPag

                                End If

                                If X_Rs2.RecordCount > 0 AndAlso CDbl(X_Rs2.Fields.Item("VL_PROMOCIONAL").Value) > 0 Then

                                    X_Valor_Unitario = X_Rs2.Fields.Item("VL_PROMOCIONAL").Value

                                End If


                            End If

                        End If

                        ' Falls back to the product's registered sale price, taking the second
                        ' sale value when the wallet sale setting for code 3 returns 2.
                        If X_Valor_Unitario = "" Then

                            Dim materialPedido As Material = _materialRepositorio.BuscarMaterial(X_Rs.Fields.Item("CD_MATERIAL").Value)

                            X_Valor_Unitario = If(Funcoes.Get_Valor_Venda_Carteira(3) = 2, materialPedido.ValorVendaDois, materialPedido.ValorVenda)

                        End If

                        ' Combines the chosen price with the item's stored discount value and
                        ' percentage for the payment form in the text box, producing the sale
                        ' value and the discount figures written below.
                        Dim retornoValor As RetornoValoresIndice = _itemLancamentoServico.CalcularIndiceValor(X_Valor_Unitario, X_Rs.Fields.Item("VL_DESCONTO").Value, X_Rs.Fields.Item("PR_DESCONTO").Value, txt_FrPagto.Text)

                        If X_Valor_Unitario <> "" Then

                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Atualizando Valor Unitário."
                            Application.DoEvents()

                            X_Atualiza = True

                            ' Replacing commas with dots keeps decimals valid in SQL when the
                            ' culture formats 12.5 as 12,5. The total becomes quantity times the
                            ' new sale value, the automatic and per-item discounts are reset to
                            ' zero, and CD_ID limits the update to the current item.
                            ConexaoBd.CnBanco.Execute(String.Format("UPDATE DBO.TBL_PEDIDOS_ITENS SET VL_UNITARIO = {0}, VL_TOTAL = NR_QUANTIDADE * {1}, PR_DESCONTO = {2}, VL_DESCONTO = {3}, VL_DESCONTO_ITEM = 0, VL_DESCONTO_AUTOMATICO = 0, PR_DESCONTO_AUTOMATICO = 0 WHERE CD_PEDIDO = ",
                                                         Replace(Convert.ToDouble(retornoValor.ValorVenda), ",", "."),
                                                         Replace(Convert.ToDouble(retornoValor.ValorVenda), ",", "."),
                                                         Replace(Convert.ToDouble(retornoValor.PercentualDesconto), ",", "."),
                                                         Replace(Convert.ToDouble(retornoValor.ValorDesconto), ",", ".")) &
                               lbl_Cod.Text & " AND CD_ID = " & X_Rs.Fields.Item("CD_ID").Value)

                        End If

                        .MoveNext()

                    Loop

                    ' The message appears once after the loop, and only if at least one item was
                    ' updated.
                    If X_Atualiza = True Then

                        MsgBox("Os Valores de Venda Foram Atualizados de Acordo com as Configurações Venda!" & vbNewLine & "[Tabela de Preço/Promoção].", MsgBoxStyle.Information, My.Application.Info.Title)

                    End If

                End If

                ' Closes the item recordset and the last lookup recordset opened in the loop.
                .Close()

                If X_Rs2.State = 1 Then X_Rs2.Close()

                X_Rs = Nothing

            End With

        Catch ex As Exception

            ' On any error both recordsets are closed before the error handler reports the message
            ' and method name, so items updated before the failure keep their new values.
            Fechar_Recordset(X_Rs)
            Fechar_Recordset(X_Rs2)

            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub


End Class
