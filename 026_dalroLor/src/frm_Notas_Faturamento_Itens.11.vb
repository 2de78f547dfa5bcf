' Sets the unit price of an invoice item and enables or disables its tax inputs. It reads header
' values from frm_Notas_Faturamento and queries the database through Funcoes helpers and ADODB
' recordsets. AtualizarValorUnitarioConformeTabelaPreco fills txt_VlUnitario in stages: branch
' price table, header price table, quotation list or material price, currency conversion, special
' condition, average cost, promotion and table variation. Each stage overwrites the previous one,
' so the last stage that applies decides the price. Get_Condicao_Especial and
' Get_lbl_Desconto_Condicao_Especial share one lookup that tries product, then subgroup, then a
' general row. Bloqueia_Aliquota_ICMS sets ICMS inputs from the client's state registration and
' CME flags.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Reflection
Imports Mivorio.Empresarial.Design.ViewModels


Partial Public Class frm_Notas_Faturamento_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When True, the price method replaces the price with Funcoes.Busca_CustoMedio after special
    ''' conditions have run. The price from tables and conditions is discarded, but the promotion
    ''' and table variation stages still apply afterwards.
    ''' </summary>
    Private X_Preco_Venda_Custo_Medio As Boolean
    ''' <summary>
    ''' Passed into Funcoes.Get_Produto_Promocao during the price update, together with
    ''' Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao and Promocao.
    ''' </summary>
    Private X_Produto_Promocao As Boolean

    ''' <summary>
    ''' Each Funcoes price lookup receives the current txt_VlUnitario text as an argument.
    ''' Reordering the stages changes which value reaches each call, and also which value survives
    ''' into txt_VlUnitario and txt_VlUnitario_Moeda.
    ''' </summary>
    Private Sub AtualizarValorUnitarioConformeTabelaPreco()

        ' First pass uses the table already shown in lbl_Tabela_Preco. The payment form and issue
        ' date come from the invoice header.
        txt_VlUnitario.Text = Funcoes.Get_Tabela_Preco_Filial(txt_Produto.Text,
                                                              txt_VlUnitario.Text,
                                                              lbl_Tabela_Preco.Text,
                                                              frm_Notas_Faturamento.txt_FrPagto.Text,
                                                              frm_Notas_Faturamento.txt_DtEmissao.Text,
                                                              "")

        ' Runs before frm_Notas_Faturamento.txt_Tabela_Preco is read below.
        ObterTabelaPreco()

        ' The numeric test is nested outside the CInt so blank or text values never reach CInt,
        ' which would throw. Codes of zero or below keep the branch price.
        If IsNumeric(frm_Notas_Faturamento.txt_Tabela_Preco.Text) Then
            If CInt(frm_Notas_Faturamento.txt_Tabela_Preco.Text) > 0 Then
                txt_VlUnitario.Text = Funcoes.Get_Tabela_Preco_Cabecalho_Lcto(txt_Produto.Text,
                                                                              txt_VlUnitario.Text,
                                                                              frm_Notas_Faturamento.txt_Tabela_Preco.Text,
                                                                              frm_Notas_Faturamento.txt_FrPagto.Text,
                                                                              frm_Notas_Faturamento.txt_DtEmissao.Text,
                                                                              frm_Notas_Faturamento.txt_Moeda.Text,
                                                                              frm_Notas_Faturamento.txt_Carteira.Text,
                                                                              frm_Notas_Faturamento.txt_Cliente.Text)
                ' Records which table priced the item, so the variation step at the end looks up
                ' this table's percentage.
                lbl_Tabela_Preco.Text = frm_Notas_Faturamento.txt_Tabela_Preco.Text
            End If
        End If

        Dim Vl_Custo_Unitario As Decimal
        ' Fallback price from the material record. Val turns a non-numeric product text into 0, so
        ' the query is still valid SQL.
        Vl_Custo_Unitario = Funcoes.retornarValorConsulta(Of Decimal)(String.Format("SELECT VL_VENDA FROM TBL_MATERIAIS WHERE CD_MATERIAL = {0}", Val(txt_Produto.Text)), Decimal.Zero, False)

        Dim Vl_Cotacao As Decimal
        ' Takes the newest positive quotation for the header currency, ordered by DT_COTACAO
        ' descending. For example, a quote of 5.00 turns a price of 100 into 20 in that currency.
        Vl_Cotacao = Funcoes.retornarValorConsulta(Of Decimal)(String.Format("SELECT TOP 1 VL_COTACAO FROM TBL_FINANCEIRO_MOEDAS_COTACAO WHERE VL_COTACAO > 0 AND CD_MOEDA = {0} ORDER BY DT_COTACAO DESC", Val(frm_Notas_Faturamento.txt_Moeda.Text)), Decimal.One, False)

        ' AndAlso short-circuits, so CInt is reached only for numeric text. This branch uses the
        ' same test as above, so a positive header table means the header lookup runs again here.
        If IsNumeric(frm_Notas_Faturamento.txt_Tabela_Preco.Text) AndAlso CInt(frm_Notas_Faturamento.txt_Tabela_Preco.Text) > 0 Then

            Dim valorTabelaPreco As String = txt_VlUnitario.Text

            txt_VlUnitario.Text = Funcoes.Get_Tabela_Preco_Cabecalho_Lcto(txt_Produto.Text,
                                                                          txt_VlUnitario.Text,
                                                                          frm_Notas_Faturamento.txt_Tabela_Preco.Text,
                                                                          frm_Notas_Faturamento.txt_FrPagto.Text,
                                                                          frm_Notas_Faturamento.txt_DtEmissao.Text,
                                                                          frm_Notas_Faturamento.txt_Moeda.Text,
                                                                          frm_Notas_Faturamento.txt_Carteira.Text,
                                                                          frm_Notas_Faturamento.txt_Cliente.Text)

            lbl_Tabela_Preco.Text = frm_Notas_Faturamento.txt_Tabela_Preco.Text

            ' Filled by retornaCotacaoTabelaPreco. The code below reads index 1 as the local price
            ' and index 0 as the currency price when two or more values come back.
            Dim valoresTabelaPreco As New List(Of Decimal)()
            Dim ol_CodigoTabelaPreco As Integer
            Dim ol_CodigoProduto As Integer
            Dim ol_FormaPagamento As Integer
            Dim ol_CodigoCarteira As Integer
            Dim ol_CodigoMoeda As Integer

            ' Each code falls back to 0 when its text is not numeric. Numeric text is converted
            ' implicitly with Integer rounding, so "3.7" becomes 4.
            If Not IsNumeric(frm_Notas_Faturamento.txt_Tabela_Preco.Text) Then
                ol_CodigoTabelaPreco = 0
            Else
                ol_CodigoTabelaPreco = frm_Notas_Faturamento.txt_Tabela_Preco.Text
            End If

            If Not IsNumeric(txt_Produto.Text) Then
                ol_CodigoProduto = 0
            Else
                ol_CodigoProduto = txt_Produto.Text
            End If

            If Not IsNumeric(frm_Notas_Faturamento.txt_FrPagto.Text) Then
                ol_FormaPagamento = 0
            Else
                ol_FormaPagamento = frm_Notas_Faturamento.txt_FrPagto.Text
            End If

            If Not IsNumeric(frm_Notas_Faturamento.txt_Carteira.Text) Then
                ol_CodigoCarteira = 0
            Else
                ol_CodigoCarteira = frm_Notas_Faturamento.txt_Carteira.Text
            End If

            If Not IsNumeric(frm_Notas_Faturamento.txt_Moeda.Text) Then
                ol_CodigoMoeda = 0
            Else
                ol_CodigoMoeda = frm_Notas_Faturamento.txt_Moeda.Text
            End If

            valoresTabelaPreco = Funcoes.retornaCotacaoTabelaPreco(ol_CodigoTabelaPreco,
                                                                   ol_CodigoProduto,
                                                                   ol_FormaPagamento,
                                                                   ol_CodigoCarteira,
                                                                   ol_CodigoMoeda)
            ' There are three cases: a full pair of prices, a single local price, or nothing,
            ' which falls back to the material's VL_VENDA.
            If valoresTabelaPreco.Count > 0 Then
                If valoresTabelaPreco.Count > 1 Then
                    txt_VlUnitario.Text = valoresTabelaPreco(1)
                    txt_VlUnitario_Moeda.Text = valoresTabelaPreco(0)
                Else
                    ' With a single value it is taken as the local price. The currency price is
                    ' derived only for a positive currency code, for example 150 / 3 = 50.
                    txt_VlUnitario.Text = valoresTabelaPreco(0)
                    If ol_CodigoMoeda > 0 Then txt_VlUnitario_Moeda.Text = valoresTabelaPreco(0) / Vl_Cotacao
                End If
            Else
                ' No table values: the material's VL_VENDA fetched earlier becomes the price.
                txt_VlUnitario.Text = Vl_Custo_Unitario

                ' With a positive currency code, the currency price is divided out only when the
                ' quote is above zero. Without a currency code, the currency field is set to 1.
                If ol_CodigoMoeda > 0 Then
                    If Vl_Cotacao > Decimal.Zero Then
                        txt_VlUnitario_Moeda.Text = txt_VlUnitario.Text / Vl_Cotacao
                    End If
                Else
                    txt_VlUnitario_Moeda.Text = 1
                End If
            End If
        Else
            ' No positive header table: the branch table is consulted with an empty table
            ' argument. A numeric currency text, including "0", then triggers the conversion with
            ' the quote fetched for that code.
            txt_VlUnitario.Text = Funcoes.Get_Tabela_Preco_Filial(txt_Produto.Text, txt_VlUnitario.Text, "", frm_Notas_Faturamento.txt_FrPagto.Text, frm_Notas_Faturamento.txt_DtEmissao.Text, "")

            If IsNumeric(frm_Notas_Faturamento.txt_Moeda.Text) Then
                If Vl_Cotacao > Decimal.Zero Then
                    txt_VlUnitario_Moeda.Text = txt_VlUnitario.Text / Vl_Cotacao
                End If
            End If
        End If

        'TRATAR CONDICAO ESPECIAL
        Get_Condicao_Especial()

        ' Average cost wins over every table and special-condition price computed above.
        If X_Preco_Venda_Custo_Medio = True Then
            txt_VlUnitario.Text = Funcoes.Busca_CustoMedio(txt_Produto.Text, frm_Notas_Faturamento.ed_Filial.Text)
        End If

        ' The promotion helper receives the textbox itself as well as its text, and its return
        ' value becomes the price.
        txt_VlUnitario.Text = Funcoes.Get_Produto_Promocao(Me, False, txt_Produto.Text, frm_Notas_Faturamento.txt_FrPagto.Text, frm_Notas_Faturamento.txt_DtEmissao.Text, txt_VlUnitario, X_Produto_Promocao, Ds_Mensagem_Promocao, Pr_Maximo_Desconto_Promocao, True, Promocao)

        ' Variation applies only when some table was recorded in lbl_Tabela_Preco.
        If Trim(lbl_Tabela_Preco.Text) <> "" Then
            Dim Pr_Variacao_Tabela_Preco As String

            Pr_Variacao_Tabela_Preco = "0"
            Pr_Variacao_Tabela_Preco = Funcoes.Get_Variacao_Tabela_Preco(lbl_Tabela_Preco.Text)

            ' The percentage is added to the current price. For example, 100 with 10 gives 110,
            ' and with -5 gives 95. A zero percentage leaves the price untouched.
            If CDbl(Pr_Variacao_Tabela_Preco) <> 0 Then
                txt_VlUnitario.Text = CDbl(txt_VlUnitario.Text) + (CDbl(txt_VlUnitario.Text) * (CDbl(Pr_Variacao_Tabela_Preco) / 100))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same special-condition search as Get_Condicao_Especial, but it only sets
    ''' lbl_Desconto_especial and then calls Formata_Campos. Price, discount percentage and discount
    ''' value are left unchanged.
    ''' </summary>
    Private Sub Get_lbl_Desconto_Condicao_Especial()

        ' Declared outside the Try so the Catch block can still close it.
        Dim Result_Condicao As ADODB.Recordset = Nothing
        Try
            ' The product text is concatenated into the SQL without Val, so a non-numeric product
            ' must leave before any query is built.
            If Not IsNumeric(txt_Produto.Text) Then Exit Sub

            Dim id_Desconto As String = ""

            ' A general special condition for the client (X_GERAL_CONDICAO_ESPECIAL = 1) supplies
            ' its own payment form. That form is used instead of the invoice's.
            id_Desconto = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                                     Me.Name,
                                                     "CD_FORMA_PAGAMENTO",
                                                     "SEL_ENTIDADES_CONDICOES_ESPECIAIS",
                                                     "CD_ENTIDADE = " & Val(frm_Notas_Faturamento.txt_Cliente.Text) & " AND X_GERAL_CONDICAO_ESPECIAL = 1",
                                                     "",
                                                     "")

            If Not IsNumeric(id_Desconto) Then
                ' Otherwise, the client's condition rows are searched for the invoice's payment
                ' form. A hit returns that same payment form code.
                id_Desconto = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                                         Me.Name,
                                                         "CD_FORMA_PAGAMENTO",
                                                         "TBL_ENTIDADES_CONDICOES_ESPECIAIS",
                                                         "(CD_ENTIDADE = " & Val(frm_Notas_Faturamento.txt_Cliente.Text) & ") AND (CD_FORMA_PAGAMENTO = " & Val(frm_Notas_Faturamento.txt_FrPagto.Text) & ")",
                                                         "",
                                                         "")
            End If

            ' No payment form found means the client has no applicable condition, and the label
            ' keeps its current text.
            If Not IsNumeric(id_Desconto) Then Exit Sub

            Result_Condicao = New ADODB.Recordset
            Dim strSQL As String

            With Result_Condicao
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount report the real row count. ADO
                ' server-side forward-only cursors return -1 instead.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Most specific level: a condition for this exact material.
                strSQL = "SELECT VL_VENDA, PR_DESCONTO FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS WHERE (CD_ENTIDADE = " & Val(frm_Notas_Faturamento.txt_Cliente.Text) & ") AND (CD_FORMA_PAGAMENTO = " & id_Desconto & ") AND (CD_MATERIAL = " & txt_Produto.Text & ")"

                Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                           Me.Name,
                                           0,
                                           Result_Condicao,
                                           strSQL)

                strSQL = String.Empty

                ' When several rows match, only the first row's PR_DESCONTO is used.
                If .RecordCount > 0 Then
                    lbl_Desconto_especial.Text = .Fields("PR_DESCONTO").Value
                Else

                    st_Status.Text = "Aguarde... Pesquisando SubGrupo - Condições Especiais."
                    ' DoEvents lets the status text repaint before the next blocking query.
                    System.Windows.Forms.Application.DoEvents()

                    ' The material's subgroup is needed for the second lookup level.
                    Dim t_codigo_subgrupo As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                                                                 Me.Name,
                                                                                 "CD_SUBGRUPO",
                                                                                 "TBL_MATERIAIS",
                                                                                 "CD_MATERIAL = " & txt_Produto.Text,
                                                                                 "",
                                                                                 "")

                    If IsNumeric(t_codigo_subgrupo) Then
                        ' An ADO recordset must be closed before Abrir_RecordSet can reopen it
                        ' with new SQL.
                        If Result_Condicao.State = ADODB.ObjectStateEnum.adStateOpen Then Result_Condicao.Close()

                        strSQL = "SELECT VL_VENDA, PR_DESCONTO FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS WHERE (CD_ENTIDADE = " & Val(frm_Notas_Faturamento.txt_Cliente.Text) & ") AND (CD_FORMA_PAGAMENTO = " & id_Desconto & ") AND (CD_SUBGRUPO = " & t_codigo_subgrupo & ")"
                        Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                                   Me.Name,
                                                   0,
                                                   Result_Condicao,
                                                   strSQL)
                        strSQL = String.Empty

                    End If
                        ' If the subgroup is not numeric, the recordset still holds the empty
                        ' material query. The IsNumeric test routes that case to the general row
                        ' instead.
                        If IsNumeric(t_codigo_subgrupo) AndAlso .RecordCount > 0 Then

                            lbl_Desconto_especial.Text = .Fields("PR_DESCONTO").Value
                        Else
                            If Result_Condicao.State = ADODB.ObjectStateEnum.adStateOpen Then Result_Condicao.Close()

                            ' Least specific level: a row with both CD_SUBGRUPO and CD_MATERIAL
                            ' null applies to every product for this client and payment form.
                            strSQL = "SELECT VL_VENDA, PR_DESCONTO FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS WHERE (CD_ENTIDADE = " & Val(frm_Notas_Faturamento.txt_Cliente.Text) & ") AND (CD_FORMA_PAGAMENTO = " & id_Desconto & ") AND (CD_SUBGRUPO IS NULL AND CD_MATERIAL IS NULL)"
                            Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                                       Me.Name,
                                                       0,
                                                       Result_Condicao,
                                                       strSQL)

                            ' If no level matches, the label keeps whatever it showed before.
                            If .RecordCount > 0 Then
                                lbl_Desconto_especial.Text = .Fields("PR_DESCONTO").Value

                            End If
                        End If

                End If

                .Close()
            End With

            Result_Condicao = Nothing

            ' Formata_Campos runs only after a successful pass. The early exits above skip it and
            ' also leave the status text unchanged.
            Formata_Campos()

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' State 1 is adStateOpen, so the recordset is closed only if the failure left it open.
            If Result_Condicao IsNot Nothing AndAlso Result_Condicao.State = 1 Then Result_Condicao.Close()
            ' Errors are reported through Trata_Erros with the method name. The status bar is not
            ' reset to "Pronto." on this path.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Called from the price method after the table and currency stages, so a condition price can
    ''' still be replaced by average cost, promotion or variation. Each level that matches also sets
    ''' txt_PrDesconto, txt_VlDesconto and the discount label.
    ''' </summary>
    Private Sub Get_Condicao_Especial()
        Dim Result_Condicao As ADODB.Recordset = Nothing
        Try
            If Not IsNumeric(txt_Produto.Text) Then Exit Sub

            Dim id_Desconto As String = ""

            'verificar se existe condições especiais para o ID do Fr.Pagto

            st_Status.Text = "Aguarde... Pesquisando Condições Especiais - Fr. Pagto Geral."
            System.Windows.Forms.Application.DoEvents()

            ' The general condition's payment form takes priority over the invoice's payment form,
            ' as in the label method.
            id_Desconto = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "CD_FORMA_PAGAMENTO",
                                              "SEL_ENTIDADES_CONDICOES_ESPECIAIS",
                                              "CD_ENTIDADE = " & Val(frm_Notas_Faturamento.txt_Cliente.Text) & " AND X_GERAL_CONDICAO_ESPECIAL = 1",
                                              "", "")

            If Not IsNumeric(id_Desconto) Then
                st_Status.Text = "Aguarde... Pesquisando se Cliente Possui Condições Especiais."
                System.Windows.Forms.Application.DoEvents()

                id_Desconto = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "CD_FORMA_PAGAMENTO",
                                                         "TBL_ENTIDADES_CONDICOES_ESPECIAIS",
                                                         "(CD_ENTIDADE = " & Val(frm_Notas_Faturamento.txt_Cliente.Text) & ") AND (CD_FORMA_PAGAMENTO = " & Val(frm_Notas_Faturamento.txt_FrPagto.Text) & ")",
                                                         "", "")
            End If

            ' Leaving here keeps the current price and discount fields as they are.
            If Not IsNumeric(id_Desconto) Then Exit Sub

            st_Status.Text = "Aguarde... Condições Especiais Produto."
            System.Windows.Forms.Application.DoEvents()

            Result_Condicao = New ADODB.Recordset
            Dim strSQL As String

            With Result_Condicao
                ' A client-side cursor keeps RecordCount usable for the level checks below.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                strSQL = "SELECT VL_VENDA, PR_DESCONTO FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS WHERE (CD_ENTIDADE = " & Val(frm_Notas_Faturamento.txt_Cliente.Text) & ") AND (CD_FORMA_PAGAMENTO = " & id_Desconto & ") AND (CD_MATERIAL = " & txt_Produto.Text & ")"
                Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Result_Condicao, strSQL)
                strSQL = String.Empty

                If .RecordCount > 0 Then
                    ' A VL_VENDA of zero or below means the condition only gives a discount and
                    ' keeps the price computed so far.
                    If CDbl(.Fields("VL_VENDA").Value) > 0 Then
                        txt_VlUnitario.Text = .Fields("VL_VENDA").Value
                    End If

                    txt_PrDesconto.Text = .Fields("PR_DESCONTO").Value
                    ' Discount amount is price × quantity × percent / 100. For example, 20 × 5 ×
                    ' 10 / 100 = 10. It uses the price that may have just been replaced.
                    txt_VlDesconto.Text = (txt_VlUnitario.Text * txt_NrQuantidade.Text) * CDbl(.Fields("PR_DESCONTO").Value) / 100
                    lbl_Desconto_especial.Text = .Fields("PR_DESCONTO").Value
                Else

                    st_Status.Text = "Aguarde... Pesquisando SubGrupo - Condições Especiais."
                    System.Windows.Forms.Application.DoEvents()

                    Dim t_codigo_subgrupo As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "CD_SUBGRUPO",
                                                                                 "TBL_MATERIAIS",
                                                                                 "CD_MATERIAL = " & txt_Produto.Text,
                                                                                 "", "")
                    ' Without a numeric subgroup the subgroup query is skipped, and the test below
                    ' falls through to the general row.
                    If IsNumeric(t_codigo_subgrupo) Then
                        If Result_Condicao.State = ADODB.ObjectStateEnum.adStateOpen Then Result_Condicao.Close()

                        strSQL = "SELECT VL_VENDA, PR_DESCONTO FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS WHERE (CD_ENTIDADE = " & Val(frm_Notas_Faturamento.txt_Cliente.Text) & ") AND (CD_FORMA_PAGAMENTO = " & id_Desconto & ") AND (CD_SUBGRUPO = " & t_codigo_subgrupo & ")"
                        Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Result_Condicao, strSQL)
                        strSQL = String.Empty

                    End If
                        ' Repeats the material-level assignments for a condition defined on the
                        ' product's subgroup.
                        If IsNumeric(t_codigo_subgrupo) AndAlso .RecordCount > 0 Then
                            If CDbl(.Fields("VL_VENDA").Value) > 0 Then
                                txt_VlUnitario.Text = .Fields("VL_VENDA").Value
                            End If

                            txt_PrDesconto.Text = .Fields("PR_DESCONTO").Value
                            txt_VlDesconto.Text = (txt_VlUnitario.Text * txt_NrQuantidade.Text) * CDbl(.Fields("PR_DESCONTO").Value) / 100
                            lbl_Desconto_especial.Text = .Fields("PR_DESCONTO").Value
                        Else
                            If Result_Condicao.State = ADODB.ObjectStateEnum.adStateOpen Then Result_Condicao.Close()

                            ' General row for the client and payment form, used when neither
                            ' material nor subgroup matched.
                            strSQL = "SELECT VL_VENDA, PR_DESCONTO FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS WHERE (CD_ENTIDADE = " & Val(frm_Notas_Faturamento.txt_Cliente.Text) & ") AND (CD_FORMA_PAGAMENTO = " & id_Desconto & ") AND (CD_SUBGRUPO IS NULL AND CD_MATERIAL IS NULL)"
                            Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Result_Condicao, strSQL)

                            ' If no row matches at this last level, price and discount fields stay
                            ' untouched.
                            If .RecordCount > 0 Then
                                If CDbl(.Fields("VL_VENDA").Value) > 0 Then
                                    txt_VlUnitario.Text = .Fields("VL_VENDA").Value
                                End If

                                txt_PrDesconto.Text = .Fields("PR_DESCONTO").Value
                                txt_VlDesconto.Text = (txt_VlUnitario.Text * txt_NrQuantidade.Text) * CDbl(.Fields("PR_DESCONTO").Value) / 100
                                lbl_Desconto_especial.Text = .Fields("PR_DESCONTO").Value
                            End If
                        End If

                End If

                ' Closes the recordset on the normal path. The Catch block handles the failing
                ' path.
                .Close()
            End With

            Result_Condicao = Nothing

            Formata_Campos()

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            If Result_Condicao IsNot Nothing AndAlso Result_Condicao.State = ADODB.ObjectStateEnum.adStateOpen Then Result_Condicao.Close()
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Enables or disables ICMS and ICMS ST inputs from the CME in txt_CME. It leaves immediately
    ''' when that code is not numeric, because the code is concatenated into the queries.
    ''' </summary>
    Private Sub Bloqueia_Aliquota_ICMS()
        Try
            If Not IsNumeric(txt_CME.Text) Then Exit Sub

            Dim TpIE As Long = 0

            st_Status.Text = "Aguarde... Pesquisando Inscrição Estadual da Entidade."
            System.Windows.Forms.Application.DoEvents()

            ' Only an NR_IE equal to "ISENTO" counts as exempt (TpIE 0). Any other value,
            ' including blank, is treated as a registered taxpayer (TpIE 1).
            If Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                          Me.Name,
                                          "NR_IE",
                                          "TBL_ENTIDADES",
                                          "CD_ENTIDADE = " & Val(frm_Notas_Faturamento.txt_Cliente.Text),
                                          "",
                                          "") = "ISENTO" Then

                TpIE = 0
            Else

                TpIE = 1
            End If

            Dim lSpedAssinante As Boolean = False
            If TpIE = 1 Then
                ' The CME flag column is chosen by TpIE: X_ICMS_CONTRIBUINTE for registered
                ' clients and X_ICMS_NAO_CONTRIBUINTE otherwise. The text is converted implicitly
                ' to Boolean, so "True" or "1" gives True, while an empty result throws and ends
                ' in the Catch.
                lSpedAssinante = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                                               Me.Name,
                                                               "X_ICMS_CONTRIBUINTE",
                                                               "TBL_CME",
                                                               "CD_CME = " & txt_CME.Text,
                                                               "",
                                                               "")
            Else

                lSpedAssinante = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                                               Me.Name,
                                                               "X_ICMS_NAO_CONTRIBUINTE",
                                                               "TBL_CME",
                                                               "CD_CME = " & txt_CME.Text,
                                                               "",
                                                               "")
            End If

            ' Disabling the ICMS rate leaves its current text in place. The ST fields below are
            ' zeroed when they are locked.
            If lSpedAssinante = False Then
                txt_Aliquota_ICMS.Enabled = False
                lab_Aliquota_ICMS.Enabled = False
            Else

                txt_Aliquota_ICMS.Enabled = True
                lab_Aliquota_ICMS.Enabled = True
            End If

            st_Status.Text = "Aguarde... Verificando se Calcula ICMS ST."
            System.Windows.Forms.Application.DoEvents()

            ' When X_SITTRIBUTARIA converts to False, ST rate and margin are forced to "0" and
            ' locked. When it is True they are unlocked and keep their values.
            If CBool(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                          Me.Name,
                                          "X_SITTRIBUTARIA",
                                          "TBL_CME",
                                          "CD_CME = " & txt_CME.Text,
                                          "",
                                          "")) = False Then
                txt_AliquotaICMS_ST.Text = "0"
                txt_AliquotaICMS_ST.Enabled = False
                lab_AliquotaICMS_ST.Enabled = False

                txt_PrMargem_ST.Text = "0"
                txt_PrMargem_ST.Enabled = False
                lab_PrMargem_ST.Enabled = False

            Else

                txt_AliquotaICMS_ST.Enabled = True
                lab_AliquotaICMS_ST.Enabled = True

                txt_PrMargem_ST.Enabled = True
                lab_PrMargem_ST.Enabled = True
            End If

            ' Reached only when every lookup succeeded. An exception skips this and leaves the
            ' last "Aguarde..." message on screen.
            st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' Failures in any lookup or Boolean conversion are reported with the method name. The
            ' controls changed before the failure keep their new state.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
