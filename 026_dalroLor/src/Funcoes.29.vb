' Recomputes the unit price and total of each item of the order or quote open in one of three
' forms, and writes the results back to the database. The caller passes the form name, which picks
' the branch, the item table and the form whose code, payment method and wallet fields are read.
' For each item, Get_Valores_Tabela_Preco gives a price-table value. Depending on the branch, this
' can be raised by the payment method's index, replaced by a promotional price, or replaced by the
' product's own sale price. Each item row is updated and then passed to
' Procedures.Atualiza_Registro_D4, and after the loop GravarMD5 runs once over all item rows of
' that order or quote.
Option Explicit On
Imports ADODB
Imports System.Data.SqlClient
Imports System.Management
Imports Mivorio.Empresarial.Biblioteca.Produtos
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.Biblioteca
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.DBO.Consultas
Imports Mivorio.Empresarial.Biblioteca.Lojas

Partial Public Module Funcoes

    ''' <summary>
    ''' Returns whether any item received a price. When X_Verificar_Existe_Tabela_Preco is False,
    ''' the single Cod_Tabela given applies to every item and the user must confirm first. When it
    ''' is True, each item's own CD_TABELA_PRECO overwrites Cod_Tabela inside the loop and no
    ''' confirmation is asked. A form name matching no Case updates nothing and returns False.
    ''' </summary>
    Public Function Atualizar_Valores_Tabela_Preco(ByVal frm_Chamou_Tela As String, ByVal X_Verificar_Existe_Tabela_Preco As Boolean, Cod_Tabela As String) As Boolean
        Dim Atualizou As Boolean = False

        Try
            ' Only the caller-supplied table path is checked and confirmed here. A non-numeric
            ' code, or answering No on the dialog, returns False before any query runs, and
            ' DefaultButton2 makes No the default choice.
            If X_Verificar_Existe_Tabela_Preco = False Then
                If Not IsNumeric(Cod_Tabela) Then Return Atualizou
                If (MsgBox("Confirma Atualizar Valores?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No) Then Return Atualizou
            End If

            Dim rst_Itens As New ADODB.Recordset
            Dim strSql = ""
            Dim X_Valor_Produto = "0"

            ' Read once for the whole run. Only the two quote branches consult it, deciding
            ' whether a product found in promotion for the payment method takes its promotional
            ' value.
            Dim aplicarPromocaoNosValores = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Boolean)($"SELECT X_ATUALIZAR_VALORES_TABELA_PRECO_ALTERAR_FR_PAGTO FROM TBL_CONFIGURACOES_ORCAMENTOS WHERE CD_EMPRESA = {Variaveis.Codigo_Empresa} AND CD_FILIAL = {Variaveis.Codigo_Filial}")

            Select Case frm_Chamou_Tela
                Case "frm_Pedidos"
                    ' The payment method code is quoted as text with single quotes doubled. The
                    ' returned index is later passed to CDbl, but only for items whose table price
                    ' is above zero.
                    Dim X_Percente_Ipi = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, "Funcoes.vb", "PR_INDICE_VENDA", "TBL_FINANCEIRO_FORMAS_PAGAMENTO", "CD_FORMA_PAGAMENTO = '" & Replace(frm_Pedidos.txt_FrPagto.Text, "'", "''") & "'", "", "")

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens do Pedido."
                    ' Lets the form repaint the status text before the query blocks the UI thread.
                    Application.DoEvents()

                    With rst_Itens
                        .ActiveConnection = ConexaoBd.CnBanco
                        ' A client-side cursor is what makes RecordCount return the real row count
                        ' tested below.
                        .CursorLocation = CursorLocationEnum.adUseClient

                        strSql = "SELECT CD_ID, CD_MATERIAL, CD_TABELA_PRECO FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & frm_Pedidos.lbl_Cod.Text

                        Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, "", 0, rst_Itens, strSql)
                        strSql = String.Empty
                        If .RecordCount > 0 Then
                            Do While .EOF = False

                                ' Per-item table lookup. A non-numeric or null CD_TABELA_PRECO
                                ' becomes an empty string, so the IsNumeric check below skips that
                                ' item entirely in this branch.
                                If X_Verificar_Existe_Tabela_Preco Then
                                    If IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then
                                        Cod_Tabela = .Fields("CD_TABELA_PRECO").Value
                                    Else
                                        Cod_Tabela = ""
                                    End If
                                End If

                                If IsNumeric(Cod_Tabela) Then
                                    X_Valor_Produto = Get_Valores_Tabela_Preco(Cod_Tabela, .Fields("CD_MATERIAL").Value, frm_Pedidos.txt_FrPagto.Text, frm_Pedidos.txt_Carteira.Text)

                                    ' An empty or non-numeric price is treated as zero, and in
                                    ' this branch a zero or negative price leaves the item
                                    ' untouched.
                                    If Not IsNumeric(X_Valor_Produto) Then X_Valor_Produto = "0"
                                    If CDbl(X_Valor_Produto) > 0 Then
                                        ' Adds the payment method's index as a percentage of the
                                        ' table price. For example, a price of 100 with an index
                                        ' of 5 gives 100 + 100 * 5 / 100 = 105.
                                        If CDbl(X_Percente_Ipi) <> 0 Then
                                            X_Valor_Produto = CDbl(X_Valor_Produto) + (CDbl(X_Valor_Produto) * CDbl(X_Percente_Ipi) / 100)
                                        End If
                                        Atualizou = True
                                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor Unitário Produto [" & .Fields("CD_MATERIAL").Value & "]."
                                        Application.DoEvents()

                                        ' CDbl renders the price using the current culture, so a
                                        ' comma decimal such as 12,5 is rewritten as 12.5 for the
                                        ' SQL literal. VL_TOTAL is computed by the server from the
                                        ' stored NR_QUANTIDADE, and the table code used is saved
                                        ' on the row.
                                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS SET CD_TABELA_PRECO = " & Cod_Tabela & ", VL_UNITARIO = " & Replace(CDbl(X_Valor_Produto), ",", ".") & ", VL_TOTAL = NR_QUANTIDADE * " & Replace(CDbl(X_Valor_Produto), ",", ".") & " WHERE CD_ID = " & .Fields("CD_ID").Value)

                                        ' Runs only for items that were actually updated in this
                                        ' branch.
                                        Procedures.Atualiza_Registro_D4(frm_Pedidos.lbl_Cod.Text, rst_Itens.Fields("CD_ID").Value, "ORCAMENTO_ITEM", True, 1)
                                    End If
                                End If

                                .MoveNext()
                            Loop
                        End If
                        .Close()
                        rst_Itens = Nothing
                    End With
                    ' Runs after the loop so that it covers every item row of the order with the
                    ' values just written.
                    GravarMD5($"CD_PEDIDO = {frm_Pedidos.lbl_Cod.Text}", "TBL_PEDIDOS_ITENS", "")

                Case "frm_Orcamentos"
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens do Orçamento."
                    Application.DoEvents()

                    With rst_Itens
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' The discount columns are read because each item's new price is passed,
                        ' with its existing discount, to CalcularIndiceValor below.
                        strSql = "SELECT CD_ID, CD_MATERIAL, CD_TABELA_PRECO, VL_DESCONTO, PR_DESCONTO  FROM DBO.TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = " & frm_Orcamentos.lbl_Cod.Text

                        Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, "", 0, rst_Itens, strSql)
                        strSql = String.Empty
                        If .RecordCount > 0 Then
                            Do While .EOF = False

                                If X_Verificar_Existe_Tabela_Preco Then
                                    If IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then
                                        Cod_Tabela = .Fields("CD_TABELA_PRECO").Value
                                    Else
                                        Cod_Tabela = ""
                                    End If
                                End If

                                ' There are three price sources here. A positive table price may
                                ' be replaced by the promotional one. A zero table price falls
                                ' back to promotion or TBL_MATERIAIS.VL_VENDA. No table at all
                                ' falls back to promotion or the material repository. In every
                                ' path the item counts as updated, even if the price ends up zero.
                                If IsNumeric(Cod_Tabela) Then
                                    X_Valor_Produto = Get_Valores_Tabela_Preco(Cod_Tabela, .Fields("CD_MATERIAL").Value, frm_Orcamentos.txt_FrPagto.Text, frm_Orcamentos.txt_Carteira.Text)

                                    If Not IsNumeric(X_Valor_Produto) Then X_Valor_Produto = "0"

                                    If CDbl(X_Valor_Produto) > 0 Then
                                        Atualizou = True

                                        ' The promotional value replaces the table price only when
                                        ' the product is in promotion for this payment method and
                                        ' the configuration flag is set.
                                        If ProdutoEstaEmPromocao(.Fields("CD_MATERIAL").Value, frm_Orcamentos.txt_FrPagto.Text) Then
                                            If aplicarPromocaoNosValores Then
                                                X_Valor_Produto = ObterValorPromocionalProduto(.Fields("CD_MATERIAL").Value, frm_Orcamentos.txt_FrPagto.Text)
                                            End If
                                        End If
                                    Else
                                        frm_Principal.st_Status.Text = "Aguarde... Buscando Valor de Venda Produto [" & .Fields("CD_MATERIAL").Value & "]."
                                        Application.DoEvents()

                                        If ProdutoEstaEmPromocao(.Fields("CD_MATERIAL").Value, frm_Orcamentos.txt_FrPagto.Text) AndAlso aplicarPromocaoNosValores Then
                                            X_Valor_Produto = ObterValorPromocionalProduto(.Fields("CD_MATERIAL").Value, frm_Orcamentos.txt_FrPagto.Text)
                                        Else
                                            ' The material code is concatenated unquoted, so it is
                                            ' compared as a number.
                                            X_Valor_Produto = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, "", "VL_VENDA", "TBL_MATERIAIS", "CD_MATERIAL = " & rst_Itens.Fields("CD_MATERIAL").Value, "", "")
                                        End If

                                        If Not IsNumeric(X_Valor_Produto) Then X_Valor_Produto = "0"

                                        Atualizou = True
                                    End If
                                Else
                                    frm_Principal.st_Status.Text = "Aguarde... Buscando Valor de Venda Produto [" & .Fields("CD_MATERIAL").Value & "]."
                                    Application.DoEvents()

                                    If ProdutoEstaEmPromocao(.Fields("CD_MATERIAL").Value, frm_Orcamentos.txt_FrPagto.Text) AndAlso aplicarPromocaoNosValores Then
                                        X_Valor_Produto = ObterValorPromocionalProduto(.Fields("CD_MATERIAL").Value, frm_Orcamentos.txt_FrPagto.Text)
                                    Else
                                        Dim materialRepositorio = _materialRepositorio.BuscarMaterial(rst_Itens.Fields("CD_MATERIAL").Value)

                                        ' Get_Valor_Venda_Carteira(1) returning 2 selects the
                                        ' repository's second sale price. Any other result selects
                                        ' the standard one.
                                        X_Valor_Produto = If(Get_Valor_Venda_Carteira(1) = 2, materialRepositorio.ValorVendaDois, materialRepositorio.ValorVenda)
                                    End If

                                    If Not IsNumeric(X_Valor_Produto) Then X_Valor_Produto = "0"

                                    Atualizou = True
                                End If

                                ' Reached by every item of this branch, whichever source set the
                                ' price. The service returns the sale value, the discount value
                                ' and the discount percentage that are written below.
                                Dim retornoValoresIndice As Mivorio.Empresarial.Entities.Financeiro.RetornoValoresIndice = _itemLancamentoServico.CalcularIndiceValor(X_Valor_Produto, .Fields("VL_DESCONTO").Value, .Fields("PR_DESCONTO").Value, frm_Orcamentos.txt_FrPagto.Text)

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor Unitário Produto [" & .Fields("CD_MATERIAL").Value & "]."
                                Application.DoEvents()

                                ' The total subtracts the discount value from quantity times unit
                                ' price. For example, a quantity of 3, a unit price of 10 and a
                                ' discount of 2 give 3 * 10 - 2 = 28. Unlike the other branches,
                                ' CD_TABELA_PRECO is not written here.
                                ConexaoBd.CnBanco.Execute($"UPDATE DBO.TBL_ORCAMENTOS_ITENS SET VL_DESCONTO = {Replace(Convert.ToDouble(retornoValoresIndice.ValorDesconto), ",", ".")}, PR_DESCONTO={Replace(Convert.ToDouble(retornoValoresIndice.PercentualDesconto), ",", ".")}, VL_UNITARIO = {Replace(Convert.ToDouble(retornoValoresIndice.ValorVenda), ",", ".")}, VL_TOTAL = ((NR_QUANTIDADE * {Replace(Convert.ToDouble(retornoValoresIndice.ValorVenda), ",", ".")}) - {Replace(Convert.ToDouble(retornoValoresIndice.ValorDesconto), ",", ".")}) WHERE CD_ID = { .Fields("CD_ID").Value}")

                                ' Called for every item in this branch, including those priced
                                ' from the product rather than a table.
                                Procedures.Atualiza_Registro_D4(frm_Orcamentos.lbl_Cod.Text, rst_Itens.Fields("CD_ID").Value, "ORCAMENTO_ITEM", True, 1)
                                .MoveNext()
                            Loop
                        End If
                        .Close()
                        rst_Itens = Nothing
                    End With
                    GravarMD5($"CD_ORCAMENTO = {frm_Orcamentos.lbl_Cod.Text}", "TBL_ORCAMENTOS_ITENS", "")

                Case "frm_Orcamentos_Balcao"
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens do Orçamento."
                    Application.DoEvents()

                    ' This With block only configures the recordset; the rest of this branch
                    ' addresses rst_Itens directly.
                    With rst_Itens
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    ' The promotion dates are read only to build the message shown when an item
                    ' has no price table.
                    strSql = "SELECT CD_ID, CD_MATERIAL, CD_TABELA_PRECO, DT_INICIO_PROMOCAO, DT_FIM_PROMOCAO FROM DBO.TBL_ORCAMENTOS_ITENS WHERE CD_ORCAMENTO = " & frm_Orcamentos_Balcao.lbl_Cod.Text

                    Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, "", 0, rst_Itens, strSql)
                    strSql = String.Empty
                    If rst_Itens.RecordCount > 0 Then
                        Do While rst_Itens.EOF = False

                            If X_Verificar_Existe_Tabela_Preco Then
                                If IsNumeric(rst_Itens.Fields("CD_TABELA_PRECO").Value) Then
                                    Cod_Tabela = rst_Itens.Fields("CD_TABELA_PRECO").Value
                                Else
                                    Cod_Tabela = ""
                                End If
                            End If

                            If IsNumeric(Cod_Tabela) Then
                                X_Valor_Produto = Get_Valores_Tabela_Preco(Cod_Tabela, rst_Itens.Fields("CD_MATERIAL").Value, frm_Orcamentos_Balcao.txt_FrPagto.Text, frm_Orcamentos_Balcao.txt_Carteira.Text)

                                If Not IsNumeric(X_Valor_Produto) Then X_Valor_Produto = "0"
                                ' A positive table price is saved together with the table code. If
                                ' the product is in promotion and the flag is set, the promotional
                                ' value replaces the table price with no prompt. The WHERE clause
                                ' also matches CD_MATERIAL.
                                If CDbl(X_Valor_Produto) > 0 Then
                                    Atualizou = True

                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor Unitário Produto [" & rst_Itens.Fields("CD_MATERIAL").Value & "]."

                                    If ProdutoEstaEmPromocao(rst_Itens.Fields("CD_MATERIAL").Value, frm_Orcamentos_Balcao.txt_FrPagto.Text) Then
                                        If aplicarPromocaoNosValores Then
                                            X_Valor_Produto = ObterValorPromocionalProduto(rst_Itens.Fields("CD_MATERIAL").Value, frm_Orcamentos_Balcao.txt_FrPagto.Text)
                                        End If
                                    End If

                                    Application.DoEvents()
                                    'INCLUSÃO DO CAMPO CD_TABELA_PRECO
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS_ITENS SET CD_TABELA_PRECO = " & Cod_Tabela & ", VL_UNITARIO = " & Replace(CDbl(X_Valor_Produto), ",", ".") & ", VL_TOTAL = NR_QUANTIDADE * " & Replace(CDbl(X_Valor_Produto), ",", ".") & " WHERE CD_ID = " & rst_Itens.Fields("CD_ID").Value & " AND CD_MATERIAL = " & rst_Itens.Fields("CD_MATERIAL").Value)
                                Else
                                    ' A table exists but yields zero, so the price comes from
                                    ' promotion or VL_VENDA, and CD_TABELA_PRECO on the row is
                                    ' left unchanged.
                                    frm_Principal.st_Status.Text = "Aguarde... Buscando Valor de Venda Produto [" & rst_Itens.Fields("CD_MATERIAL").Value & "]."
                                    Application.DoEvents()

                                    If ProdutoEstaEmPromocao(rst_Itens.Fields("CD_MATERIAL").Value, frm_Orcamentos_Balcao.txt_FrPagto.Text) AndAlso aplicarPromocaoNosValores Then
                                        X_Valor_Produto = ObterValorPromocionalProduto(rst_Itens.Fields("CD_MATERIAL").Value, frm_Orcamentos_Balcao.txt_FrPagto.Text)
                                    Else
                                        X_Valor_Produto = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, "", "VL_VENDA", "TBL_MATERIAIS", "CD_MATERIAL = " & rst_Itens.Fields("CD_MATERIAL").Value, "", "")
                                    End If

                                    If Not IsNumeric(X_Valor_Produto) Then X_Valor_Produto = "0"

                                    Atualizou = True

                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor Unitário Produto [" & rst_Itens.Fields("CD_MATERIAL").Value & "]."
                                    Application.DoEvents()

                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS_ITENS SET VL_UNITARIO = " & Replace(CDbl(X_Valor_Produto), ",", ".") & ", VL_TOTAL = NR_QUANTIDADE * " & Replace(CDbl(X_Valor_Produto), ",", ".") & " WHERE CD_ID = " & rst_Itens.Fields("CD_ID").Value & " AND CD_MATERIAL = " & rst_Itens.Fields("CD_MATERIAL").Value)
                                End If
                            Else
                                ' With no usable price table, the user may be asked to choose
                                ' between the promotional and the regular price.
                                frm_Principal.st_Status.Text = "Aguarde... Buscado Valor de Venda Produto [" & rst_Itens.Fields("CD_MATERIAL").Value & "]."
                                Application.DoEvents()

                                ' A null or empty date becomes Nothing, which for Date is its
                                ' minimum value. The message therefore shows that minimum date
                                ' rather than a blank.
                                Dim dataInicioPromocao As Date = If(Not IsDBNull(rst_Itens.Fields("DT_INICIO_PROMOCAO").Value) AndAlso CStr(rst_Itens.Fields("DT_INICIO_PROMOCAO").Value) <> "", CType(rst_Itens.Fields("DT_INICIO_PROMOCAO").Value, Date), Nothing)
                                Dim dataFimPromocao As Date = If(Not IsDBNull(rst_Itens.Fields("DT_FIM_PROMOCAO").Value) AndAlso CStr(rst_Itens.Fields("DT_FIM_PROMOCAO").Value) <> "", CType(rst_Itens.Fields("DT_FIM_PROMOCAO").Value, Date), Nothing)
                                Dim codigoFormaPagamento As String = frm_Orcamentos_Balcao.txt_FrPagto.Text
                                Dim nomeFormaPagamento As String = frm_Orcamentos_Balcao.lbl_Carteira.Text

                                Dim msg As String = $"PRODUTO EM PROMOÇÃO PARA A FORMA DE PAGAMENTO{vbNewLine}{vbNewLine}" &
                                                    $"Período da Promoção:{vbNewLine}Início: {Format(dataInicioPromocao, "dd/MM/yyyy")}   Fim: {Format(dataFimPromocao, "dd/MM/yyyy")}{vbNewLine}{vbNewLine}" &
                                                    $"Forma de Pagamento:{vbNewLine}{codigoFormaPagamento} - {nomeFormaPagamento}"

                                If ProdutoEstaEmPromocao(rst_Itens.Fields("CD_MATERIAL").Value, codigoFormaPagamento) AndAlso aplicarPromocaoNosValores Then
                                    ' The prompt appears only when the product is in promotion and
                                    ' the flag is set. Answering No, which is the default button,
                                    ' takes VL_VENDA from TBL_MATERIAIS instead.
                                    X_Valor_Produto = If(MsgBox(msg & vbNewLine & vbNewLine & "Utilizar Valor em Promoção?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes, ObterValorPromocionalProduto(rst_Itens.Fields("CD_MATERIAL").Value, codigoFormaPagamento), Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, "", "VL_VENDA", "TBL_MATERIAIS", $"CD_MATERIAL = {rst_Itens.Fields("CD_MATERIAL").Value}", "", ""))
                                Else
                                    X_Valor_Produto = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, "", "VL_VENDA", "TBL_MATERIAIS", $"CD_MATERIAL = {rst_Itens.Fields("CD_MATERIAL").Value}", "", "")
                                End If

                                ' A non-numeric result from either lookup is stored as zero, and
                                ' the item still counts as updated.
                                If Not IsNumeric(X_Valor_Produto) Then X_Valor_Produto = "0"

                                Atualizou = True

                                frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor Unitário Produto [" & rst_Itens.Fields("CD_MATERIAL").Value & "]."
                                Application.DoEvents()

                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS_ITENS SET VL_UNITARIO = " & Replace(CDbl(X_Valor_Produto), ",", ".") & ", VL_TOTAL = NR_QUANTIDADE * " & Replace(CDbl(X_Valor_Produto), ",", ".") & " WHERE CD_ID = " & rst_Itens.Fields("CD_ID").Value & " AND CD_MATERIAL = " & rst_Itens.Fields("CD_MATERIAL").Value)
                            End If

                            ' Runs for every item in this branch, after whichever of the three
                            ' updates applied.
                            Procedures.Atualiza_Registro_D4(frm_Orcamentos_Balcao.lbl_Cod.Text, rst_Itens.Fields("CD_ID").Value, "ORCAMENTO_ITEM", True, 1)

                            rst_Itens.MoveNext()
                        Loop
                    End If
                    rst_Itens.Close()
                    rst_Itens = Nothing
                    ' Recomputed once after the loop over all item rows of the quote, so it
                    ' reflects every value written above.
                    GravarMD5($"CD_ORCAMENTO = {frm_Orcamentos_Balcao.lbl_Cod.Text}", "TBL_ORCAMENTOS_ITENS", "")
            End Select

            ' Reached after any branch. With a caller-supplied table and nothing updated, no
            ' message is shown. With per-item tables and nothing updated, the user is told that no
            ' price table was linked.
            If Atualizou Then
                If X_Verificar_Existe_Tabela_Preco = False Then
                    MsgBox("Valores atualizados com sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
                Else
                    MsgBox("Os valores dos produtos foram atualizados com sucesso de acordo com a forma de pagamento / tabela de preços selecionadas!", MsgBoxStyle.Information, My.Application.Info.Title)
                End If
            Else
                If X_Verificar_Existe_Tabela_Preco Then MsgBox("Os valores dos produtos não foram atualizados - Não existe tabela de preço vinculada para os produtos!", MsgBoxStyle.Information, My.Application.Info.Title)
            End If

            Return Atualizou
        Catch ex As Exception
            ' The error goes to Trata_Erros and execution leaves the function without a Return.
            ' The Function therefore yields its default False, even if some items were already
            ' written before the failure.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
        End Try

    End Function

End Module
