' Loads, totals, formats and renumbers the items of one service order, keyed by the number typed
' in ed_Ordem. Carrega_Totais_Itens re-runs a count/sum query on the form-level
' TbOrdem_Servico_Total recordset and shows the totals. It then reloads the item grid through
' Carrega_Grid_Itens and normalizes the entry fields through Formata_Campos, in that order.
' Atualiza_Item and Atualiza_Item_Agenda rewrite CD_ITEM as 1, 2, 3… for the order's item rows and
' agenda rows. Every method catches its exceptions and passes the message and the method name to
' Trata_Erros instead of rethrowing.
Imports ADODB
Partial Public Class frm_Ordem_Servico_Produtos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the item count and the product total for the current order, then refreshes the grid
    ''' and the formatted fields.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        Dim Rst As ADODB.Recordset
        Dim Complemento_SQL As String

        Try
            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Application.DoEvents()


            ' The query is attached only while the recordset has no Source. Later calls just
            ' Requery the SQL built the first time, including the order number captured then.
            If TbOrdem_Servico_Total.Source = "" Then
                Rst = TbOrdem_Servico_Total
                ' Rst is only another reference to TbOrdem_Servico_Total. A State of 1 means open,
                ' and the recordset must be closed before it is opened with a new query.
                If Rst.State = 1 Then Rst.Close()
                ' SUM returns NULL when the order has no items, so ISNULL turns both totals into
                ' 0. Val reads the leading number of the text, so "12A" gives 12 and an empty box
                ' gives 0.
                Complemento_SQL = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE, ISNULL(SUM(VL_TOTAL),0) AS VL_PRODUTOS " & " FROM DBO.TBL_ORDEM_SERVICO_ITENS WHERE (CD_ORDEM = " & Val(ed_Ordem.Text) & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbOrdem_Servico_Total, Complemento_SQL)
                Complemento_SQL = String.Empty
                Rst = Nothing
            End If

            With TbOrdem_Servico_Total
                ' Requery re-executes the stored SQL, so items added or removed since the last
                ' call are counted.
                .Requery()
                ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                ed_TotalVl_Produtos.Text = .Fields("VL_PRODUTOS").Value
            End With

            Carrega_Grid_Itens()

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Replaces non-numeric text in the numeric boxes with defaults, applies the configured number
    ''' of decimals, and recomputes both item totals from quantity × unit price.
    ''' </summary>
    Private Sub Formata_Campos()
        Dim Formatacao As String = String.Empty
        Dim TpQuantidade As String = String.Empty

        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            'Valores
            If IsNumeric(txt_VlUnitario.Text) = False Then
                txt_VlUnitario.Text = 0
            End If
            If IsNumeric(ed_VlTotal.Text) = False Then
                ed_VlTotal.Text = 0
            End If
            'Quantidades
            If IsNumeric(txt_NrQuantidade.Text) = False Then
                txt_NrQuantidade.Text = 1
            End If
            If IsNumeric(txt_VlDesconto.Text) = False Then
                txt_VlDesconto.Text = 0
            End If
            If IsNumeric(txt_PrDesconto.Text) = False Then
                txt_PrDesconto.Text = 0
            End If
            If IsNumeric(txt_PrComissao.Text) = False Then
                txt_PrComissao.Text = 0
            End If
            If IsNumeric(ed_TotalQuantidade.Text) = False Then
                ed_TotalQuantidade.Text = 0
            End If
            If IsNumeric(ed_TotalVl_Produtos.Text) = False Then
                ed_TotalVl_Produtos.Text = 0
            End If
            ' Pr_Maximo_Desconto_Usuario is a member, not a text box, but it gets the same zero
            ' default.
            If IsNumeric(Pr_Maximo_Desconto_Usuario) = False Then
                Pr_Maximo_Desconto_Usuario = 0
            End If

            If IsNumeric(txt_Vl_Unitario_Moeda.Text) = False Then
                txt_Vl_Unitario_Moeda.Text = 0
            End If

            If IsNumeric(ed_Vl_Total_Item_Moeda.Text) = False Then
                ed_Vl_Total_Item_Moeda.Text = 0
            End If

            If IsNumeric(txt_Vl_Unitario_Moeda.Text) = False Then
                txt_Vl_Unitario_Moeda.Text = 0
            End If

            If IsNumeric(ed_Vl_Total_Item_Moeda.Text) = False Then
                ed_Vl_Total_Item_Moeda.Text = 0
            End If

            'Formato da Quantidade
            Select Case Numero_Casas_Decimais_Quantidade
                ' Numero_Casas_Decimais_Quantidade selects 0 to 7 decimals. Any other value leaves
                ' the quantity text as typed. Example: with 3 decimals, 2.5 becomes "2.500", using
                ' the current culture's separators.
                Case 0
                    TpQuantidade = "#0"
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), TpQuantidade)
                Case 1
                    TpQuantidade = "#,#0.0"
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), TpQuantidade)
                Case 2
                    TpQuantidade = "#,##0.00"
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), TpQuantidade)
                Case 3
                    TpQuantidade = "#,###0.000"
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), TpQuantidade)
                Case 4
                    TpQuantidade = "#,####0.0000"
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), TpQuantidade)
                Case 5
                    TpQuantidade = "#,#####0.00000"
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), TpQuantidade)
                Case 6
                    TpQuantidade = "#,######0.000000"
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), TpQuantidade)
                Case 7
                    TpQuantidade = "#,#######0.0000000"
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), TpQuantidade)
            End Select

            ' Integer units override the decimal setting. The "#0" pattern rounds, so 2.6 shows as
            ' "3".
            If X_Unidade_Inteira = True Then
                TpQuantidade = "#0"
                txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), TpQuantidade)
                ' Rewriting Text moves the caret, so Shift+End is sent to re-select from the caret
                ' to the end when the quantity box has focus.
                If Me.ActiveControl.Name = txt_NrQuantidade.Name Then
                    SendKeys.Send("+{END}")
                End If
            End If

            'Formato dos Valores

            Select Case Numero_Casas_Decimais_Vl_Unitario
                ' Both the unit price and the foreign-currency unit price use the decimals from
                ' Numero_Casas_Decimais_Vl_Unitario. Formatacao keeps the chosen pattern for the
                ' currency price further down. If the setting is outside 0 to 7, Formatacao stays
                ' empty.
                Case 0
                    Formatacao = "#0"
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#0")
                    txt_Vl_Unitario_Moeda.Text = Format(CDbl(txt_Vl_Unitario_Moeda.Text), "#0")
                Case 1
                    Formatacao = "#,#0.0"
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#0.0")
                    txt_Vl_Unitario_Moeda.Text = Format(CDbl(txt_Vl_Unitario_Moeda.Text), "#,#0.0")
                Case 2
                    Formatacao = "#,##0.00"
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,##0.00")
                    txt_Vl_Unitario_Moeda.Text = Format(CDbl(txt_Vl_Unitario_Moeda.Text), "#,##0.00")
                Case 3
                    Formatacao = "#,###0.000"
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,###0.000")
                    txt_Vl_Unitario_Moeda.Text = Format(CDbl(txt_Vl_Unitario_Moeda.Text), "#,###0.000")
                Case 4
                    Formatacao = "#,####0.0000"
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,####0.0000")
                    txt_Vl_Unitario_Moeda.Text = Format(CDbl(txt_Vl_Unitario_Moeda.Text), "#,####0.0000")
                Case 5
                    Formatacao = "#,#####0.00000"
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#####0.00000")
                    txt_Vl_Unitario_Moeda.Text = Format(CDbl(txt_Vl_Unitario_Moeda.Text), "#,#####0.00000")
                Case 6
                    Formatacao = "#,######0.000000"
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,######0.000000")
                    txt_Vl_Unitario_Moeda.Text = Format(CDbl(txt_Vl_Unitario_Moeda.Text), "#,######0.000000")
                Case 7
                    Formatacao = "#,#######0.0000000"
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#######0.0000000")
                    txt_Vl_Unitario_Moeda.Text = Format(CDbl(txt_Vl_Unitario_Moeda.Text), "#,#######0.0000000")
            End Select

            ' The "Standard" named format shows group separators and exactly two decimals.
            txt_PrDesconto.Text = Format(txt_PrDesconto.Text, "Standard")
            txt_VlDesconto.Text = Format(txt_VlDesconto.Text, "Standard")
            txt_PrComissao.Text = Format(txt_PrComissao.Text, "Standard")
            ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")
            ed_TotalVl_Produtos.Text = Format(ed_TotalVl_Produtos.Text, "Standard")
            ' The total is computed from the already formatted text. CDbl parses it with the
            ' current culture, so group separators are accepted. Example: quantity 3 and unit
            ' price 12.50 give 37.5, shown as "37.50".
            ed_VlTotal.Text = (CDbl(txt_NrQuantidade.Text) * CDbl(txt_VlUnitario.Text))
            ed_VlTotal.Text = Format(ed_VlTotal.Text, "Standard")

            txt_Vl_Unitario_Moeda.Text = Format(CDbl(txt_Vl_Unitario_Moeda.Text), Formatacao)
            ' The currency total follows the same rule, using the currency unit price formatted
            ' just above.
            ed_Vl_Total_Item_Moeda.Text = (CDbl(txt_NrQuantidade.Text) * CDbl(txt_Vl_Unitario_Moeda.Text))
            ed_Vl_Total_Item_Moeda.Text = Format(ed_Vl_Total_Item_Moeda.Text, "Standard")


            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Queries the order's items from the SEL_ORDEM_SERVICO_ITENS view into a new DataSet and binds
    ''' it to dgv_Detalhamento through a BindingSource. It then restores the previous selection and
    ''' scroll position.
    ''' </summary>
    Public Sub Carrega_Grid_Itens()
        Dim Conjunto_Dados As New DataSet
        Dim Conjunto_Origem_Dados As New BindingSource
        Dim strParamentros As String
        Dim str As String = String.Empty

        Try

            ' VL_LIQUIDO is derived as total minus discount. A total of 100 with a discount of 15
            ' gives 85. ORDER BY CD_ITEM makes the grid rows follow the item numbering.
            strParamentros = "SELECT CD_ID, CD_ITEM, CD_MATERIAL, DS_MATERIAL, CD_TIPO, DS_TIPO, DS_SUBDEPARTAMENTO, DS_DEPARTAMENTO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, (VL_TOTAL - VL_DESCONTO) AS VL_LIQUIDO, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA" & _
                              " FROM DBO.SEL_ORDEM_SERVICO_ITENS WHERE (CD_ORDEM = " & Val(ed_Ordem.Text) & ")" & _
                              " ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            ' Loading_Inicia and Loading_Fim bracket the query and the binding. The False argument
            ' is passed to both.
            Call Loading_Inicia(False)

            Call Set_Data_Pesquisa(strParamentros, Conjunto_Dados, "SEL_ORDEM_SERVICO_ITENS", 0)

            Conjunto_Origem_Dados.DataSource = Conjunto_Dados
            ' DataMember must name the table that Set_Data_Pesquisa filled, here the same name
            ' given as its third argument.
            Conjunto_Origem_Dados.DataMember = Conjunto_Dados.Tables("SEL_ORDEM_SERVICO_ITENS").TableName
            dgv_Detalhamento.DataSource = Conjunto_Origem_Dados

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            ElseIf dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.ClearSelection()
                ' Linha_Atual is the row to re-select and iTopRow the first visible row. Both must
                ' be valid indexes for the new row count; otherwise the exception goes to
                ' Trata_Erros.
                If Linha_Atual >= 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                    dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
                    dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
                End If
            End If

            Call Loading_Fim(False)
            str = String.Empty

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Renumbers the order's items so CD_ITEM runs 1, 2, 3… in the existing order, closing gaps
    ''' left by deleted items.
    ''' </summary>
    Private Sub Atualiza_Item()

        Dim Rst As ADODB.Recordset

        Dim Banco As ADODB.Connection
        Dim Complemento_SQL As String
        Dim Nr_Item As Integer

        Try

            Rst = New ADODB.Recordset
            With Rst
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes RecordCount report the real number of rows.
                .CursorLocation = CursorLocationEnum.adUseClient

                Complemento_SQL = "SELECT * FROM DBO.TBL_ORDEM_SERVICO_ITENS WHERE (CD_ORDEM = " & Val(ed_Ordem.Text) & ") ORDER BY CD_ITEM"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Complemento_SQL)
                Complemento_SQL = String.Empty

                ' Each UPDATE matches the row by the old CD_ITEM still held in the recordset. Rows
                ' are visited in ascending order, and each new number is at most the old one. So,
                ' given distinct positive numbers, an update never hits a row already renumbered.
                ' Example: items 1, 3, 7 become 1, 2, 3.
                If .RecordCount > 0 Then
                    Nr_Item = 1
                    .MoveFirst()
                    Do While Not .EOF
                        Banco = ConexaoBd.CnBanco
                        Complemento_SQL = "UPDATE DBO.TBL_ORDEM_SERVICO_ITENS SET CD_ITEM = " & Nr_Item & _
                                          " WHERE (CD_ORDEM = " & Val(ed_Ordem.Text) & ")" & _
                                          " AND (CD_ITEM = " & Rst.Fields("CD_ITEM").Value & ")"
                        Banco.Execute(Complemento_SQL)
                        Nr_Item = Nr_Item + 1
                        .MoveNext()
                    Loop
                End If
                .Close()
                Rst = Nothing
            End With

            ' GravarMD5 is called after the renumbering, with a filter on this order and the item
            ' table's name. It receives the raw ed_Ordem text rather than the Val value.
            Call GravarMD5(String.Format("CD_ORDEM = {0}", ed_Ordem.Text), "TBL_ORDEM_SERVICO_ITENS", "")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Applies the same 1, 2, 3… renumbering to the order's agenda entries, matched by
    ''' CD_ORDEM_SERVICO. No GravarMD5 call follows.
    ''' </summary>
    Private Sub Atualiza_Item_Agenda()

        Dim Rst As ADODB.Recordset

        Dim Banco As ADODB.Connection
        Dim Complemento_SQL As String
        Dim Nr_Item As Integer

        Try

            Rst = New ADODB.Recordset
            With Rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Complemento_SQL = "SELECT * FROM DBO.TBL_AGENDA_COMPROMISSOS WHERE (CD_ORDEM_SERVICO = " & Val(ed_Ordem.Text) & ") ORDER BY CD_ITEM"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Complemento_SQL)
                Complemento_SQL = String.Empty

                ' This follows the same ascending-order rule as the item renumbering, so each
                ' UPDATE affects only the row read from the recordset.
                If .RecordCount > 0 Then
                    Nr_Item = 1
                    .MoveFirst()
                    Do While Not .EOF
                        Banco = ConexaoBd.CnBanco
                        Complemento_SQL = "UPDATE DBO.TBL_AGENDA_COMPROMISSOS SET CD_ITEM = " & Nr_Item & _
                                          " WHERE (CD_ORDEM_SERVICO = " & Val(ed_Ordem.Text) & ")" & _
                                          " AND (CD_ITEM = " & Rst.Fields("CD_ITEM").Value & ")"
                        Banco.Execute(Complemento_SQL)
                        Nr_Item = Nr_Item + 1
                        .MoveNext()
                    Loop
                End If
                .Close()
                Rst = Nothing
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Sets the header alignment for the grid columns named in Carrega_Grid_Itens' SELECT. Text
    ''' headers are left-aligned, codes centered, and quantities and values right-aligned.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            With dgv_Detalhamento
                ' Each name must exist in the grid's columns. A missing column raises an
                ' exception, and the remaining headers are not aligned.
                .Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("DS_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("CD_TIPO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("VL_LIQUIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                ' Once this is False, later DataSource assignments keep the existing columns
                ' instead of generating new ones from the data.
                .AutoGenerateColumns = False
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
