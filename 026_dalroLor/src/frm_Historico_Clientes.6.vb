' Loads the customer history grids by building SQL WHERE clauses from the entity, branch and date
' text boxes and filling form-level DataSets through Set_Data_Pesquisa. The search methods clear
' their DataSet, run the query, bind the result through a BindingSource to a grid and point the
' shared nav_Bar at that source, so the navigator follows whichever grid was filled last. Orders
' and requisitions run their query a second time into a separate DataSet that feeds a totals grid
' showing only an appended sum row. The order detail methods read the order number from the
' current row of dgv_Pedidos, so they depend on Pedidos having filled that grid first.
Imports ADODB
Imports System
Imports System.Data
Imports System.Reflection
Imports System.Text

Partial Public Class frm_Historico_Clientes
    Inherits System.Windows.Forms.Form

#Region " Procedimentos "

    ''' <summary>
    ''' Builds the last-sale product query; filtro is pasted after WHERE exactly as given, so the
    ''' caller must pass a complete boolean predicate without the WHERE keyword.
    ''' </summary>
    Private Function ObterSqlProdutosUltimaVenda(ByVal filtro As String) As String

        Dim script = New StringBuilder()

        script.AppendLine("SELECT CD_MATERIAL,")
        script.AppendLine("       CD_IDENTIFICACAO,")
        script.AppendLine("       DS_MATERIAL,")
        script.AppendLine("       DS_UNIDADE,")
        script.AppendLine("       DT_ULTIMA_VENDA,")
        script.AppendLine("       VL_ULTIMA_VENDA,")
        script.AppendLine("       DS_INFO_ADICIONAL_NFE,")
        ' VL_LIQUIDO is the net unit price: total minus item discount, divided by quantity. For
        ' example, total 100, discount 10 and quantity 3 give 90 / 3 = 30. When the net amount is
        ' zero or negative it is returned undivided, so a fully discounted line shows 0 rather
        ' than going through the division.
        script.AppendLine("       CASE")
        script.AppendLine("           WHEN (VL_TOTAL - VL_DESCONTO_ITEM) <= 0 THEN (VL_TOTAL - VL_DESCONTO_ITEM)")
        script.AppendLine("           ELSE ((VL_TOTAL - VL_DESCONTO_ITEM) / NR_QUANTIDADE)")
        script.AppendLine("       END AS VL_LIQUIDO")
        script.AppendLine("FROM DBO.SEL_PESQUISA_VALOR_ULTIMA_VENDA_PRODUTO")
        script.AppendLine($"WHERE {filtro}")
        ' Newest sales come first, so the first row returned is the most recent sale.
        script.AppendLine("ORDER BY DT_ULTIMA_VENDA DESC")

        Return script.ToString()
    End Function

    ''' <summary>
    ''' Fills the order grid and its totals grid from SEL_PEDIDOS_HISTORICO, then loads the selected
    ''' order's details through Get_Detalhes_Pedidos. Any exception is passed to Trata_Erros with
    ''' the method name, so a failure leaves earlier grids as they were.
    ''' </summary>
    Private Sub Pedidos()

        Try

            Dim dtaAdapter As OleDb.OleDbDataAdapter
            Dim dtsResultados As DataSet
            Dim bdsResultado As BindingSource

            ' DoEvents lets the status text repaint before the blocking database query starts.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Pedidos."
            Call Application.DoEvents()

            Dim Filtro As String = "(CD_PEDIDO > 0)"
            ' A user code of zero applies no company restriction, so that user sees every
            ' company's orders.
            If Codigo_Usuario <> 0 Then
                Filtro &= " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
            End If
            ' Only numeric text is concatenated into the SQL. Any other text adds no client
            ' restriction rather than failing.
            If IsNumeric(txt_Entidade.Text) Then
                Filtro = Filtro & " AND (CD_CLIENTE = " & txt_Entidade.Text & ")"
            End If
            If Trim(txt_Filial.Text) <> "" Then
                ' The outer parentheses keep the OR chain from Montar_Filtro_Filiais together, so
                ' it is ANDed as a unit. For example, "1;2" becomes "(CD_FILIAL = 1 OR CD_FILIAL =
                ' 2)".
                Filtro = Filtro & " AND (CD_FILIAL = " & Montar_Filtro_Filiais(txt_Filial.Text) & ")"
            End If
            ' Both dates must parse, otherwise no date restriction is added. The yyyy-MM-dd format
            ' keeps the literal independent of the local day/month order, and BETWEEN includes
            ' both ends.
            If IsDate(txt_DtInicial.Text) AndAlso IsDate(txt_DtFinal.Text) Then
                Filtro = Filtro & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            Dim rs_dtl As ADODB.Recordset = New ADODB.Recordset
            Dim WsqlString As String = ""

            Loading_Inicia(False)
            ' Clearing first keeps rows from a previous search from piling up under the same table
            ' name.
            Ds_Pedidos.Clear()
            WsqlString = "SELECT CD_EMPRESA, CD_FILIAL, CD_PEDIDO, DT_EMISSAO, DS_STATUS, DS_VENDEDOR, DS_CLIENTE, VL_TOTAL, NR_DOCUMENTO, NR_ORDEM_COMPRA, DS_CARTEIRA, DS_FORMA_PAGAMENTO, VL_DESCONTO, VL_LIQUIDO FROM DBO.SEL_PEDIDOS_HISTORICO WHERE (" & Filtro & ")"
            Call Set_Data_Pesquisa(WsqlString, Ds_Pedidos, "SEL_PEDIDOS_HISTORICO", 0)
            Bs_Pedidos.DataSource = Ds_Pedidos
            Bs_Pedidos.DataMember = Ds_Pedidos.Tables("SEL_PEDIDOS_HISTORICO").TableName

            nav_Bar.BindingSource = Bs_Pedidos
            dgv_Pedidos.DataSource = Bs_Pedidos

            Loading_Fim(False)

            dtaAdapter = New OleDb.OleDbDataAdapter(WsqlString, CnBanco.ConnectionString)
            dtsResultados = New DataSet
            bdsResultado = New BindingSource

            ' The same SQL is loaded into a separate DataSet so that appending the sum row below
            ' never touches the data behind dgv_Pedidos.
            Call Set_Data_Pesquisa(WsqlString, dtsResultados, "SEL_PEDIDOS", 0)
            bdsResultado.DataSource = dtsResultados
            bdsResultado.DataMember = dtsResultados.Tables("SEL_PEDIDOS").TableName
            dgv_Total_Pedidos.DataSource = bdsResultado
            With dgv_Total_Pedidos
                ' Without result rows there is nothing to sum, so the totals grid stays bound to
                ' the empty result.
                If .RowCount > 0 Then
                    Dim dt As DataTable = dtsResultados.Tables("SEL_PEDIDOS")
                    Dim dr As DataRow
                    dr = dt.NewRow
                    ' Compute adds VL_TOTAL over the query rows before the new row is added. For
                    ' example, orders of 100, 250 and 50 give a total row of 400. Every other
                    ' column of that row is left empty.
                    dr("VL_TOTAL") = CDbl(dtsResultados.Tables("SEL_PEDIDOS").Compute("Sum(VL_TOTAL)", ""))
                    dt.Rows.Add(dr)
                    dgv_Total_Pedidos.DataSource = dt
                    dgv_Total_Pedidos.CurrentCell = Nothing
                    ' Hides every row except the last one, which is the appended sum. With three
                    ' orders there are four rows, and indices 0 to 2 are hidden. CurrentCell is
                    ' cleared first because the grid will not hide the row holding the current
                    ' cell.
                    For Linha As Integer = 0 To dgv_Total_Pedidos.Rows.Count - 2
                        dgv_Total_Pedidos.Rows(Linha).Visible = False
                    Next
                    ' Scrolls so the only visible row, the total, is in view.
                    dgv_Total_Pedidos.FirstDisplayedScrollingRowIndex = dgv_Total_Pedidos.RowCount - 1

                    ' Order details are loaded only when the main grid has a row to read the order
                    ' number from.
                    If dgv_Pedidos.RowCount > 0 Then
                        Call Get_Detalhes_Pedidos()
                    End If

                    WsqlString = String.Empty
                End If
            End With

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Loads the items of the order selected in dgv_Pedidos into the items grid.
    ''' </summary>
    Private Sub Pedidos_Principal_Itens()

        Try

            ' Without orders there is no current row to take CD_PEDIDO from, so the method leaves
            ' the items grid untouched.
            If dgv_Pedidos.RowCount <= 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produtos Pedidos."
            Call Application.DoEvents()

            Dim Filtro As String = ""
            Dim Wprocedure As String = ""

            Wprocedure = ""

            Filtro = "(CD_PEDIDO > 0)"
            ' The selected order number is pasted as it stands, and the client, branch and date
            ' conditions from the main search are added again below.
            Filtro = Filtro & " AND (CD_PEDIDO = " & dgv_Pedidos.CurrentRow.Cells.Item("CD_PEDIDO").Value & ")"
            If IsNumeric(txt_Entidade.Text) Then
                Filtro = Filtro & " AND (CD_CLIENTE = " & txt_Entidade.Text & ")"
            End If
            If Trim(txt_Filial.Text) <> "" Then
                Filtro = Filtro & " AND (CD_FILIAL = " & Montar_Filtro_Filiais(txt_Filial.Text) & ")"
            End If
            If IsDate(txt_DtInicial.Text) AndAlso IsDate(txt_DtFinal.Text) Then
                Filtro = Filtro & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If
            Dim rs_dtl As ADODB.Recordset = New ADODB.Recordset
            Ds_Pedidos_Principal_Itens.Clear()
            ' The discount column adds the order-level and item-level discounts, aliased as
            ' VL_DESCONTO_ITEM so the grid column keeps that name.
            Call Set_Data_Pesquisa("SELECT CD_PEDIDO, CD_MATERIAL, CD_IDENTIFICACAO, DS_OBS, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_TOTAL_LIQUIDO, (VL_DESCONTO_PEDIDO + VL_DESCONTO_ITEM) AS VL_DESCONTO_ITEM FROM DBO.SEL_PEDIDOS_ITENS WHERE (" & Filtro & ")", Ds_Pedidos_Principal_Itens, "SEL_PEDIDOS_ITENS", 0)
            Bs_Pedidos_Principal_Itens.DataSource = Ds_Pedidos_Principal_Itens
            Bs_Pedidos_Principal_Itens.DataMember = Ds_Pedidos_Principal_Itens.Tables("SEL_PEDIDOS_ITENS").TableName
            ' Rebinding nav_Bar here moves the navigator from the order list to the items list.
            nav_Bar.BindingSource = Bs_Pedidos_Principal_Itens
            dgv_Pedidos_Principal_Itens.DataSource = Bs_Pedidos_Principal_Itens

            Wprocedure = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Loads the services of the order selected in dgv_Pedidos, with the same guard and filters as
    ''' the item load.
    ''' </summary>
    Private Sub Pedidos_Principal_Servicos()

        Try

            If dgv_Pedidos.RowCount <= 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Serviços Pedidos."
            Call Application.DoEvents()

            Dim Filtro As String = ""
            Dim Wprocedure As String = ""

            Wprocedure = ""

            Filtro = "(CD_PEDIDO > 0)"
            ' The selected order number comes from the current grid row. The client, branch and
            ' date conditions repeat those of the order search.
            Filtro = Filtro & " AND (CD_PEDIDO = " & dgv_Pedidos.CurrentRow.Cells.Item("CD_PEDIDO").Value & ")"
            If IsNumeric(txt_Entidade.Text) Then
                Filtro = Filtro & " AND (CD_CLIENTE = " & txt_Entidade.Text & ")"
            End If
            If Trim(txt_Filial.Text) <> "" Then
                Filtro = Filtro & " AND (CD_FILIAL = " & Montar_Filtro_Filiais(txt_Filial.Text) & ")"
            End If
            If IsDate(txt_DtInicial.Text) AndAlso IsDate(txt_DtFinal.Text) Then
                Filtro = Filtro & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If
            Dim rs_dtl As ADODB.Recordset = New ADODB.Recordset
            Ds_Pedidos_Principal_Servico.Clear()
            Call Set_Data_Pesquisa("SELECT CD_PEDIDO, CD_SERVICO, DS_SERVICO, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL FROM DBO.SEL_PEDIDOS_SERVICOS WHERE (" & Filtro & ")", Ds_Pedidos_Principal_Servico, "SEL_PEDIDOS_SERVICOS", 0)
            Bs_Pedidos_Principal_Servico.DataSource = Ds_Pedidos_Principal_Servico
            Bs_Pedidos_Principal_Servico.DataMember = Ds_Pedidos_Principal_Servico.Tables("SEL_PEDIDOS_SERVICOS").TableName
            ' The navigator now moves through the services list instead.
            nav_Bar.BindingSource = Bs_Pedidos_Principal_Servico
            dgv_Pedidos_Principal_Servicos.DataSource = Bs_Pedidos_Principal_Servico

            Wprocedure = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Loads the instalments of the selected order.
    ''' </summary>
    Private Sub Pedidos_Parcelas()

        Try

            If dgv_Pedidos.RowCount <= 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Financeiro Pedidos."
            Call Application.DoEvents()

            Dim Filtro As String = ""
            Dim Wprocedure As String = ""

            Wprocedure = ""

            Filtro = "(CD_PEDIDO > 0)"
            ' Only the order number restricts this query. No client, branch or date condition is
            ' added.
            Filtro = Filtro & " AND (CD_PEDIDO = " & dgv_Pedidos.CurrentRow.Cells.Item("CD_PEDIDO").Value & ")"
            Dim rs_dtl As ADODB.Recordset = New ADODB.Recordset
            Ds_Pedidos_Principal_Parcela.Clear()
            Call Set_Data_Pesquisa("SELECT CD_PEDIDO, DT_VENCIMENTO, NR_PARCELA, VL_PARCELA FROM DBO.SEL_PEDIDOS_PARCELAS WHERE (" & Filtro & ")", Ds_Pedidos_Principal_Parcela, "SEL_PEDIDOS_PARCELAS", 0)
            Bs_Pedidos_Principal_Parcela.DataSource = Ds_Pedidos_Principal_Parcela
            Bs_Pedidos_Principal_Parcela.DataMember = Ds_Pedidos_Principal_Parcela.Tables("SEL_PEDIDOS_PARCELAS").TableName
            nav_Bar.BindingSource = Bs_Pedidos_Principal_Parcela
            dgv_Pedidos_Principal_Parcelas.DataSource = Bs_Pedidos_Principal_Parcela

            Wprocedure = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the requisition grid and its totals grid in the same way as Pedidos, but loads no
    ''' details afterwards.
    ''' </summary>
    Private Sub Requisicao()

        Try

            Dim dtaAdapter As OleDb.OleDbDataAdapter
            Dim dtsResultados As DataSet
            Dim bdsResultado As BindingSource

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Requisições."
            Call Application.DoEvents()

            Dim Filtro As String = "(CD_REQUISICAO > 0)"
            If Codigo_Usuario <> 0 Then
                Filtro &= " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
            End If
            If IsNumeric(txt_Entidade.Text) Then
                ' Requisitions filter the entity through CD_ENTIDADE rather than CD_CLIENTE.
                Filtro = Filtro & " AND (CD_ENTIDADE = " & txt_Entidade.Text & ")"
            End If
            If Trim(txt_Filial.Text) <> "" Then
                Filtro = Filtro & " AND (CD_FILIAL = " & Montar_Filtro_Filiais(txt_Filial.Text) & ")"
            End If
            If IsDate(txt_DtInicial.Text) AndAlso IsDate(txt_DtFinal.Text) Then
                Filtro = Filtro & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            Dim rs_dtl As ADODB.Recordset = New ADODB.Recordset
            Dim WsqlString As String = ""

            Loading_Inicia(False)
            Ds_Requisicao.Clear()
            WsqlString = "SELECT CD_EMPRESA, CD_FILIAL, CD_REQUISICAO, DT_EMISSAO, DS_ENTIDADE, VL_TOTAL FROM DBO.SEL_REQUISICAO WHERE (" & Filtro & ")"
            Call Set_Data_Pesquisa(WsqlString, Ds_Requisicao, "SEL_REQUISICAO", 0)
            Bs_Requisicao.DataSource = Ds_Requisicao
            Bs_Requisicao.DataMember = Ds_Requisicao.Tables("SEL_REQUISICAO").TableName
            nav_Bar.BindingSource = Bs_Requisicao
            dgv_Requisicao.DataSource = Bs_Requisicao

            Loading_Fim(False)

            dtaAdapter = New OleDb.OleDbDataAdapter(WsqlString, CnBanco.ConnectionString)
            dtsResultados = New DataSet
            bdsResultado = New BindingSource

            ' A second, separate DataSet holds the copy that gets the sum row, so the main
            ' requisition grid never shows it.
            Call Set_Data_Pesquisa(WsqlString, dtsResultados, "SEL_REQUISICAO", 0)
            bdsResultado.DataSource = dtsResultados
            bdsResultado.DataMember = dtsResultados.Tables("SEL_REQUISICAO").TableName
            dgv_Total_Requisicao.DataSource = bdsResultado
            With dgv_Total_Requisicao
                If .RowCount > 0 Then
                    Dim dt As DataTable = dtsResultados.Tables("SEL_REQUISICAO")
                    Dim dr As DataRow
                    dr = dt.NewRow
                    ' The appended row holds the sum of VL_TOTAL over all requisition rows. The
                    ' loop below then hides every row except that last one.
                    dr("VL_TOTAL") = CDbl(dtsResultados.Tables("SEL_REQUISICAO").Compute("Sum(VL_TOTAL)", ""))
                    dt.Rows.Add(dr)
                    dgv_Total_Requisicao.DataSource = dt
                    dgv_Total_Requisicao.CurrentCell = Nothing
                    For Linha As Integer = 0 To dgv_Total_Requisicao.Rows.Count - 2
                        dgv_Total_Requisicao.Rows(Linha).Visible = False
                    Next
                    dgv_Total_Requisicao.FirstDisplayedScrollingRowIndex = dgv_Total_Requisicao.RowCount - 1

                    WsqlString = String.Empty
                End If
            End With

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Fills the production order grid. It has no totals grid and loads no details.
    ''' </summary>
    Private Sub Ordem_Producao()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ordens de Produção."
            Call Application.DoEvents()

            Dim Filtro As String = "(CD_ENTRADA > 0)"
            If Codigo_Usuario <> 0 Then
                Filtro &= " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
            End If
            If IsNumeric(txt_Entidade.Text) Then
                Filtro = Filtro & " AND (CD_CLIENTE = " & txt_Entidade.Text & ")"
            End If
            If Trim(txt_Filial.Text) <> "" Then
                Filtro = Filtro & " AND (CD_FILIAL = " & Montar_Filtro_Filiais(txt_Filial.Text) & ")"
            End If
            If IsDate(txt_DtInicial.Text) AndAlso IsDate(txt_DtFinal.Text) Then
                ' Production orders are filtered by DT_ENTRADA, not DT_EMISSAO.
                Filtro = Filtro & " AND (DT_ENTRADA BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            Dim rs_dtl As ADODB.Recordset = New ADODB.Recordset

            Loading_Inicia(False)
            Ds_Ordem_Producao.Clear()
            ' VL_ORDEM_PRODUCAO is aliased as VL_TOTAL, so the grid receives the same value column
            ' name as the other searches.
            Call Set_Data_Pesquisa("SELECT CD_EMPRESA, CD_FILIAL, CD_ENTRADA, DT_ENTREGA, DT_ENTRADA, DT_FINALIZACAO, DS_STATUS, CD_CLIENTE, DS_ENTIDADE, VL_ORDEM_PRODUCAO AS VL_TOTAL FROM DBO.SEL_ORDEM_PRODUCAO WHERE (" & Filtro & ")", Ds_Ordem_Producao, "SEL_ORDEM_PRODUCAO", 0)
            Bs_Ordem_Producao.DataSource = Ds_Ordem_Producao
            Bs_Ordem_Producao.DataMember = Ds_Ordem_Producao.Tables("SEL_ORDEM_PRODUCAO").TableName
            nav_Bar.BindingSource = Bs_Ordem_Producao
            dgv_Ordem_Producao.DataSource = Bs_Ordem_Producao
            Loading_Fim(False)

            Dim Wprocedure As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Fills the grid of services on quotations, filtering the entity through CD_ENTIDADE and the
    ''' dates through DT_EMISSAO.
    ''' </summary>
    Private Sub Orcamentos_Servicos()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Orçamentos - Serviços."
            Call Application.DoEvents()

            Dim Filtro As String = "(CD_ORCAMENTO > 0)"
            If Codigo_Usuario <> 0 Then
                Filtro &= " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
            End If
            If IsNumeric(txt_Entidade.Text) Then
                Filtro = Filtro & " AND (CD_ENTIDADE = " & txt_Entidade.Text & ")"
            End If
            If Trim(txt_Filial.Text) <> "" Then
                Filtro = Filtro & " AND (CD_FILIAL = " & Montar_Filtro_Filiais(txt_Filial.Text) & ")"
            End If
            If IsDate(txt_DtInicial.Text) AndAlso IsDate(txt_DtFinal.Text) Then
                Filtro = Filtro & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            Dim rs_dtl As ADODB.Recordset = New ADODB.Recordset
            Loading_Inicia(False)
            Ds_Orcamentos_Servicos.Clear()
            Call Set_Data_Pesquisa("SELECT CD_ORCAMENTO, CD_SERVICO, DS_SERVICO, VL_UNITARIO, VL_TOTAL FROM DBO.SEL_ORCAMENTOS_SERVICOS WHERE (" & Filtro & ")", Ds_Orcamentos_Servicos, "SEL_ORCAMENTOS_SERVICOS", 0)
            Bs_Orcamentos_Servicos.DataSource = Ds_Orcamentos_Servicos
            Bs_Orcamentos_Servicos.DataMember = Ds_Orcamentos_Servicos.Tables("SEL_ORCAMENTOS_SERVICOS").TableName
            nav_Bar.BindingSource = Bs_Orcamentos_Servicos
            dgv_Orcamentos_Servicos.DataSource = Bs_Orcamentos_Servicos
            Loading_Fim(False)

            Dim Wprocedure As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Fills the grid of services on issued notes, with the same filter rules as the quotation
    ''' services search.
    ''' </summary>
    Private Sub Notas_Emitidas_Servicos()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Outras Notas - Serviços."
            Call Application.DoEvents()

            Dim Filtro As String = "(CD_NOTA > 0)"
            If Codigo_Usuario <> 0 Then
                Filtro &= " AND (CD_EMPRESA = " & Codigo_Empresa & ")"
            End If
            If IsNumeric(txt_Entidade.Text) Then
                Filtro = Filtro & " AND (CD_ENTIDADE = " & txt_Entidade.Text & ")"
            End If
            If Trim(txt_Filial.Text) <> "" Then
                Filtro = Filtro & " AND (CD_FILIAL = " & Montar_Filtro_Filiais(txt_Filial.Text) & ")"
            End If
            If IsDate(txt_DtInicial.Text) AndAlso IsDate(txt_DtFinal.Text) Then
                Filtro = Filtro & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            Dim rs_dtl As ADODB.Recordset = New ADODB.Recordset

            Loading_Inicia(False)
            Ds_NotasEmitidas_Servicos.Clear()
            Call Set_Data_Pesquisa("SELECT CD_NOTA, CD_SERVICO, DS_SERVICO, VL_UNITARIO, VL_TOTAL FROM DBO.SEL_NOTAS_EMITIDAS_SERVICOS WHERE (" & Filtro & ")", Ds_NotasEmitidas_Servicos, "SEL_NOTAS_EMITIDAS_SERVICOS", 0)
            Bs_NotasEmitidas_Servicos.DataSource = Ds_NotasEmitidas_Servicos
            Bs_NotasEmitidas_Servicos.DataMember = Ds_NotasEmitidas_Servicos.Tables("SEL_NOTAS_EMITIDAS_SERVICOS").TableName
            nav_Bar.BindingSource = Bs_NotasEmitidas_Servicos
            dgv_NotasEmitidas_Servicos.DataSource = Bs_NotasEmitidas_Servicos
            Loading_Fim(False)

            Dim Wprocedure As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Turns a semicolon-separated list of branch codes into the right-hand side of a CD_FILIAL
    ''' equality chain. The callers supply the leading "CD_FILIAL = " and the surrounding
    ''' parentheses.
    ''' </summary>
    Private Function Montar_Filtro_Filiais(ByVal texto As String) As String

        Dim codigos As New List(Of String)

        For Each parte As String In Split(texto, ";")
            Dim codigo As String = Trim(parte)
            ' Only trimmed, all-digit parts are kept, so blanks and non-numeric parts are skipped
            ' and no text other than digits reaches the SQL. For example, " 3; x;7 " keeps "3" and
            ' "7".
            If codigo <> "" AndAlso codigo.All(AddressOf Char.IsDigit) Then
                codigos.Add(codigo)
            End If
        Next

        ' With no usable code the comparison is to NULL, which matches no row, so the SQL stays valid.
        If codigos.Count = 0 Then codigos.Add("NULL")
        ' The kept codes are joined with " OR CD_FILIAL = ". For example, "3" and "7" give "3 OR
        ' CD_FILIAL = 7", and a single code is returned alone with no OR.
        Return Join(codigos.ToArray(), " OR CD_FILIAL = ")
    End Function

#End Region

End Class
