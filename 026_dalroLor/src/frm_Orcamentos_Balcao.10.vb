' Code for a counter quote form that reads quote figures back from the database into its fields.
' Carrega_Totais_NF sums every line of the current quote in TBL_ORCAMENTOS and copies the totals
' into the total text boxes. Get_Condicao_Especial looks for a special price or discount for the
' chosen customer, payment method and product. It first finds the payment code to use, then tries
' a product rule, then a subgroup rule, then a customer-wide rule. Both routines report progress
' on frm_Principal's status bar, end by calling Formata_Campos, and pass any exception to
' Trata_Erros.
Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

#Region "Variáveis"

#End Region

#Region "Rotinas"

    Private Sub Carrega_Totais_NF()
        Try
            ' The code is put into the WHERE clause as a bare number, so a blank or non-numeric
            ' code returns before any status text or query.
            If Not IsNumeric(Me.lbl_Cod.Text) Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais do Orçamento."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim Sql As String

            ' Abrir_RecordSet reuses the form's TbTotais object, and ADO refuses to open a
            ' recordset that is already open, so it is closed first.
            With Me.TbTotais
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
            End With

            ' With no GROUP BY the sums give exactly one row, even when the quote has no lines.
            ' ISNULL turns the null sums of an empty quote into 0.
            Sql = "SELECT ISNULL(SUM(NR_ITENS),0) AS NR_ITENS, ISNULL(SUM(VL_ICMS_SUBST),0) AS VL_ICMS_SUBST," &
                " ISNULL(SUM(VL_FCP_ST),0) AS VL_FCP_ST," &
                " ISNULL(SUM(VL_FRETE),0) AS VL_FRETE, ISNULL(SUM(VL_OUTRAS),0) AS VL_OUTRAS," &
                " ISNULL(SUM(VL_DESCONTO_ITENS),0) AS VL_DESCONTO_ITENS," &
                " ISNULL(SUM(VL_DESCONTO),0) AS VL_DESCONTO, ISNULL(SUM(VL_MATERIAIS),0) AS VL_MATERIAIS," &
                " ISNULL(SUM(VL_SERVICOS),0) AS VL_SERVICOS, ISNULL(SUM(VL_ICMS),0) AS VL_ICMS," &
                " ISNULL(SUM(VL_IPI),0) AS VL_IPI, ISNULL(SUM(VL_TOTAL),0) AS VL_TOTAL," &
                " ISNULL(SUM(NR_PESO_BRUTO),0) AS NR_PESO_BRUTO, ISNULL(SUM(NR_PESO_LIQUIDO),0) AS NR_PESO_LIQUIDO," &
                " ISNULL(SUM(NR_QUANTIDADE),0) AS NR_QUANTIDADE, ISNULL(SUM(VL_DESCONTO_SERVICOS),0) AS VL_DESCONTO_SERVICOS, ISNULL(SUM(VL_FCP_ST),0) AS VL_FCP_ST," &
                " ISNULL(SUM(VL_BASE_IMPOSTO_SELETIVO),0) AS VL_BASE_IMPOSTO_SELETIVO, ISNULL(SUM(VL_IMPOSTO_SELETIVO),0) AS VL_IMPOSTO_SELETIVO, ISNULL(SUM(VL_BASE_CBS),0) AS VL_BASE_CBS," &
                " ISNULL(SUM(VL_CBS),0) AS VL_CBS, ISNULL(SUM(VL_IBS_ESTADUAL),0) AS VL_IBS_ESTADUAL, ISNULL(SUM(VL_IBS_MUNICIPAL),0) AS VL_IBS_MUNICIPAL" &
                " FROM DBO.TBL_ORCAMENTOS" &
                " WHERE (CD_ORCAMENTO = " & Me.lbl_Cod.Text & ")"

            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Me.TbTotais, Sql)
            Sql = String.Empty

            With Me.TbTotais

                'Recupera Totais da NF
                Me.TbTotais.Requery()
                ' Holds the item discount as a Double in a form field, apart from the text box,
                ' which Formata_Campos reformats.
                Me.Vl_Desconto_Itens = CDbl(TbTotais.Fields(("VL_DESCONTO_ITENS")).Value)
                ' The raw numbers are assigned straight to Text through implicit conversion;
                ' Formata_Campos gives them their display format afterwards.
                Me.ed_VlProdutos.Text = TbTotais.Fields(("VL_MATERIAIS")).Value
                Me.ed_VlTotalNF.Text = TbTotais.Fields(("VL_TOTAL")).Value
                Me.ed_VlIPI.Text = TbTotais.Fields(("VL_IPI")).Value
                Me.ed_NrItens.Text = TbTotais.Fields(("NR_ITENS")).Value
                ' The total discount shown adds item and service discounts, for example 10.50 +
                ' 4.50 gives 15.
                Me.ed_VlTotal_Desconto.Text = CDbl(TbTotais.Fields(("VL_DESCONTO_ITENS")).Value) + CDbl(Me.TbTotais.Fields("VL_DESCONTO_SERVICOS").Value)
                Me.ed_VlServicos.Text = TbTotais.Fields(("VL_SERVICOS")).Value
                Me.ed_VlICMS_Subst.Text = TbTotais.Fields(("VL_ICMS_SUBST")).Value
                Me.ed_VlICMS.Text = TbTotais.Fields(("VL_ICMS")).Value
                Me.txt_NrPeso_Bruto.Text = TbTotais.Fields(("NR_PESO_BRUTO")).Value
                Me.txt_NrPeso_Liquido.Text = TbTotais.Fields(("NR_PESO_LIQUIDO")).Value
                Me.txt_NrVolumes.Text = TbTotais.Fields(("NR_QUANTIDADE")).Value
                Me.edVlFcpSt.Text = TbTotais.Fields(("VL_FCP_ST")).Value

                Dim vlImpostoSeletivo = .Fields("VL_IMPOSTO_SELETIVO").Value
                Dim vlIbsMunicipal = .Fields("VL_IBS_MUNICIPAL").Value
                Dim vlIbsEstadual = .Fields("VL_IBS_ESTADUAL").Value
                Dim vlCbs = .Fields("VL_CBS").Value

                Me.ed_ValorBaseImpostoSeletivo.Text = .Fields("VL_BASE_IMPOSTO_SELETIVO").Value
                Me.ed_ValorBaseIbsCbs.Text = .Fields("VL_BASE_CBS").Value

                Me.ed_ValorImpostoSeletivo.Text = vlImpostoSeletivo
                Me.ed_ValorIbsMunicipal.Text = vlIbsMunicipal
                Me.ed_ValorIbsEstadual.Text = vlIbsEstadual
                Me.ed_ValorCbs.Text = vlCbs
            End With

            ' Called only after every field is filled, so each value is formatted once from its
            ' raw sum.
            Call Formata_Campos()
            Call Loading_Fim(False)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' With X_Somente_Pesquisar True, the routine only sets the condition flags and the special
    ''' unit price and leaves the item's price and discount boxes unchanged.
    ''' </summary>
    Private Sub Get_Condicao_Especial(Optional ByVal X_Somente_Pesquisar As Boolean = False)
        Try
            ' These two are reset before any early exit, so a failed lookup leaves them at "no
            ' special price".
            X_Produto_Condicao_Especial = False
            Vl_Unitario_Condicao_Especial = 0

            ' All three codes are put into the SQL as bare numbers, and the search needs all of
            ' them.
            If Not IsNumeric(Me.txt_Produto.Text) Then Exit Sub
            If Not IsNumeric(Me.txt_FrPagto.Text) Then Exit Sub
            If Not IsNumeric(Me.txt_Cliente.Text) Then Exit Sub

            Dim Sql As String
            Sql = ""
            Dim cdFormaPagtoGeral As String

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Condições Especiais - Fr. Pagto Geral."
            Application.DoEvents()

            ' First choice is a customer row flagged as general; its payment code is used whatever
            ' payment method is selected. A non-numeric result counts as "not found".
            cdFormaPagtoGeral = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_FORMA_PAGAMENTO",
                "SEL_ENTIDADES_CONDICOES_ESPECIAIS", "CD_ENTIDADE = " & Me.txt_Cliente.Text & " AND X_GERAL_CONDICAO_ESPECIAL = 1", "", "")


            ' Without a general row, the selected payment method is used, but only if the customer
            ' has at least one condition row for it.
            If Not IsNumeric(cdFormaPagtoGeral) Then
                'Verifica se o Cliente possui Condição Especial de Forma de Pagamento Geral
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando se Cliente Possui Condições Especiais."
                Application.DoEvents()

                cdFormaPagtoGeral = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_FORMA_PAGAMENTO",
                    "TBL_ENTIDADES_CONDICOES_ESPECIAIS", "(CD_ENTIDADE = " & Me.txt_Cliente.Text & ") AND (CD_FORMA_PAGAMENTO = " & Me.txt_FrPagto.Text & ")", "", "")

                If IsNumeric(cdFormaPagtoGeral) Then
                    If CDbl(cdFormaPagtoGeral) <> 0 Then
                        PossuiCondicaoEspecial = True
                    End If
                End If
            End If

            ' Neither a general nor a matching payment condition exists, so there is nothing to
            ' apply.
            If Not IsNumeric(cdFormaPagtoGeral) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Condições Especiais Produto."
            Application.DoEvents()

            Dim Tb As New ADODB.Recordset

            With Tb
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount give the real row count, which every
                ' branch below tests.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' First level: a condition for this exact product.
            Sql = "SELECT VL_VENDA, PR_DESCONTO" &
                  " FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS" &
                  " WHERE (CD_ENTIDADE = " & Me.txt_Cliente.Text & ")" &
                  " AND (CD_FORMA_PAGAMENTO = " & cdFormaPagtoGeral & ")" &
                  " AND (CD_MATERIAL = " & Me.txt_Produto.Text & ")"

            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb, Sql)
            Sql = String.Empty

            'Caso o produto específico possua cond. esp., sobrepoem Cond. esp. Subgrupo.
            If Tb.RecordCount > 0 Then
                If X_Somente_Pesquisar Then

                Else
                    ' A zero sale price keeps the current unit price, so only the discount
                    ' percentage applies.
                    If CDbl(Tb.Fields("VL_VENDA").Value) > 0 Then
                        Me.txt_VlUnitario.Text = Tb.Fields("VL_VENDA").Value
                    End If
                    Me.txt_PrDesconto_Item.Text = Tb.Fields("PR_DESCONTO").Value
                    ' Discount amount is unit price × quantity × percentage / 100, using the price
                    ' after any override; for example 20.00 × 3 × 5 / 100 = 3.00.
                    Me.txt_VlDesconto_Item.Text = (Me.txt_VlUnitario.Text * Me.txt_NrQuantidade.Text * CDbl(Tb.Fields("PR_DESCONTO").Value)) / 100
                    Me.lbl_Desconto_especial.Text = Tb.Fields("PR_DESCONTO").Value 'colocar o desconto especial no label
                End If
                Me.PossuiCondicaoEspecial = True
                ' Stored even when zero, so callers get the special price apart from the text
                ' boxes.
                Me.Vl_Unitario_Condicao_Especial = Tb.Fields("VL_VENDA").Value
            Else


                frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo - Condições Especiais."
                Application.DoEvents()

                Dim Cd_Sub_Grupo As String
                ' Second level: rules set for the product's subgroup in TBL_MATERIAIS.
                Cd_Sub_Grupo = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_SUBGRUPO",
                                                  "TBL_MATERIAIS", "CD_MATERIAL = " & Me.txt_Produto.Text, "", "")

                If IsNumeric(Cd_Sub_Grupo) Then
                    With Tb
                        ' The product query's recordset must be closed before Abrir_RecordSet
                        ' opens it again.
                        If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                    End With

                    Sql = "SELECT VL_VENDA, PR_DESCONTO" &
                          " FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS" &
                          " WHERE (CD_ENTIDADE = " & Me.txt_Cliente.Text & ")" &
                          " AND (CD_FORMA_PAGAMENTO = " & cdFormaPagtoGeral & ")" &
                          " AND (CD_SUBGRUPO = " & Cd_Sub_Grupo & ")"

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb, Sql)
                    Sql = String.Empty
                End If

                    ' If the subgroup is unknown, Tb still holds the empty product query, so this
                    ' test fails and the search moves to the customer-wide rule.
                    If IsNumeric(Cd_Sub_Grupo) AndAlso Tb.RecordCount > 0 Then

                        If X_Somente_Pesquisar Then

                        Else
                            If CDbl(Tb.Fields("VL_VENDA").Value) > 0 Then
                                Me.txt_VlUnitario.Text = Tb.Fields("VL_VENDA").Value
                            End If
                            Me.txt_PrDesconto_Item.Text = Tb.Fields("PR_DESCONTO").Value
                            Me.txt_VlDesconto_Item.Text = (Me.txt_VlUnitario.Text * Me.txt_NrQuantidade.Text * CDbl(Tb.Fields("PR_DESCONTO").Value)) / 100
                            Me.lbl_Desconto_especial.Text = Tb.Fields("PR_DESCONTO").Value
                        End If
                        Me.PossuiCondicaoEspecial = True
                        Me.Vl_Unitario_Condicao_Especial = Tb.Fields("VL_VENDA").Value
                    Else
                        With Tb
                            If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                        End With

                        ' Third level: a row with neither subgroup nor material covers every
                        ' product for this customer and payment code.
                        Sql = "SELECT VL_VENDA, PR_DESCONTO" &
                              " FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS" &
                              " WHERE (CD_ENTIDADE = " & Me.txt_Cliente.Text & ")" &
                              " AND (CD_FORMA_PAGAMENTO = " & cdFormaPagtoGeral & ")" &
                              " AND (CD_SUBGRUPO IS NULL AND CD_MATERIAL IS NULL)"

                        Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb, Sql)

                        If Tb.RecordCount > 0 Then

                            If X_Somente_Pesquisar Then

                            Else
                                If CDbl(Tb.Fields("VL_VENDA").Value) > 0 Then
                                    Me.txt_VlUnitario.Text = Tb.Fields("VL_VENDA").Value
                                End If
                                Me.txt_PrDesconto_Item.Text = Tb.Fields("PR_DESCONTO").Value
                                Me.txt_VlDesconto_Item.Text = (Me.txt_VlUnitario.Text * Me.txt_NrQuantidade.Text * CDbl(Tb.Fields("PR_DESCONTO").Value)) / 100
                                Me.lbl_Desconto_especial.Text = Tb.Fields("PR_DESCONTO").Value 'colocar o desconto especial no label
                            End If
                            ' This level sets X_Produto_Condicao_Especial, while the two levels
                            ' above set PossuiCondicaoEspecial.
                            Me.X_Produto_Condicao_Especial = True
                            Me.Vl_Unitario_Condicao_Especial = Tb.Fields("VL_VENDA").Value
                        End If
                    End If
            End If

            ' Every path that reaches this point has left Tb open with one of the three queries.
            Tb.Close()
            Tb = Nothing

            ' Formats the price and discount boxes that may have just been overwritten with raw
            ' values.
            Formata_Campos()

            ' The status bar is reset to "Pronto." only when the search runs to the end.
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' The failing routine's name is added to the message before it goes to Trata_Erros.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
