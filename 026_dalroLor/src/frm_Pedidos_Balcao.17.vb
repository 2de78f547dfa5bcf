' Resolves prices and stock-operation codes for the counter-order form by querying the database
' through the shared connection CnBanco and the Abrir_RecordSet helper. Busca_Natureza reads the
' product code from txt_Produto and checks four sources in a fixed order: company-specific
' material settings, the material, its subgroup, then the branch. It returns the first numeric
' code, choosing between the CD_CME_DUF and CD_CME_FUF columns through
' Verifica_UF_Filial_Entidade. Atualiza_Valores_Itens_FrPagto runs only when
' X_Atualiza_Vl_Venda_Altera_Forma_Pagamento or X_Atualiza_Vl_Venda_Altera_Carteira is set; it
' reprices every item of the order in lbl_Cod through a chain of price sources and writes each
' result back with an UPDATE. Both methods report progress in the main form's status bar and pass
' exceptions to Trata_Erros.
Imports ADODB
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Materiais

Partial Public Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

#Region "Controle de Atualização Venda Itens"

#End Region

#Region "Buscar Natureza Operação Entradas de Estoque"
    ''' <summary>
    ''' Returns the code as a string, or "" when the product code is not numeric or no source yields
    ''' a numeric value. When an exception reaches the Catch, the function ends without a Return and
    ''' so yields Nothing, so callers see either "" or Nothing for not found.
    ''' </summary>
    Private Function Busca_Natureza() As String

        Try

            Dim _codProduto = txt_Produto.Text

            ' This test gates all four lookups, because the product code is concatenated directly
            ' into each WHERE clause below.
            If IsNumeric(_codProduto) Then

                ' X_Natureza carries the result across the four stages. A stage assigns it only
                ' when the chosen column is numeric, so a null or text value leaves it empty and
                ' hands control to the next source.
                Dim X_Natureza As String = ""
                Dim X_SQL As String = ""
                Dim X_Recordset As New ADODB.Recordset

                With X_Recordset
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClientBatch

                    ' First and most specific source: this material's settings for the current
                    ' company (Codigo_Empresa).
                    X_SQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS_CME_EMPRESA WHERE CD_MATERIAL = " & _codProduto & " AND CD_EMPRESA = " & Codigo_Empresa
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, X_Recordset, X_SQL)
                    X_SQL = String.Empty

                    ' Only the first returned row is read. Verifica_UF_Filial_Entidade returning
                    ' True selects CD_CME_DUF and False selects CD_CME_FUF, and every later stage
                    ' repeats the same choice. CInt raises when txt_Cliente is empty or not
                    ' numeric, which sends control to the Catch and ends the search.
                    If .RecordCount > 0 Then
                        If Verifica_UF_Filial_Entidade(Codigo_Filial, CInt(txt_Cliente.Text)) Then
                            If IsNumeric(.Fields("CD_CME_DUF").Value) Then X_Natureza = CStr(.Fields("CD_CME_DUF").Value)
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) Then X_Natureza = CStr(.Fields("CD_CME_FUF").Value)
                        End If
                    End If
                    .Close()
                    X_Recordset = Nothing
                End With

                ' Returning early means broader sources are never queried once a code is found, so
                ' a company-level setting overrides the material, subgroup and branch defaults.
                If IsNumeric(X_Natureza) Then Return X_Natureza

                Dim X_Recordset_Mat = New ADODB.Recordset

                ' Setting the status text and calling DoEvents lets the status bar repaint before
                ' the blocking query runs.
                frm_Principal.st_Status.Text = "Aguarde... Buscando Natureza Estoque Cadastro Produto."
                Application.DoEvents()

                With X_Recordset_Mat
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClientBatch
                    If .State = 1 Then .Close()

                    ' Second source: the material's own row, independent of the company.
                    X_SQL = "SELECT CD_CME_DUF, CD_CME_FUF FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = " & _codProduto & ""
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, X_Recordset_Mat, X_SQL)
                    X_SQL = String.Empty

                    If .RecordCount > 0 Then
                        If Verifica_UF_Filial_Entidade(Codigo_Filial, CInt(txt_Cliente.Text)) Then
                            If IsNumeric(.Fields("CD_CME_DUF").Value) Then X_Natureza = CStr(.Fields("CD_CME_DUF").Value)
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) Then X_Natureza = CStr(.Fields("CD_CME_FUF").Value)
                        End If
                    End If
                    .Close()
                    X_Recordset_Mat = Nothing
                End With

                If IsNumeric(X_Natureza) Then Return X_Natureza

                frm_Principal.st_Status.Text = "Aguarde... Buscando Natureza Estoque SubGrupo."
                Application.DoEvents()

                Dim X_Recordset_Sub = New ADODB.Recordset

                With X_Recordset_Sub
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClientBatch
                    If .State = 1 Then .Close()

                    ' Third source: the material's subgroup, reached through the CD_SUBGRUPO join.
                    ' A material without a matching subgroup returns no row and falls through to
                    ' the branch.
                    X_SQL = "SELECT dbo.TBL_MATERIAIS.CD_MATERIAL, dbo.TBL_MATERIAIS_SUBGRUPO.CD_CME_DUF, dbo.TBL_MATERIAIS_SUBGRUPO.CD_CME_FUF FROM dbo.TBL_MATERIAIS INNER JOIN dbo.TBL_MATERIAIS_SUBGRUPO ON dbo.TBL_MATERIAIS.CD_SUBGRUPO = dbo.TBL_MATERIAIS_SUBGRUPO.CD_SUBGRUPO WHERE dbo.TBL_MATERIAIS.CD_MATERIAL = " & _codProduto & ""
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, X_Recordset_Sub, X_SQL)
                    X_SQL = String.Empty

                    If .RecordCount > 0 Then
                        If Verifica_UF_Filial_Entidade(Codigo_Filial, CInt(txt_Cliente.Text)) Then
                            If IsNumeric(.Fields("CD_CME_DUF").Value) Then X_Natureza = CStr(.Fields("CD_CME_DUF").Value)
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) Then X_Natureza = CStr(.Fields("CD_CME_FUF").Value)
                        End If
                    End If
                    .Close()
                    X_Recordset_Sub = Nothing
                End With

                If IsNumeric(X_Natureza) Then Return X_Natureza

                frm_Principal.st_Status.Text = "Aguarde... Buscando Natureza Estoque Filial."
                Application.DoEvents()

                Dim X_Recordset_Filial = New ADODB.Recordset

                With X_Recordset_Filial
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClientBatch
                    If .State = 1 Then .Close()

                    ' Last source: the defaults of the branch Codigo_Filial. This query uses no
                    ' product column, so any numeric product reaching this point gets the branch
                    ' value if one is set.
                    X_SQL = "SELECT CD_CME_DUF, CD_CME_FUF FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & ""
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, X_Recordset_Filial, X_SQL)
                    X_SQL = String.Empty

                    If .RecordCount > 0 Then
                        If Verifica_UF_Filial_Entidade(Codigo_Filial, CInt(txt_Cliente.Text)) Then
                            If IsNumeric(.Fields("CD_CME_DUF").Value) Then X_Natureza = CStr(.Fields("CD_CME_DUF").Value)
                        Else
                            If IsNumeric(.Fields("CD_CME_FUF").Value) Then X_Natureza = CStr(.Fields("CD_CME_FUF").Value)
                        End If
                    End If
                    .Close()
                    X_Recordset_Filial = Nothing
                End With

                If IsNumeric(X_Natureza) Then Return X_Natureza

            End If

            ' Reached when the product code is not numeric or when none of the four sources held a
            ' numeric code.
            Return ""

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function
#End Region

#Region "Atualizar Valores Itens"

    ''' <summary>
    ''' Reprices the items of the current order after the payment form or the carteira changes. When
    ''' both flags are set, the payment-form branch wins in every ElseIf below, but the carteira
    ''' code must still be numeric for the method to run.
    ''' </summary>
    Private Sub Atualiza_Valores_Itens_FrPagto()

        ' With both flags false nothing affecting prices has changed, so no query runs.
        If X_Atualiza_Vl_Venda_Altera_Forma_Pagamento = False And X_Atualiza_Vl_Venda_Altera_Carteira = False Then Exit Sub

        ' The order code, payment form and carteira are concatenated into SQL below. These checks
        ' end the method silently when a required one is not numeric.
        If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
        If X_Atualiza_Vl_Venda_Altera_Forma_Pagamento = True Then
            If Not IsNumeric(txt_FrPagto.Text) Then Exit Sub
        End If
        If X_Atualiza_Vl_Venda_Altera_Carteira = True Then
            If Not IsNumeric(txt_Carteira.Text) Then Exit Sub
        End If

        Try

            Dim X_SQL As String = ""
            ' CDate raises on an empty or malformed emission date, which sends control to the
            ' Catch before any item is touched. The same text also drives the promotion date
            ' filter.
            Dim X_DtEmissao As String = txt_DtEmissao.Text
            Dim X_Data_Emissao As Date = CDate(X_DtEmissao)
            Dim x_Dt_Inicio As Date = Convert.ToDateTime("01/" & X_Data_Emissao.ToString("MM/yyyy"))
            Dim x_Dt_Fim As Date = CDate(x_Dt_Inicio.AddMonths(1).AddDays(-1))

            Dim X_Mes = Format(x_Dt_Inicio, "dd/MM/yyyy")
            Dim X_Semana = Format(DatePart(DateInterval.Day, x_Dt_Fim), "00") & "/" & X_Data_Emissao.ToString("MM/yyyy")

            Dim x_Unitario As String = ""
            Dim X_Forma As String = txt_FrPagto.Text
            Dim X_Carteira As String = txt_Carteira.Text
            ' X_Cd_Tabela records whether at least one item was updated, so the confirmation
            ' message appears once after the loop instead of once per item.
            Dim X_Cd_Tabela As Boolean = False
            Dim X_Cd_Tabela_Preco As Long = 0
            Dim X_Recordset As New ADODB.Recordset
            Dim X_Recordset_Tabela As New ADODB.Recordset
            Dim X_Recordset_Pro As New ADODB.Recordset
            Dim X_Msg As String = ""

            With X_Recordset
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClientBatch
            End With

            With X_Recordset_Tabela
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClientBatch
            End With

            With X_Recordset_Pro
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClientBatch
            End With

            With X_Recordset
                If .State = 1 Then .Close()

                ' Order items are read once. Each row's CD_MATERIAL drives the price lookups, and
                ' CD_ID identifies the row to update.
                X_SQL = "SELECT CD_ID, CD_MATERIAL, VL_UNITARIO FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & lbl_Cod.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, X_Recordset, X_SQL)
                X_SQL = String.Empty

                If X_Recordset.RecordCount > 0 Then
                    Do While Not .EOF
                        ' Resetting per item keeps a price found for one item from carrying into
                        ' the next.
                        x_Unitario = ""

                        ' The table recordset is closed and recreated each iteration, giving each
                        ' item a fresh object for the chain of queries that reuse it.
                        Fechar_Recordset(X_Recordset_Tabela)
                        X_Recordset_Tabela = New ADODB.Recordset
                        With X_Recordset_Tabela
                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClientBatch
                        End With

                        Dim _material As Mivorio.Empresarial.Entities.Materiais.Material = _materialRepositorio.BuscarMaterial(CLng(X_Recordset.Fields("CD_MATERIAL").Value))

                        ' The starting price comes from the material repository: ValorVendaDois
                        ' when Funcoes.Get_Valor_Venda_Carteira(4) returns 2, ValorVenda
                        ' otherwise. Each later source overwrites x_Unitario only with a positive
                        ' value. The resulting precedence is promotion, then branch table, then
                        ' client table, then this base price.
                        x_Unitario = If(Funcoes.Get_Valor_Venda_Carteira(4) = 2, _material.ValorVendaDois, _material.ValorVenda)

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Preço Entidade."
                        Application.DoEvents()

                        With X_Recordset_Tabela
                            If .State = 1 Then .Close()
                        End With

                        ' Val yields 0 for non-numeric text, so an empty client box queries entity
                        ' 0 instead of raising.
                        X_SQL = "SELECT CD_TABELA_PRECO FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & Val(txt_Cliente.Text)
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, X_Recordset_Tabela, X_SQL)
                        X_SQL = String.Empty

                        With X_Recordset_Tabela
                            If .RecordCount > 0 Then
                                ' Only a client with a numeric price-table code gets the
                                ' client-table lookup. Otherwise the base price stands until the
                                ' branch table.
                                If IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then
                                    X_Cd_Tabela_Preco = .Fields("CD_TABELA_PRECO").Value

                                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Forma Pagamento."
                                    Application.DoEvents()

                                    With X_Recordset_Tabela
                                        If .State = 1 Then .Close()
                                    End With

                                    ' The payment-form flag takes priority. With both flags on,
                                    ' the client table is filtered by CD_FORMA_PAGAMENTO, and
                                    ' CD_CARTEIRA is not used.
                                    If X_Atualiza_Vl_Venda_Altera_Forma_Pagamento = True Then
                                        X_SQL = "SELECT VL_UNITARIO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = " & X_Cd_Tabela_Preco & " AND CD_MATERIAL = " & X_Recordset.Fields("CD_MATERIAL").Value & " AND CD_FORMA_PAGAMENTO = " & X_Forma
                                    ElseIf X_Atualiza_Vl_Venda_Altera_Carteira = True Then
                                        X_SQL = "SELECT VL_UNITARIO, PR_DESCONTO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = " & X_Cd_Tabela_Preco & " AND CD_MATERIAL = " & X_Recordset.Fields("CD_MATERIAL").Value & " AND CD_CARTEIRA = " & X_Carteira
                                    End If
                                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, X_Recordset_Tabela, X_SQL)
                                    X_SQL = String.Empty

                                    With X_Recordset_Tabela
                                        If .RecordCount > 0 Then
                                            ' A zero or negative table price is ignored and the
                                            ' previous price stays.
                                            If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then x_Unitario = CStr(.Fields("VL_UNITARIO").Value)
                                        End If
                                    End With
                                End If
                            End If
                        End With

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Preço Filial."
                        Application.DoEvents()

                        With X_Recordset_Tabela
                            If .State = 1 Then .Close()
                        End With

                        ' The branch price table is filtered the same way and runs whether or not
                        ' the client had a table. A positive price here replaces the client-table
                        ' price.
                        If X_Atualiza_Vl_Venda_Altera_Forma_Pagamento = True Then
                            X_SQL = "SELECT VL_UNITARIO FROM DBO.SEL_TABELA_PRECOS_FILIAL WHERE (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_MATERIAL = " & X_Recordset.Fields("CD_MATERIAL").Value & ") AND (CD_FORMA_PAGAMENTO = " & X_Forma & ")"
                        ElseIf X_Atualiza_Vl_Venda_Altera_Carteira = True Then
                            X_SQL = "SELECT VL_UNITARIO FROM DBO.SEL_TABELA_PRECOS_FILIAL WHERE (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_MATERIAL = " & X_Recordset.Fields("CD_MATERIAL").Value & ") AND (CD_CARTEIRA = " & X_Carteira & ")"
                        End If
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, X_Recordset_Tabela, X_SQL)
                        X_SQL = String.Empty

                        With X_Recordset_Tabela
                            If .RecordCount > 0 Then
                                If CDbl(.Fields("VL_UNITARIO").Value) > 0 Then x_Unitario = CStr(.Fields("VL_UNITARIO").Value)
                            End If
                        End With

                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo do Produto."
                        Application.DoEvents()

                        ' The subgroup code is fetched as text and placed directly into the
                        ' promotion query.
                        Dim X_Sub_Grupo As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, "", "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & X_Recordset.Fields("CD_MATERIAL").Value, "", "")
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Promoção Produto - Subgrupo."
                        Application.DoEvents()

                        With X_Recordset_Tabela
                            If .State = 1 Then .Close()
                        End With

                        ' The query finds subgroup promotions active on the emission date. The
                        ' date is formatted as two-digit year, month and day and compared as text
                        ' against DT_INICIO and DT_FIM, so both ends of the period are inclusive.
                        X_SQL = "SELECT CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_SUBGRUPO, DS_SUBGRUPO, DT_INICIO, DT_FIM, VL_PROMOCIONAL FROM DBO.SEL_MATERIAIS_PROMOCAO WHERE (CD_SUBGRUPO = " & X_Sub_Grupo & ") AND (DT_INICIO <= '" & Format(CDate(X_DtEmissao), "yyMMdd") & "' AND DT_FIM >= '" & Format(CDate(X_DtEmissao), "yyMMdd") & "')"
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, X_Recordset_Tabela, X_SQL)
                        X_SQL = String.Empty

                        With X_Recordset_Tabela
                            If .RecordCount > 0 Then
                                ' With the payment-form flag, Filter keeps only rows for that
                                ' payment form, and RecordCount then counts just those rows. With
                                ' only the carteira flag no filter applies, and the first
                                ' promotion row is used whatever its payment form. When subgroup
                                ' promotions exist but none survive the filter, the product-level
                                ' query in the Else branch does not run.
                                If X_Atualiza_Vl_Venda_Altera_Forma_Pagamento = True Then .Filter = "CD_FORMA_PAGAMENTO = " & X_Forma
                                If .RecordCount > 0 Then
                                    If CDbl(.Fields("VL_PROMOCIONAL").Value) > 0 Then x_Unitario = CStr(.Fields("VL_PROMOCIONAL").Value)
                                End If
                            Else
                                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Promoção Produto."
                                Application.DoEvents()

                                With X_Recordset_Tabela
                                    If .State = 1 Then .Close()
                                End With

                                ' The product-level promotion is consulted only when the subgroup
                                ' has no promotion in the period.
                                X_SQL = "SELECT CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, CD_SUBGRUPO, DS_SUBGRUPO, DT_INICIO, DT_FIM, VL_PROMOCIONAL FROM DBO.SEL_MATERIAIS_PROMOCAO WHERE (CD_MATERIAL = " & X_Recordset.Fields("CD_MATERIAL").Value & ") AND (DT_INICIO <= '" & Format(CDate(X_DtEmissao), "yyMMdd") & "' AND DT_FIM >= '" & Format(CDate(X_DtEmissao), "yyMMdd") & "')"
                                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, X_Recordset_Tabela, X_SQL)
                                X_SQL = String.Empty

                                With X_Recordset_Tabela
                                    If .RecordCount > 0 Then
                                        ' The same filtering rule as the subgroup case applies,
                                        ' and only the first remaining row is read.
                                        If X_Atualiza_Vl_Venda_Altera_Forma_Pagamento = True Then .Filter = "CD_FORMA_PAGAMENTO = " & X_Forma
                                        If .RecordCount > 0 Then
                                            If CDbl(.Fields("VL_PROMOCIONAL").Value) > 0 Then x_Unitario = CStr(.Fields("VL_PROMOCIONAL").Value)
                                        End If
                                    End If
                                End With
                            End If
                        End With

                        With X_Recordset_Pro
                            If .State = 1 Then .Close()
                        End With

                        ' The sales index always comes from the payment form in txt_FrPagto, even
                        ' when only the carteira changed.
                        X_SQL = "SELECT PR_INDICE_VENDA FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & Val(txt_FrPagto.Text)
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, X_Recordset_Pro, X_SQL)
                        X_SQL = String.Empty

                        With X_Recordset_Pro
                            If .RecordCount > 0 Then
                                ' A nonzero PR_INDICE_VENDA is applied as a percentage on top of
                                ' the chosen price. For example, 100.00 with an index of 5 becomes
                                ' 105.00, and with -10 it becomes 90.00. When no price was found,
                                ' the item's stored VL_UNITARIO is the base, and the Double result
                                ' is stored back into the string.
                                If CDbl(.Fields("PR_INDICE_VENDA").Value) <> 0 Then
                                    If x_Unitario = "" Then x_Unitario = CStr(X_Recordset.Fields("VL_UNITARIO").Value)
                                    x_Unitario = CDbl(x_Unitario) + ((CDbl(x_Unitario) * CDbl(X_Recordset_Pro.Fields("PR_INDICE_VENDA").Value)) / 100)
                                End If
                            End If
                        End With

                        If x_Unitario <> "" Then
                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Atualizando Valor Unitário."
                            Application.DoEvents()
                            X_Cd_Tabela = True
                            ' The UPDATE writes the new unit price, sets VL_TOTAL to quantity
                            ' times price, and zeroes every discount column, so any manual or
                            ' automatic discount on the item is discarded. Replace turns a comma
                            ' decimal separator into the dot SQL expects, so 12,5 becomes 12.5.
                            CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS SET VL_UNITARIO = " & Replace(CDbl(x_Unitario), ",", ".") & ", VL_TOTAL = NR_QUANTIDADE * " & Replace(CDbl(x_Unitario), ",", ".") & ", PR_DESCONTO = 0, VL_DESCONTO = 0, VL_DESCONTO_ITEM = 0, VL_DESCONTO_AUTOMATICO = 0, PR_DESCONTO_AUTOMATICO = 0 WHERE CD_PEDIDO = " & lbl_Cod.Text & " AND CD_ID = " & X_Recordset.Fields("CD_ID").Value)
                        End If
                        ' This MoveNext belongs to the outer With on X_Recordset and advances the
                        ' item loop, since the inner With blocks have already ended.
                        .MoveNext()
                    Loop
                    If X_Cd_Tabela = True Then
                        MsgBox("Os Valores de Venda Foram Atualizados de Acordo com as Configurações Venda!" & vbNewLine & "[Tabela de Preço/Promoção].", MsgBoxStyle.Information, My.Application.Info.Title)
                    End If
                    Fechar_Recordset(X_Recordset_Tabela)
                    X_Recordset_Pro.Close()
                    X_Recordset_Pro = Nothing
                End If
                .Close()
                X_Recordset = Nothing
            End With
        Catch ex As Exception
            ' An exception on any item ends the loop. UPDATEs already executed for earlier items
            ' are not undone here.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
