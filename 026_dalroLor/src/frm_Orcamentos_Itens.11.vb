' Fills in the price fields of a budget item from the database. Both routines read the client,
' payment form and (for the price table) carteira from frm_Orcamentos and the product code from
' txt_Produto. They query through Busca_Campo_Tabela and Abrir_RecordSet on CnBanco, trying
' queries from the most specific filter to the most general and stopping at the first one that
' returns rows. On a match they write txt_VlUnitario, txt_PrDesconto and txt_VlDesconto, then call
' Formata_Campos. Both routines write the same text boxes, so whichever runs later leaves its
' values there.
Imports ADODB

Partial Public Class frm_Orcamentos_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks for the client's special condition for this product. When X_Somente_Pesquisar is True
    ''' it only sets _possuiCondicaoEspecial and Vl_Unitario_Condicao_Especial and leaves the text
    ''' boxes and the discount label untouched.
    ''' </summary>
    Private Sub Get_Condicao_Especial(Optional ByVal X_Somente_Pesquisar As Boolean = False)
        Dim rsConta As ADODB.Recordset = Nothing
        Try

            ' Reset at the start so that every early Exit Sub leaves "no special price" behind
            ' rather than the value from the previous product.
            X_Produto_Condicao_Especial = False
            Vl_Unitario_Condicao_Especial = 0

            ' The codes below are concatenated directly into SQL filters, so non-numeric text
            ' stops the search before any query runs.
            If Not IsNumeric(txt_Produto.Text) Then Exit Sub
            If Not IsNumeric(frm_Orcamentos.txt_FrPagto.Text) Then Exit Sub

            If Not IsNumeric(frm_Orcamentos.txt_Cliente.Text) Then Exit Sub

            Dim ID_FORMA_PAGAMENTO As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Condições Especiais - Fr. Pagto Geral."
            Application.DoEvents()

            ' First looks for a payment form flagged as general for this client
            ' (X_GERAL_CONDICAO_ESPECIAL = 1). When one exists, its code is used for every later
            ' query in place of the budget's own payment form.
            ID_FORMA_PAGAMENTO = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FORMA_PAGAMENTO", "SEL_ENTIDADES_CONDICOES_ESPECIAIS", "CD_ENTIDADE = " & frm_Orcamentos.txt_Cliente.Text & " AND X_GERAL_CONDICAO_ESPECIAL = 1", "", "")

            ' Without a general form, the budget's payment form is accepted only if the client has
            ' a special-condition row for it. Finding that row alone already marks the item as
            ' having a special condition.
            If Not IsNumeric(ID_FORMA_PAGAMENTO) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando se Cliente Possui Condições Especiais."
                Application.DoEvents()

                ID_FORMA_PAGAMENTO = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_FORMA_PAGAMENTO", "TBL_ENTIDADES_CONDICOES_ESPECIAIS", "(CD_ENTIDADE = " & frm_Orcamentos.txt_Cliente.Text & ") AND (CD_FORMA_PAGAMENTO = " & frm_Orcamentos.txt_FrPagto.Text & ")", "", "")
                If IsNumeric(ID_FORMA_PAGAMENTO) Then
                    _possuiCondicaoEspecial = True
                End If
            End If
            ' Neither lookup produced a numeric payment form, so the client has no applicable
            ' special condition and the recordset is never opened.
            If Not IsNumeric(ID_FORMA_PAGAMENTO) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Condições Especiais Produto."
            Application.DoEvents()

            rsConta = New ADODB.Recordset
            Dim Consulta_Sql As String = ""

            ' A client-side cursor makes RecordCount report the real row count, which every branch
            ' below relies on to decide whether a level matched.
            With rsConta
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Consulta_Sql = "SELECT VL_VENDA, PR_DESCONTO FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS WHERE (CD_ENTIDADE = " & frm_Orcamentos.txt_Cliente.Text & ") AND (CD_FORMA_PAGAMENTO = " & ID_FORMA_PAGAMENTO & ") AND (CD_MATERIAL = " & txt_Produto.Text & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsConta, Consulta_Sql)
                Consulta_Sql = String.Empty
                ' First level: a row specific to this product (CD_MATERIAL).
                If .RecordCount > 0 Then
                    If Not X_Somente_Pesquisar Then
                        ' VL_VENDA replaces the unit price only when it is positive. A zero price
                        ' keeps the current unit price and still applies the row's discount
                        ' percentage.
                        If CDbl(.Fields("VL_VENDA").Value) > 0 Then
                            txt_VlUnitario.Text = .Fields("VL_VENDA").Value
                        End If

                        txt_PrDesconto.Text = .Fields("PR_DESCONTO").Value
                        ' The discount value is unit price × quantity × percentage / 100,
                        ' converted implicitly from the text boxes. For example, a price of 50,
                        ' quantity 4 and 10% give 50 × 4 × 10 / 100 = 20. Non-numeric quantity
                        ' text raises an error that goes to the Catch block.
                        txt_VlDesconto.Text = txt_VlUnitario.Text * txt_NrQuantidade.Text * CDbl(.Fields("PR_DESCONTO").Value) / 100
                        lbl_Desconto_especial.Text = .Fields("PR_DESCONTO").Value
                    End If
                    ' Set even in search-only mode, so callers can learn the special price without
                    ' changing the screen.
                    _possuiCondicaoEspecial = True
                    Vl_Unitario_Condicao_Especial = .Fields("VL_VENDA").Value
                Else
                    ' Second level: no product row exists, so the product's subgroup is read from
                    ' TBL_MATERIAIS and matched instead.
                    st_Status.Text = "Aguarde... Pesquisando SubGrupo - Condições Especiais."
                    Application.DoEvents()

                    Dim ID_SUBGRUPO As String

                    ID_SUBGRUPO = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")
                    If IsNumeric(ID_SUBGRUPO) Then
                        If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                        Consulta_Sql = "SELECT VL_VENDA, PR_DESCONTO FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS WHERE (CD_ENTIDADE = " & frm_Orcamentos.txt_Cliente.Text & ") AND (CD_FORMA_PAGAMENTO = " & ID_FORMA_PAGAMENTO & ") AND (CD_SUBGRUPO = " & ID_SUBGRUPO & ")"
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsConta, Consulta_Sql)
                        Consulta_Sql = String.Empty
                    End If
                    ' If the subgroup code is not numeric, no new query ran and the recordset
                    ' still holds the empty product result. AndAlso then skips straight to the
                    ' general level.
                    If IsNumeric(ID_SUBGRUPO) AndAlso .RecordCount > 0 Then
                            If Not X_Somente_Pesquisar Then
                                If CDbl(.Fields("VL_VENDA").Value) > 0 Then
                                    txt_VlUnitario.Text = .Fields("VL_VENDA").Value
                                End If
                                txt_PrDesconto.Text = .Fields("PR_DESCONTO").Value
                                txt_VlDesconto.Text = txt_VlUnitario.Text * txt_NrQuantidade.Text * CDbl(.Fields("PR_DESCONTO").Value) / 100

                                lbl_Desconto_especial.Text = .Fields("PR_DESCONTO").Value
                            End If
                            _possuiCondicaoEspecial = True
                            Vl_Unitario_Condicao_Especial = .Fields("VL_VENDA").Value
                        Else
                            ' Third level: a row with neither subgroup nor material, meaning the
                            ' condition covers every product for this client and payment form. If
                            ' this also returns nothing, the fields and flags stay as reset above.
                            If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                            Consulta_Sql = "SELECT VL_VENDA, PR_DESCONTO FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS WHERE (CD_ENTIDADE = " & frm_Orcamentos.txt_Cliente.Text & ") AND (CD_FORMA_PAGAMENTO = " & ID_FORMA_PAGAMENTO & ") " & _
                                " AND (CD_SUBGRUPO IS NULL AND CD_MATERIAL IS NULL)"
                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsConta, Consulta_Sql)

                            If .RecordCount > 0 Then
                                If Not X_Somente_Pesquisar Then
                                    If CDbl(.Fields("VL_VENDA").Value) > 0 Then
                                        txt_VlUnitario.Text = .Fields("VL_VENDA").Value
                                    End If

                                    txt_PrDesconto.Text = .Fields("PR_DESCONTO").Value
                                    txt_VlDesconto.Text = txt_VlUnitario.Text * txt_NrQuantidade.Text * CDbl(.Fields("PR_DESCONTO").Value) / 100
                                    lbl_Desconto_especial.Text = .Fields("PR_DESCONTO").Value
                                End If
                                _possuiCondicaoEspecial = True
                                Vl_Unitario_Condicao_Especial = .Fields("VL_VENDA").Value
                            End If
                        End If
                End If
                ' The recordset is open on every path that reaches here, because each level
                ' reopens it after closing the previous one.
                .Close()
            End With
            rsConta = Nothing

            ' Reformats the monetary and percentage fields after any values were written above.
            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."
            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Errors are reported with the method name, and the recordset is closed if the failure
            ' happened while it was open.
            Call Trata_Erros(ex.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            If rsConta IsNot Nothing AndAlso rsConta.State = ADODB.ObjectStateEnum.adStateOpen Then rsConta.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the unit price, discount, currency conversion and optionally commission from the
    ''' client's price table. It tries four combinations of payment form and carteira for the
    ''' product.
    ''' </summary>
    Private Sub Get_Tabela_Preco()
        Try

            ' All four codes are needed because they go straight into the SQL filters below.
            If Not IsNumeric(txt_Produto.Text) Then Exit Sub

            If Not IsNumeric(frm_Orcamentos.txt_Cliente.Text) Then Exit Sub
            If Not IsNumeric(frm_Orcamentos.txt_FrPagto.Text) Then Exit Sub
            If Not IsNumeric(frm_Orcamentos.txt_Carteira.Text) Then Exit Sub

            st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Cliente."
            Application.DoEvents()

            Dim rsConta As New ADODB.Recordset
            Dim Consulta_Sql As String
            With rsConta
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Dim Cod_Tabela_Preco As Long
                ' The price table comes first from the client's own record in TBL_ENTIDADES.
                Consulta_Sql = "SELECT CD_TABELA_PRECO FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & frm_Orcamentos.txt_Cliente.Text
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsConta, Consulta_Sql)
                Consulta_Sql = String.Empty

                If .RecordCount > 0 Then
                    ' Only when the client row exists but its table code is not numeric (for
                    ' example NULL) does it fall back to the table linked to the client for the
                    ' current Codigo_Filial and Codigo_Empresa. If the client row is missing, no
                    ' fallback query runs and the check below finds no rows.
                    If Not IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then
                        .Close()
                        Consulta_Sql = "SELECT CD_TABELA_PRECO FROM DBO.SEL_ENTIDADES_TABELA_PRECOS " & "WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_ENTIDADE = " & frm_Orcamentos.txt_Cliente.Text
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsConta, Consulta_Sql)
                        Consulta_Sql = String.Empty
                    End If
                End If

                ' Whichever query ran last is still open here. A non-numeric code from the
                ' fallback ends the search with nothing written.
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then
                        Cod_Tabela_Preco = .Fields("CD_TABELA_PRECO").Value

                        st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Forma Pagamento."
                        Application.DoEvents()

                        .Close()
                        ' Level one: an item priced for both the budget's payment form and its
                        ' carteira.
                        Consulta_Sql = "SELECT CD_MOEDA, VL_UNITARIO, VL_MINIMO, PR_COMISSAO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = " & Cod_Tabela_Preco & " AND CD_MATERIAL = " & txt_Produto.Text & _
                                        " AND (CD_FORMA_PAGAMENTO = " & frm_Orcamentos.txt_FrPagto.Text & " AND CD_CARTEIRA = " & frm_Orcamentos.txt_Carteira.Text & ")"

                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsConta, Consulta_Sql)
                        Consulta_Sql = String.Empty

                        ' The next level is tried only when no row came back. A row that exists
                        ' with VL_UNITARIO of zero or less ends the search without changing any
                        ' field.
                        If .RecordCount > 0 Then
                            If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then
                                lbl_Tabela_Preco.Text = Cod_Tabela_Preco
                                Cod_Tabela_Preco_Validar = Cod_Tabela_Preco
                                txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value
                                'Busca Cotação Moeda - Tabela de Preço
                                txt_PrDesconto.Text = .Fields("PR_DESCONTO").Value
                                If IsNumeric(.Fields("CD_MOEDA").Value) Then
                                    ' Currency conversion runs after the unit price is written and
                                    ' receives the budget's emission date. The discount below
                                    ' reads txt_VlUnitario.Text after this call, so it uses
                                    ' whatever value the call leaves there.
                                    Call Get_Cotacao_Moeda_Tabela_Preco(.Fields("CD_MOEDA").Value, frm_Orcamentos.txt_DtEmissao.Text, txt_VlUnitario.Text)
                                End If
                                'Fim Busca Cotação Moeda
                                If txt_PrDesconto.Text > 0 And txt_NrQuantidade.Text <> "" Then
                                    ' Runs only with a positive discount percentage and a
                                    ' non-empty quantity. For example, 12.5 × 8 × (5 / 100) = 5.
                                    ' The non-short-circuit And evaluates both conditions every
                                    ' time.
                                    txt_VlDesconto.Text = txt_VlUnitario.Text * txt_NrQuantidade.Text * (txt_PrDesconto.Text / 100)
                                End If

                                ' The commission is taken from the table only when
                                ' X_Validar_Comissao_Tabela_Preco is on and the value is positive.
                                ' Otherwise Pr_Comissao_Item keeps its previous value.
                                If X_Validar_Comissao_Tabela_Preco = True Then
                                    If CDbl(.Fields("PR_COMISSAO").Value) > 0 Then
                                        Pr_Comissao_Item = .Fields("PR_COMISSAO").Value
                                    End If
                                End If
                            End If
                        Else
                            st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Forma Pagamento."
                            Application.DoEvents()

                            .Close()
                            ' Level two: same payment form, with rows that have no carteira.
                            Consulta_Sql = "SELECT CD_MOEDA, VL_UNITARIO, VL_MINIMO, PR_COMISSAO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = " & Cod_Tabela_Preco & " AND CD_MATERIAL = " & txt_Produto.Text & _
                                            " AND (CD_FORMA_PAGAMENTO = " & frm_Orcamentos.txt_FrPagto.Text & " AND CD_CARTEIRA IS NULL)"

                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsConta, Consulta_Sql)
                            Consulta_Sql = String.Empty

                            If .RecordCount > 0 Then
                                If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then
                                    lbl_Tabela_Preco.Text = Cod_Tabela_Preco
                                    Cod_Tabela_Preco_Validar = Cod_Tabela_Preco
                                    txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value
                                    'Busca Cotação Moeda - Tabela de Preço
                                    txt_PrDesconto.Text = .Fields("PR_DESCONTO").Value
                                    If IsNumeric(.Fields("CD_MOEDA").Value) Then
                                        Call Get_Cotacao_Moeda_Tabela_Preco(.Fields("CD_MOEDA").Value, frm_Orcamentos.txt_DtEmissao.Text, txt_VlUnitario.Text)
                                    End If
                                    'Fim Busca Cotação Moeda
                                    If txt_PrDesconto.Text > 0 And txt_NrQuantidade.Text <> "" Then
                                        txt_VlDesconto.Text = txt_VlUnitario.Text * txt_NrQuantidade.Text * (txt_PrDesconto.Text / 100)
                                    End If
                                    If X_Validar_Comissao_Tabela_Preco = True Then
                                        If CDbl(.Fields("PR_COMISSAO").Value) > 0 Then
                                            Pr_Comissao_Item = .Fields("PR_COMISSAO").Value
                                        End If
                                    End If
                                End If
                            Else
                                st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Forma Pagamento."
                                Application.DoEvents()

                                .Close()
                                ' Level three: rows with no payment form but matching the budget's
                                ' carteira.
                                Consulta_Sql = "SELECT CD_MOEDA, VL_UNITARIO, VL_MINIMO, PR_COMISSAO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = " & Cod_Tabela_Preco & " AND CD_MATERIAL = " & txt_Produto.Text & _
                                                " AND (CD_FORMA_PAGAMENTO IS NULL AND CD_CARTEIRA = " & frm_Orcamentos.txt_Carteira.Text & ")"

                                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsConta, Consulta_Sql)
                                Consulta_Sql = String.Empty

                                If .RecordCount > 0 Then
                                    If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then
                                        lbl_Tabela_Preco.Text = Cod_Tabela_Preco
                                        Cod_Tabela_Preco_Validar = Cod_Tabela_Preco
                                        txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value
                                        'Busca Cotação Moeda - Tabela de Preço
                                        txt_PrDesconto.Text = .Fields("PR_DESCONTO").Value
                                        If IsNumeric(.Fields("CD_MOEDA").Value) Then
                                            Call Get_Cotacao_Moeda_Tabela_Preco(.Fields("CD_MOEDA").Value, frm_Orcamentos.txt_DtEmissao.Text, txt_VlUnitario.Text)
                                        End If
                                        'Fim Busca Cotação Moeda
                                        If txt_PrDesconto.Text > 0 And txt_NrQuantidade.Text <> "" Then
                                            txt_VlDesconto.Text = txt_VlUnitario.Text * txt_NrQuantidade.Text * (txt_PrDesconto.Text / 100)
                                        End If
                                        If X_Validar_Comissao_Tabela_Preco = True Then
                                            If CDbl(.Fields("PR_COMISSAO").Value) > 0 Then
                                                Pr_Comissao_Item = .Fields("PR_COMISSAO").Value
                                            End If
                                        End If
                                    End If
                                Else
                                    st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Produto."
                                    Application.DoEvents()

                                    .Close()
                                    ' Level four: the product's base row, with neither payment
                                    ' form nor carteira. If this is empty too, the price fields
                                    ' are left as they were.
                                    Consulta_Sql = "SELECT CD_MOEDA, VL_UNITARIO, VL_MINIMO, PR_COMISSAO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = " & Cod_Tabela_Preco & " AND CD_MATERIAL = " & txt_Produto.Text & _
                                                    " AND CD_FORMA_PAGAMENTO IS NULL AND CD_CARTEIRA IS NULL"

                                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsConta, Consulta_Sql)
                                    Consulta_Sql = String.Empty

                                    If .RecordCount > 0 Then
                                        If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then
                                            lbl_Tabela_Preco.Text = Cod_Tabela_Preco
                                            Cod_Tabela_Preco_Validar = Cod_Tabela_Preco
                                            txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value
                                            'Busca Cotação Moeda - Tabela de Preço
                                            txt_PrDesconto.Text = .Fields("PR_DESCONTO").Value
                                            If IsNumeric(.Fields("CD_MOEDA").Value) Then
                                                Call Get_Cotacao_Moeda_Tabela_Preco(.Fields("CD_MOEDA").Value, frm_Orcamentos.txt_DtEmissao.Text, txt_VlUnitario.Text)
                                            End If
                                            'Fim Busca Cotação Moeda
                                            If txt_PrDesconto.Text > 0 And txt_NrQuantidade.Text <> "" Then
                                                txt_VlDesconto.Text = txt_VlUnitario.Text * txt_NrQuantidade.Text * (txt_PrDesconto.Text / 100)
                                            End If
                                            If X_Validar_Comissao_Tabela_Preco = True Then
                                                If CDbl(.Fields("PR_COMISSAO").Value) > 0 Then
                                                    Pr_Comissao_Item = .Fields("PR_COMISSAO").Value
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                ' Closes whichever query ran last; every path reaches here with the recordset
                ' open.
                .Close()
            End With
            rsConta = Nothing

            ' Formats the fields whether or not a price was found.
            Call Formata_Campos()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The error is reported with the method name. This Catch does not close the recordset.
            Call Trata_Erros(ex.Message() & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
