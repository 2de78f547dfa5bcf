' Looks up data for one order item and writes it into this form's text boxes and labels: the
' client's salesperson, a swap surcharge, special-condition prices and discounts, the commission,
' price-table values and whether the ICMS rate can be edited. Each method reads codes typed on
' this form or on frm_Pedidos and builds SQL by joining those values into the text. It then either
' opens an ADODB recordset through Procedures.Abrir_RecordSet or reads one column through
' Busca_Campo_Tabela, and fills controls only when rows come back. Get_Tabela_Preco and
' Get_Condicao_Especial both write txt_VlUnitario, txt_PrDesconto and txt_VlDesconto, so whichever
' runs last decides the final values. Each method catches its own errors and passes them to
' Procedures.Trata_Erros with its name, so controls filled before the error keep their new values.
Partial Public Class frm_Pedidos_Itens
    Inherits System.Windows.Forms.Form

#Region "Declaração de Variáveis"
#End Region

#Region "Declaração de Métodos Privados"

    ''' <summary>
    ''' Joins TBL_ENTIDADES to itself: the client row's CD_VENDEDOR points to a second entity row,
    ''' and that row's DS_ENTIDADE is shown as the salesperson's name. The DS_FILIAIS_ACESSO filter
    ''' accepts a salesperson with no branch list, or one whose semicolon-separated list holds
    ''' Codigo_Filial as a whole entry, whether alone, first, in the middle or last. For example,
    ''' with branch 2 the list "1;2;5" matches '%;2;%', while "12;3" matches none of the four
    ''' patterns.
    ''' </summary>
    Private Sub Get_Vendedor_Cliente()
        Try

            ' The client code is placed in the SQL as a bare number, so text that is not numeric
            ' ends the lookup before any query is built.
            If Not IsNumeric(frm_Pedidos.txt_Cliente.Text) Then
                Exit Sub
            End If

            Dim rs As New ADODB.Recordset
            Dim SQL As String

            With rs
                .ActiveConnection = CnBanco
                ' The value 3 is adUseClient; a client-side cursor gives a real RecordCount, which
                ' the checks below depend on.
                .CursorLocation = 3
            End With

            SQL = "SELECT DBO.TBL_ENTIDADES.CD_ENTIDADE, DBO.TBL_ENTIDADES.CD_VENDEDOR, " &
                  "TBL_ENTIDADES_1.DS_ENTIDADE FROM DBO.TBL_ENTIDADES INNER JOIN " &
                  "DBO.TBL_ENTIDADES AS TBL_ENTIDADES_1 ON DBO.TBL_ENTIDADES.CD_VENDEDOR = TBL_ENTIDADES_1.CD_ENTIDADE " &
                  "WHERE (DBO.TBL_ENTIDADES.CD_ENTIDADE = " & frm_Pedidos.txt_Cliente.Text & ") AND (TBL_ENTIDADES_1.DS_FILIAIS_ACESSO IS NULL OR " &
                  "TBL_ENTIDADES_1.DS_FILIAIS_ACESSO = '" & Codigo_Filial & "' OR TBL_ENTIDADES_1.DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & ";%' OR TBL_ENTIDADES_1.DS_FILIAIS_ACESSO LIKE '" & Codigo_Filial & ";%' OR TBL_ENTIDADES_1.DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & "')"

            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, SQL)
            SQL = String.Empty

            ' When no salesperson passes the branch filter, txt_Vendedor and lbl_Vendedor keep
            ' whatever they held before.
            If rs.RecordCount > 0 Then
                txt_Vendedor.Text = rs.Fields("CD_VENDEDOR").Value
                lbl_Vendedor.Text = rs.Fields("DS_ENTIDADE").Value
            End If

            rs.Close()
            rs = Nothing
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The surcharge is added only when the order type's X_PERMITE_TROCA converts to False. It is
    ''' the sum of every VL_ADICIONAL_TROCA row for the material. For example, a price of 100 with
    ''' swap rows of 5 and 3 gives 108, and lbl_ValorUnitario keeps 100. Each call adds onto the
    ''' current text of txt_VlUnitario.
    ''' </summary>
    Private Sub Get_Valor_Adicional_Troca()
        Try
            If Not IsNumeric(txt_Produto.Text) Then
                Exit Sub
            End If

            If Not IsNumeric(frm_Pedidos.txt_Tipo_Pedido.Text) Then
                Exit Sub
            End If

            Dim VL_ADICIONAL_TROCA As String = "0"

            If Not CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_PERMITE_TROCA", "TBL_TIPO_PEDIDO", "CD_TIPO_PEDIDO = " & frm_Pedidos.txt_Tipo_Pedido.Text)) Then
                VL_ADICIONAL_TROCA = Sum_Campo_Tabela("VL_ADICIONAL_TROCA", "TBL_MATERIAIS_ITEM_TROCA", "CD_MATERIAL = " & txt_Produto.Text)
                lbl_ValorUnitario.Text = txt_VlUnitario.Text
                txt_VlUnitario.Text = CDbl(txt_VlUnitario.Text) + CDbl(VL_ADICIONAL_TROCA)
            Else
                lbl_ValorUnitario.Text = txt_VlUnitario.Text
            End If

            ' Formata_Campos runs on both branches, after the unit price may have changed.
            Formata_Campos()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Finds a payment-form code for the client in two steps. It first looks for a general special
    ''' condition (X_GERAL_CONDICAO_ESPECIAL = 1) of any payment form, and then for a condition tied
    ''' to the order's own payment form. With that code it tries three levels in turn: the material,
    ''' then its subgroup, then a row with both material and subgroup NULL. The first level that
    ''' returns a row supplies the values.
    ''' </summary>
    Private Sub Get_Condicao_Especial()
        ' Declared outside the Try so that the Catch block can close a recordset left open by a
        ' failure.
        Dim rs As ADODB.Recordset = Nothing
        Try

            If Not IsNumeric(txt_Produto.Text) Then
                Exit Sub
            End If

            Dim Cod_Forma_Pagamento As String = ""

            st_Status.Text = "Aguarde... Pesquisando Condições Especiais - Fr. Pagto Geral."
            Application.DoEvents()

            ' CLng raises an error when the client text is not numeric, and the Catch block
            ' handles it.
            Cod_Forma_Pagamento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_FORMA_PAGAMENTO", "SEL_ENTIDADES_CONDICOES_ESPECIAIS", "CD_ENTIDADE = " & CLng(frm_Pedidos.txt_Cliente.Text) & " AND X_GERAL_CONDICAO_ESPECIAL = 1")

            If Not IsNumeric(Cod_Forma_Pagamento) Then

                st_Status.Text = "Aguarde... Pesquisando se Cliente Possui Condições Especiais."
                Application.DoEvents()

                Cod_Forma_Pagamento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_FORMA_PAGAMENTO", "TBL_ENTIDADES_CONDICOES_ESPECIAIS", "(CD_ENTIDADE = " & CLng(frm_Pedidos.txt_Cliente.Text) & ") AND (CD_FORMA_PAGAMENTO = " & CLng(frm_Pedidos.txt_FrPagto.Text) & ")")

                ' _possuiCondicaoEspecial is set only here, when the match comes from the order's
                ' own payment form. A general condition found above does not set it.
                If IsNumeric(Cod_Forma_Pagamento) Then
                    _possuiCondicaoEspecial = True
                End If

            End If

            ' With no special condition at either step, the method returns before touching price
            ' or discount.
            If Not IsNumeric(Cod_Forma_Pagamento) Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Condições Especiais Produto."
            Application.DoEvents()

            rs = New ADODB.Recordset
            Dim SQL As String = ""

            With rs
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With

            SQL = "SELECT VL_VENDA, PR_DESCONTO " &
                  "FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS " &
                  "WHERE (CD_ENTIDADE = " & CLng(frm_Pedidos.txt_Cliente.Text) & ") " &
                  "AND (CD_FORMA_PAGAMENTO = " & Cod_Forma_Pagamento & ") " &
                  "AND (CD_MATERIAL = " & txt_Produto.Text & ")"

            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, SQL)
            SQL = String.Empty

            ' VL_VENDA replaces the unit price only when it is above zero, but PR_DESCONTO is
            ' applied in every case. The discount is unit price × quantity × percent / 100, using
            ' the unit price just set. For example, 50 × 4 × 10 / 100 = 20.
            If rs.RecordCount > 0 Then

                If CDbl(rs.Fields("VL_VENDA").Value) > 0 Then
                    txt_VlUnitario.Text = rs.Fields("VL_VENDA").Value
                End If

                txt_PrDesconto.Text = rs.Fields("PR_DESCONTO").Value
                txt_VlDesconto.Text = CDbl(txt_VlUnitario.Text) * CDbl(txt_NrQuantidade.Text) * CDbl(rs.Fields("PR_DESCONTO").Value) / 100
                lbl_Desconto_especial.Text = rs.Fields("PR_DESCONTO").Value

            Else

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo - Condições Especiais."
                Application.DoEvents()

                Dim Cod_Sub_Grupo As String

                Cod_Sub_Grupo = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text)

                If IsNumeric(Cod_Sub_Grupo) Then

                    ' State 1 is adStateOpen; the same recordset object is closed before it is
                    ' reopened with the subgroup query.
                    If rs.State = 1 Then
                        rs.Close()
                    End If

                    SQL = "SELECT VL_VENDA, PR_DESCONTO " &
                          "FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS " &
                          "WHERE (CD_ENTIDADE = " & CLng(frm_Pedidos.txt_Cliente.Text) & ") " &
                          "AND (CD_FORMA_PAGAMENTO = " & Cod_Forma_Pagamento & ") " &
                          "AND (CD_SUBGRUPO = " & Cod_Sub_Grupo & ")"

                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, SQL)
                    SQL = String.Empty

                End If
                    ' When the material has no numeric subgroup, rs still holds the empty material
                    ' result. The IsNumeric test comes first so that this case falls through to
                    ' the generic query.
                    If IsNumeric(Cod_Sub_Grupo) AndAlso rs.RecordCount > 0 Then

                        If CDbl(rs.Fields("VL_VENDA").Value) > 0 Then
                            txt_VlUnitario.Text = rs.Fields("VL_VENDA").Value
                        End If

                        txt_PrDesconto.Text = rs.Fields("PR_DESCONTO").Value
                        txt_VlDesconto.Text = CDbl(txt_VlUnitario.Text) * CDbl(txt_NrQuantidade.Text) * CDbl(rs.Fields("PR_DESCONTO").Value) / 100
                        lbl_Desconto_especial.Text = rs.Fields("PR_DESCONTO").Value

                    Else

                        ' Closes whichever earlier query is still open before the last-level query
                        ' reuses rs.
                        If rs.State = 1 Then
                            rs.Close()
                        End If

                        SQL = "SELECT VL_VENDA, PR_DESCONTO " &
                              "FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS " &
                              "WHERE (CD_ENTIDADE = " & CLng(frm_Pedidos.txt_Cliente.Text) & ") " &
                              "AND (CD_FORMA_PAGAMENTO = " & Cod_Forma_Pagamento & ") " &
                              "AND (CD_SUBGRUPO IS NULL AND CD_MATERIAL IS NULL)"

                        Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, SQL)

                        ' If even the generic level returns nothing, the price and discount fields
                        ' stay unchanged.
                        If rs.RecordCount > 0 Then

                            If CDbl(rs.Fields("VL_VENDA").Value) > 0 Then
                                txt_VlUnitario.Text = rs.Fields("VL_VENDA").Value
                            End If

                            txt_PrDesconto.Text = rs.Fields("PR_DESCONTO").Value
                            txt_VlDesconto.Text = CDbl(txt_VlUnitario.Text) * CDbl(txt_NrQuantidade.Text) * CDbl(rs.Fields("PR_DESCONTO").Value) / 100
                            lbl_Desconto_especial.Text = rs.Fields("PR_DESCONTO").Value

                        End If

                    End If

            End If

            rs.Close()
            rs = Nothing

            Formata_Campos()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            If rs IsNot Nothing AndAlso rs.State = 1 Then rs.Close()
            Procedures.Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing when a commission above zero is already entered. Otherwise it reads
    ''' PR_COMISSAO_VENDEDOR for the client in this form's ed_Cliente, not frm_Pedidos.txt_Cliente.
    ''' </summary>
    Private Sub Get_Comissao_Cliente()
        Try

            If IsNumeric(txt_PrComissao.Text) Then
                ' The text is compared with 0 through implicit numeric conversion; the IsNumeric
                ' test above keeps that conversion from failing.
                If txt_PrComissao.Text > 0 Then
                    Exit Sub
                End If
            End If

            st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Cliente."
            Application.DoEvents()

            Dim Pr_Comissao As String = 0

            Pr_Comissao = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "PR_COMISSAO_VENDEDOR", "DBO.TBL_ENTIDADES", "CD_ENTIDADE = " & CLng(ed_Cliente.Text))

            ' A commission of zero or less leaves txt_PrComissao as it was.
            If CDbl(Pr_Comissao) > 0 Then
                txt_PrComissao.Text = Pr_Comissao
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Takes the price table from the client's entity row, or if that is not numeric, from
    ''' SEL_ENTIDADES_TABELA_PRECOS for the current branch, company and client. The item lookup
    ''' first wants rows for the material that match the order's payment form or portfolio. If there
    ''' are none, it uses rows where both are NULL. Only the first row is read, and values apply
    ''' only when VL_UNITARIO is above zero.
    ''' </summary>
    Private Sub Get_Tabela_Preco()
        Try

            If Not IsNumeric(txt_Produto.Text) Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Cliente."
            Application.DoEvents()

            Dim rs As New ADODB.Recordset
            Dim SQL As String = ""
            Dim Filtro_Moeda As String = String.Empty

            With rs
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With

            SQL = "SELECT CD_TABELA_PRECO, CD_MOEDA FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & CLng(frm_Pedidos.txt_Cliente.Text)

            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, SQL)
            SQL = String.Empty

            If rs.RecordCount > 0 Then

                ' When the client has a currency, it narrows both item queries to that currency
                ' through Filtro_Moeda.
                If Not IsDBNull(rs.Fields("CD_MOEDA").Value) Then
                    Filtro_Moeda = " AND (CD_MOEDA = " & rs.Fields("CD_MOEDA").Value & ") "
                End If

                ' IsNumeric returns False for DBNull, so a client with no table code takes the
                ' fallback query.
                If Not IsNumeric(rs.Fields("CD_TABELA_PRECO").Value) Then

                    rs.Close()

                    SQL = "SELECT CD_TABELA_PRECO " &
                          "FROM DBO.SEL_ENTIDADES_TABELA_PRECOS " &
                          "WHERE CD_FILIAL = " & Codigo_Filial & " " &
                          "AND CD_EMPRESA = " & Codigo_Empresa & " " &
                          "AND CD_ENTIDADE = " & CLng(frm_Pedidos.txt_Cliente.Text)

                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, SQL)
                    SQL = String.Empty

                End If

            End If

            ' Covers every earlier outcome: a missing client row, a fallback with no rows, or a
            ' fallback row whose code is not numeric. In each of these no price is set.
            If rs.RecordCount > 0 AndAlso IsNumeric(rs.Fields("CD_TABELA_PRECO").Value) Then

                Dim CD_TABELA_PRECO As Long

                ' Kept in a local because rs is closed and reused by the item queries that follow.
                CD_TABELA_PRECO = rs.Fields("CD_TABELA_PRECO").Value

                st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Forma Pagamento."
                Application.DoEvents()

                rs.Close()

                SQL = "SELECT CD_MOEDA, VL_UNITARIO, VL_MINIMO, PR_COMISSAO, PR_DESCONTO " &
                      "FROM DBO.SEL_TABELA_PRECOS_ITENS " &
                      "WHERE CD_TABELA_PRECO = " & CD_TABELA_PRECO & " AND " &
                      "CD_MATERIAL = " & txt_Produto.Text & " " &
                      "AND (CD_FORMA_PAGAMENTO = " & CLng(frm_Pedidos.txt_FrPagto.Text) & " " &
                      "OR CD_CARTEIRA = " & CLng(frm_Pedidos.txt_Carteira.Text) & ") " & Filtro_Moeda

                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, SQL)
                SQL = String.Empty

                If rs.RecordCount > 0 Then

                    If CDbl(rs.Fields("VL_UNITARIO").Value) > 0 Then

                        lbl_Tabela_Preco.Text = CD_TABELA_PRECO
                        ' Cod_Tabela_Preco_Validar changes only when a table gives a unit price
                        ' above zero.
                        Cod_Tabela_Preco_Validar = CD_TABELA_PRECO
                        txt_VlUnitario.Text = rs.Fields("VL_UNITARIO").Value
                        txt_PrDesconto.Text = rs.Fields("PR_DESCONTO").Value

                        If IsNumeric(rs.Fields("CD_MOEDA").Value) Then
                            ' Passes the table's currency, the order's issue date and the current
                            ' unit price to Get_Cotacao_Moeda_Tabela_Preco.
                            Get_Cotacao_Moeda_Tabela_Preco(rs.Fields("CD_MOEDA").Value, frm_Pedidos.txt_DtEmissao.Text, txt_VlUnitario.Text)
                        End If

                        If CDbl(rs.Fields("PR_COMISSAO").Value) > 0 Then
                            txt_PrComissao.Text = rs.Fields("PR_COMISSAO").Value
                        End If

                        ' The discount value is recomputed only when the percentage is positive
                        ' and a quantity is present. For example, 200 × 3 × 5 / 100 = 30.
                        ' Otherwise the previous txt_VlDesconto stays.
                        If txt_PrDesconto.Text > 0 And txt_NrQuantidade.Text <> "" Then
                            txt_VlDesconto.Text = CDbl(txt_VlUnitario.Text) * CDbl(txt_NrQuantidade.Text) * (CDbl(txt_PrDesconto.Text) / 100)
                        End If

                    End If

                Else

                    st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Produto."
                    Application.DoEvents()

                    ' Reached only when the payment-form or portfolio query returned no rows. The
                    ' open empty result is closed before the generic query.
                    rs.Close()

                    SQL = "SELECT CD_MOEDA, VL_UNITARIO, VL_MINIMO, PR_COMISSAO, PR_DESCONTO " &
                          "FROM DBO.SEL_TABELA_PRECOS_ITENS " &
                          "WHERE CD_TABELA_PRECO = " & CD_TABELA_PRECO & " AND " &
                          "CD_MATERIAL = " & txt_Produto.Text & " AND CD_FORMA_PAGAMENTO IS NULL AND CD_CARTEIRA IS NULL " & Filtro_Moeda

                    Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, SQL)
                    SQL = String.Empty

                    If rs.RecordCount > 0 Then

                        If CDbl(rs.Fields("VL_UNITARIO").Value) > 0 Then

                            lbl_Tabela_Preco.Text = CD_TABELA_PRECO
                            Cod_Tabela_Preco_Validar = CD_TABELA_PRECO
                            txt_VlUnitario.Text = rs.Fields("VL_UNITARIO").Value
                            txt_PrDesconto.Text = rs.Fields("PR_DESCONTO").Value

                            If IsNumeric(rs.Fields("CD_MOEDA").Value) Then
                                Get_Cotacao_Moeda_Tabela_Preco(rs.Fields("CD_MOEDA").Value, frm_Pedidos.txt_DtEmissao.Text, txt_VlUnitario.Text)
                            End If

                            If CDbl(rs.Fields("PR_COMISSAO").Value) > 0 Then
                                txt_PrComissao.Text = rs.Fields("PR_COMISSAO").Value
                            End If

                            If txt_PrDesconto.Text > 0 And txt_NrQuantidade.Text <> "" Then
                                txt_VlDesconto.Text = CDbl(txt_VlUnitario.Text) * CDbl(txt_NrQuantidade.Text) * (CDbl(txt_PrDesconto.Text) / 100)
                            End If

                        End If

                    End If

                End If

            End If

            ' Closes whichever query was opened last, along every path through the method.
            rs.Close()
            rs = Nothing

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Treats the client as an ICMS non-contributor when NR_IE equals "ISENTO", and as a
    ''' contributor otherwise. It then reads the matching flag column of the CME. A False flag
    ''' disables the ICMS rate box and its label, and True enables them.
    ''' </summary>
    Private Sub Bloqueia_Aliquota_ICMS()
        Try

            If Not IsNumeric(txt_CME.Text) Then
                Exit Sub
            End If

            If Not IsNumeric(frm_Pedidos.txt_Cliente.Text) Then
                Exit Sub
            End If

            Dim X_ICMS_CONTRIBUINTE As Long = 0

            st_Status.Text = "Aguarde... Pesquisando Inscrição Estadual da Entidade."
            Application.DoEvents()

            ' Any NR_IE other than exactly "ISENTO" counts as a contributor, including one that is
            ' empty.
            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_IE", "TBL_ENTIDADES", "CD_ENTIDADE = " & frm_Pedidos.txt_Cliente.Text) = "ISENTO" Then
                X_ICMS_CONTRIBUINTE = 0
            Else
                X_ICMS_CONTRIBUINTE = 1
            End If

            Dim MMD As Boolean = False

            If X_ICMS_CONTRIBUINTE = 1 Then
                ' The returned value is converted implicitly to Boolean. A value that cannot be
                ' converted raises an error, and the controls keep their current enabled state.
                MMD = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_ICMS_CONTRIBUINTE", "TBL_CME", "CD_CME = " & txt_CME.Text)
            Else
                MMD = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_ICMS_NAO_CONTRIBUINTE", "TBL_CME", "CD_CME = " & txt_CME.Text)
            End If

            If MMD = False Then
                txt_Aliquota_ICMS.Enabled = False
                lab_Aliquota_ICMS.Enabled = False
            Else
                txt_Aliquota_ICMS.Enabled = True
                lab_Aliquota_ICMS.Enabled = True
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
