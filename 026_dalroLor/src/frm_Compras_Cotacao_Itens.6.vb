' Item-level logic of the purchase quotation form. It turns the item editor's text boxes into
' numbers, formats them, and works out the line totals, PIS, COFINS and ICMS substitution. It also
' loads the per-branch decimal places that this formatting depends on, looks up the latest
' currency quote, and fills the items and last-purchases grids. Numero_Casas_Decimais_Quantidade
' and Numero_Casas_Decimais_Vl_Unitario are set by Carrega_Configuracoes_Filial and read by
' Formata_Campos, so the configuration should be loaded first. Vl_Ultima_Cotacao is set by
' Get_Cotacao_Moeda. Filters come from frm_Compras_Cotacao, and every method sends its exceptions
' to Trata_Erros.
Partial Public Class frm_Compras_Cotacao_Itens
    Inherits Form

    ''' <summary>
    ''' Normalizes every numeric field, formats quantity and unit price with the branch precision,
    ''' and then recalculates totals, PIS, COFINS and ICMS substitution from the formatted text, so
    ''' the order of steps matters.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            st_Status.Text = "Aguarde... Formatando Campos."
            ' Lets the status bar repaint before the work starts.
            Application.DoEvents()

            ' Any text that is not numeric becomes zero, so the CDbl calls further down do not
            ' throw on empty or typed text.
            If Not IsNumeric(ed_VlPIS_Frete.Text) Then
                ed_VlPIS_Frete.Text = 0
            End If

            If Not IsNumeric(ed_VlCofins_Frete.Text) Then
                ed_VlCofins_Frete.Text = 0
            End If

            If Not IsNumeric(ed_VlICMS_Frete.Text) Then
                ed_VlICMS_Frete.Text = 0
            End If

            If Not IsNumeric(txt_VlUnitario_Moeda.Text) Then
                txt_VlUnitario_Moeda.Text = 0
            End If

            If Not IsNumeric(ed_VlTotal_Moeda.Text) Then
                ed_VlTotal_Moeda.Text = 0
            End If

            If Not IsNumeric(txt_VlUnitario.Text) Then
                txt_VlUnitario.Text = 0
            End If

            If Not IsNumeric(ed_VlTotal.Text) Then
                ed_VlTotal.Text = 0
            End If

            ' Quantity falls back to 1 instead of 0, unlike the other fields.
            If Not IsNumeric(txt_NrQuantidade.Text) Then
                txt_NrQuantidade.Text = 1
            End If

            If Not IsNumeric(ed_TotalQuantidade.Text) Then
                ed_TotalQuantidade.Text = 0
            End If

            If Not IsNumeric(ed_TotalVl_Produtos.Text) Then
                ed_TotalVl_Produtos.Text = 0
            End If

            If Not IsNumeric(txt_AliquotaICMS.Text) Then
                txt_AliquotaICMS.Text = 0
            End If

            If Not IsNumeric(txt_AliquotaICMS_ST.Text) Then
                txt_AliquotaICMS_ST.Text = 0
            End If

            If Not IsNumeric(txt_AliquotaIPI.Text) Then
                txt_AliquotaIPI.Text = 0
            End If

            If Not IsNumeric(txt_PrReducao.Text) Then
                txt_PrReducao.Text = 0
            End If

            If Not IsNumeric(txt_VlSubstTributaria.Text) Then
                txt_VlSubstTributaria.Text = 0
            End If

            If Not IsNumeric(txt_VlPis.Text) Then
                txt_VlPis.Text = 0
            End If

            If Not IsNumeric(txt_VlCofins.Text) Then
                txt_VlCofins.Text = 0
            End If

            If Not IsNumeric(txt_PrPis.Text) Then
                txt_PrPis.Text = 0
            End If

            If Not IsNumeric(txt_PrCofins.Text) Then
                txt_PrCofins.Text = 0
            End If

            If Not IsNumeric(txt_PrMargem_ST.Text) Then
                txt_PrMargem_ST.Text = 0
            End If

            If Not IsNumeric(ed_VlCusto.Text) Then
                ed_VlCusto.Text = 0
            End If

            If Not IsNumeric(ed_TotalVl_ICMS.Text) Then
                ed_TotalVl_ICMS.Text = 0
            End If

            If Not IsNumeric(ed_TotalVl_ICMSSubst.Text) Then
                ed_TotalVl_ICMSSubst.Text = 0
            End If

            If Not IsNumeric(ed_TotalVl_IPI.Text) Then
                ed_TotalVl_IPI.Text = 0
            End If

            If Not IsNumeric(ed_TotalVlBase_ICMS.Text) Then
                ed_TotalVlBase_ICMS.Text = 0
            End If

            ' The branch setting picks the number of decimals. For example, with 3 the value
            ' 1234.5 becomes "1,234.500". A setting outside 0 to 7 leaves the quantity text as
            ' typed.
            Select Case Numero_Casas_Decimais_Quantidade
                Case 0
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#0")
                Case 1
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#0.0")
                Case 2
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,##0.00")
                Case 3
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,###0.000")
                Case 4
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,####0.0000")
                Case 5
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#####0.00000")
                Case 6
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,######0.000000")
                Case 7
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#######0.0000000")
            End Select

            ' Whole-unit items override the branch precision, so 2.6 is shown as "3".
            If X_Unidade_Inteira Then

                txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#0")

                If Me.ActiveControl.Name = txt_NrQuantidade.Name Then
                    ' When the quantity box has focus, Shift+End selects from the caret to the
                    ' end, so the next keystroke replaces the reformatted text.
                    SendKeys.Send("+{END}")
                End If

            End If

            ' The same precision is applied to both the local and foreign-currency unit prices, so
            ' the two stay comparable.
            Select Case Numero_Casas_Decimais_Vl_Unitario
                Case 0
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#0")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#0")

                Case 1
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#0.0")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,#0.0")

                Case 2
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,##0.00")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,##0.00")

                Case 3
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,###0.000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,###0.000")

                Case 4
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,####0.0000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,####0.0000")

                Case 5
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#####0.00000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,#####0.00000")

                Case 6
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,######0.000000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,######0.000000")

                Case 7
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#######0.0000000")
                    txt_VlUnitario_Moeda.Text = Format(CDbl(txt_VlUnitario_Moeda.Text), "#,#######0.0000000")


            End Select

            ' Standard means two decimals with group separators. Reduction uses three decimals and
            ' cost uses four, matching the precision those fields need.
            ed_VlPIS_Frete.Text = Format(ed_VlPIS_Frete.Text, "Standard")
            ed_VlCofins_Frete.Text = Format(ed_VlCofins_Frete.Text, "Standard")
            ed_VlICMS_Frete.Text = Format(ed_VlICMS_Frete.Text, "Standard")
            txt_PrMargem_ST.Text = Format(txt_PrMargem_ST.Text, "Standard")
            txt_AliquotaICMS.Text = Format(txt_AliquotaICMS.Text, "Standard")
            txt_AliquotaICMS_ST.Text = Format(txt_AliquotaICMS_ST.Text, "Standard")
            txt_AliquotaIPI.Text = Format(txt_AliquotaIPI.Text, "Standard")
            txt_VlSubstTributaria.Text = Format(txt_VlSubstTributaria.Text, "Standard")
            txt_PrReducao.Text = Format(CDbl(txt_PrReducao.Text), "#,###0.000")
            ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")
            ed_TotalVl_Produtos.Text = Format(ed_TotalVl_Produtos.Text, "Standard")
            ed_VlCusto.Text = Format(CDbl(ed_VlCusto.Text), "#,####0.0000")
            ed_TotalVl_ICMS.Text = Format(ed_TotalVl_ICMS.Text, "Standard")
            ed_TotalVl_ICMSSubst.Text = Format(ed_TotalVl_ICMSSubst.Text, "Standard")
            ed_TotalVl_IPI.Text = Format(ed_TotalVl_IPI.Text, "Standard")
            ed_TotalVlBase_ICMS.Text = Format(ed_TotalVlBase_ICMS.Text, "Standard")
            ' The line total is quantity times unit price, taken from the already formatted text.
            ' For example, 3 × 12.50 = 37.5, shown as "37.50".
            ed_VlTotal.Text = CDbl(txt_NrQuantidade.Text) * CDbl(txt_VlUnitario.Text)
            ed_VlTotal.Text = Format(ed_VlTotal.Text, "Standard")
            ' The foreign-currency total uses the same quantity with the foreign unit price.
            ed_VlTotal_Moeda.Text = CDbl(txt_NrQuantidade.Text) * CDbl(txt_VlUnitario_Moeda.Text)
            ed_VlTotal_Moeda.Text = Format(ed_VlTotal_Moeda.Text, "Standard")
            ' PIS and COFINS are percentages of the rounded line total. For example, 37.50 × 1.65
            ' / 100 = 0.61875, which displays as "0.62".
            txt_VlPis.Text = (CDbl(ed_VlTotal.Text) * CDbl(txt_PrPis.Text) / 100)
            txt_VlCofins.Text = (CDbl(ed_VlTotal.Text) * CDbl(txt_PrCofins.Text) / 100)
            txt_VlPis.Text = Format(txt_VlPis.Text, "Standard")
            txt_VlCofins.Text = Format(txt_VlCofins.Text, "Standard")

            ' Substitution is only recalculated when an ST rate exists. Otherwise the existing ST
            ' value is kept and only reformatted below.
            If CDbl(txt_AliquotaICMS_ST.Text) > 0 Then

                ' Both stay "0" when there is no normal ICMS rate, which makes the ST base, and so
                ' the ST value, zero.
                Dim Vl_ICMS As String = "0"
                Dim VL_Base_ICMS As String = "0"

                If CDbl(txt_AliquotaICMS.Text) > 0 Then

                    VL_Base_ICMS = CDbl(ed_VlTotal.Text)

                    ' The reduction percentage shrinks the base. For example, 1000 with a 10%
                    ' reduction gives 900.
                    If CDbl(txt_PrReducao.Text) > 0 Then

                        VL_Base_ICMS = CDbl(VL_Base_ICMS) - ((CDbl(txt_PrReducao.Text) / 100) * CDbl(VL_Base_ICMS))

                    End If

                    Vl_ICMS = ((CDbl(VL_Base_ICMS) * CDbl(txt_AliquotaICMS.Text)) / 100)

                End If

                ' The base is raised by the ST margin, then the ST rate is applied. Example: base
                ' 1000, margin 40%, ST 18%, ICMS 12% gives 1400, then 252, then minus 120 of
                ' normal ICMS, so 132.
                txt_VlSubstTributaria.Text = CDbl(VL_Base_ICMS) + (CDbl(VL_Base_ICMS) * CDbl(txt_PrMargem_ST.Text) / 100)
                txt_VlSubstTributaria.Text = CDbl(txt_VlSubstTributaria.Text) * (CDbl(txt_AliquotaICMS_ST.Text)) / 100

                'Diminui o ICMS Normal
                txt_VlSubstTributaria.Text = CDbl(txt_VlSubstTributaria.Text) - (Vl_ICMS)

            End If

            txt_VlSubstTributaria.Text = Format(txt_VlSubstTributaria.Text, "Standard")

            st_Status.Text = "Pronto."

        Catch Ex As Exception

            ' The message carries the method name. Because "Pronto." is skipped on error, the
            ' status bar keeps its waiting text.
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Reads the branch's decimal places for quantities and unit prices and applies them to the
    ''' item grid's columns.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()

        Try

            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim RsDados As New ADODB.Recordset
            With RsDados

                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount reliable for the check below.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

            End With

            ' The branch comes from the main quotation form through Val, so a non-numeric branch
            ' filters on 0.
            Dim Str_Sql As String = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES_ENTRADA, NR_CASAS_DECIMAIS_VALOR_UNITARIO_ENTRADA FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Val(frm_Compras_Cotacao.txt_Filial.Text) & " AND CD_EMPRESA = " & Codigo_Empresa

            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RsDados, Str_Sql)

            Str_Sql = String.Empty

            ' With no matching row both settings default to 2. With a row whose value is not
            ' numeric, the previous setting is kept.
            If RsDados.RecordCount > 0 Then

                If IsNumeric(RsDados("NR_CASAS_DECIMAIS_QUANTIDADES_ENTRADA").Value) Then
                    Numero_Casas_Decimais_Quantidade = RsDados("NR_CASAS_DECIMAIS_QUANTIDADES_ENTRADA").Value
                End If

                If IsNumeric(RsDados("NR_CASAS_DECIMAIS_VALOR_UNITARIO_ENTRADA").Value) Then
                    Numero_Casas_Decimais_Vl_Unitario = RsDados("NR_CASAS_DECIMAIS_VALOR_UNITARIO_ENTRADA").Value
                End If

            Else

                Numero_Casas_Decimais_Quantidade = 2
                Numero_Casas_Decimais_Vl_Unitario = 2

            End If

            ' Produces formats such as "n3". With 0 decimals the column keeps whatever format it
            ' already had.
            If Numero_Casas_Decimais_Quantidade > 0 Then

                dgv_Detalhamento.Columns("NR_QUANTIDADE").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade

            End If

            If Numero_Casas_Decimais_Vl_Unitario > 0 Then

                dgv_Detalhamento.Columns("VL_UNITARIO").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario

            End If

            ' The recordset is closed and released once both values are read.
            RsDados.Close()
            RsDados = Nothing

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub


    ''' <summary>
    ''' Decides whether foreign-currency columns are shown and stores the latest positive quote for
    ''' the selected currency.
    ''' </summary>
    Private Sub Get_Cotacao_Moeda()

        Try

            ' With no numeric currency code, the currency columns are hidden and the quote is set
            ' to 1. Exiting here leaves the status bar unchanged.
            If Not IsNumeric(frm_Compras_Cotacao.txt_Moeda.Text) Then
                dgv_Detalhamento.Columns("VL_UNITARIO_MOEDA").Visible = False
                dgv_Detalhamento.Columns("VL_TOTAL_MOEDA").Visible = False
                Vl_Ultima_Cotacao = 1
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Buscando Cotação da Moeda."
            Application.DoEvents()

            ' The query first checks that a positive quote exists, then takes the newest one by
            ' date through TOP 1 with a descending date order.
            If Busca_Count("TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & frm_Compras_Cotacao.txt_Moeda.Text & " ") > 0 Then
                dgv_Detalhamento.Columns(5).Visible = True
                dgv_Detalhamento.Columns(7).Visible = True
                Vl_Ultima_Cotacao = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "VL_COTACAO", "TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & frm_Compras_Cotacao.txt_Moeda.Text, "TOP 1 VL_COTACAO", " ORDER BY DT_COTACAO DESC ")
            Else
                ' When the currency has no positive quote, the columns are hidden and the quote is
                ' set to 1.
                dgv_Detalhamento.Columns(5).Visible = False
                dgv_Detalhamento.Columns(7).Visible = False
                Vl_Ultima_Cotacao = 1
            End If

            st_Status.Text = "Pronto."

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Reloads the items of the current quotation into the grid and restores the previous selection
    ''' and scroll position.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try

            Dim G_Dados As New DataSet
            Dim B_Source As New BindingSource
            Dim Qr_Dados As String

            ' The quotation number goes through Val, so a blank number queries quotation 0. Items
            ' are sorted by CD_ITEM.
            Qr_Dados = "SELECT * FROM DBO.SEL_COMPRAS_COTACAO_ITENS WHERE (CD_COTACAO = " & Val(ed_Cotacao.Text) & ") ORDER BY CD_ITEM"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            ' Paired with Loading_Fim below, around the data load.
            Loading_Inicia(False)
            Call Set_Data_Pesquisa(Qr_Dados, G_Dados, "SEL_COMPRAS_COTACAO_ITENS", 0)
            ' Binding through a BindingSource replaces the grid's previous data each time this
            ' runs.
            B_Source.DataSource = G_Dados
            B_Source.DataMember = G_Dados.Tables("SEL_COMPRAS_COTACAO_ITENS").TableName
            dgv_Detalhamento.DataSource = B_Source

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            ElseIf dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.ClearSelection()
                ' Linha_Atual and iTopRow hold the selected row and the first visible row from
                ' before the reload. A negative Linha_Atual leaves the grid with nothing selected.
                If Linha_Atual >= 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                    dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
                    dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
                End If
            End If
            Loading_Fim(False)
            st_Status.Text = "Pronto."

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Fills the last-purchases grid for one material, newest purchase first, and shows that
    ''' material's description in the heading.
    ''' </summary>
    Private Sub Carrega_Grid_Ultima_Compra(Cod_Produto As String)

        Try

            ' A code that is not numeric returns without querying, so the grid keeps its earlier
            ' contents.
            If Not IsNumeric(Cod_Produto) Then
                Exit Sub
            End If

            Dim G_Dados As New DataSet
            Dim B_Source As New BindingSource
            Dim Qr_Dados As String

            Qr_Dados = "SELECT * FROM DBO.SEL_COMPRAS_COTACAO_ULTIMAS_COMPRAS WHERE (CD_MATERIAL = " & Cod_Produto & ") ORDER BY DT_EMISSAO DESC"
            st_Status.Text = "Aguarde... Pesquisando Última Compra."
            Application.DoEvents()
            ' The view name is also used as the DataSet table name that the binding reads below.
            Call Set_Data_Pesquisa(Qr_Dados, G_Dados, "SEL_COMPRAS_COTACAO_ULTIMAS_COMPRAS", 0)
            B_Source.DataSource = G_Dados
            B_Source.DataMember = G_Dados.Tables("SEL_COMPRAS_COTACAO_ULTIMAS_COMPRAS").TableName
            dgv_UltimaCompra.DataSource = B_Source

            If dgv_UltimaCompra.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Row 0 is the most recent purchase because of the descending date order. The
                ' heading takes its DS_MATERIAL_ULTIMA_COMPRA value.
                dgv_UltimaCompra.Rows(0).Selected = True
                lab_Dados_Ultima_Compra.Text = "ÚLTIMAS COMPRAS [ " & dgv_UltimaCompra.CurrentRow.Cells("DS_MATERIAL_ULTIMA_COMPRA").Value & " ]"
            End If
            st_Status.Text = "Pronto."

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
