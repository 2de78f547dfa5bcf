' Loads history grids for one entity code and a set of filters typed on the form: point-of-sale
' coupon items and payments, issued notes and their items, quotes, service orders and last-sale
' products. Each method builds a SQL WHERE text from the shared filter boxes, clears its DataSet,
' fills it through Set_Data_Pesquisa under a fixed table name, and binds that table through a
' BindingSource to its grid and to the shared nav_Bar. Notes, quotes and service orders then run
' the same query again into a local DataSet, append a row holding the VL_TOTAL sum, and show only
' that row in a totals grid. Semicolon-separated code lists pass through Filtro_Codigos, which
' turns them into an OR group. Progress goes to the status bar of frm_Principal, and every
' exception ends in Trata_Erros with the failing method's name.
Imports System.Data.OleDb
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class frm_Historico_Clientes
    Inherits Form

    ''' <summary>
    ''' Loads the items of the single coupon selected in dgv_PDV, narrowed further by the entity,
    ''' branch and date filters, into the coupon-items grid.
    ''' </summary>
    Private Sub PDV_Me_Itens()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens Cupom Fiscal."
            ' DoEvents lets the status label repaint before the query blocks the UI thread.
            Application.DoEvents()
            Dim strFiltro As String = ""
            Dim rs As New ADODB.Recordset

            ' Without a selected coupon there is no key to filter on, so the method returns before
            ' any query runs and before the status text is changed back.
            If dgv_PDV.SelectedRows.Count < 1 Then
                Exit Sub
            End If
            strFiltro = "(CD_PDV > 0)"
            ' The coupon key is read from the grid's current row and concatenated as-is, so the
            ' current row is expected to be the selected one.
            strFiltro = strFiltro & " AND (CD_PDV = " & dgv_PDV.CurrentRow.Cells("CD_PDV").Value & ")"
            ' The company restriction is added only when Codigo_Usuario is nonzero; with a zero
            ' user code every company's rows match.
            If Not Variaveis.Codigo_Usuario = 0 Then
                strFiltro = strFiltro & " AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
            End If

            ' CLIENTE / FORNECEDOR
            If IsNumeric(txt_Entidade.Text) Then
                ' IsNumeric gates the raw text that is pasted into the SQL; text that is not
                ' numeric drops the entity condition instead of failing the query.
                strFiltro = strFiltro & " AND (CD_CLIENTE = " & txt_Entidade.Text & ")"
            End If

            ' FILIAL(IS)
            If Trim(txt_Filial.Text) <> "" Then
                ' Filtro_Codigos validates every code and throws on a bad one, which lands in the
                ' Catch below before any query runs.
                strFiltro = strFiltro & " AND " & Filtro_Codigos("CD_FILIAL", txt_Filial.Text)
            End If

            ' DATA FINAL
            If IsDate(txt_DtInicial.Text) AndAlso IsDate(txt_DtFinal.Text) Then
                ' The range is added only when both dates are valid. Both dates are
                ' written as yyyy-MM-dd, so the SQL text does not depend on the client's regional
                ' date format. Both bounds are midnight of their day, and BETWEEN includes both
                ' ends.
                strFiltro = strFiltro & " AND (DT_LANCAMENTO BETWEEN " & _
                "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" & " AND " & _
                "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If


            Dim strSql As String = ""

            Loading_Inicia(False)
            ' Clear removes the rows left by the previous search from every table of the DataSet
            ' before it is filled again.
            Ds_PDV_Me_Produtos.Clear()
            ' The table name passed here must match the one used to look the table up when binding
            ' below.
            Call Set_Data_Pesquisa("SELECT " & _
                                            "CD_PDV, " & _
                                            "CD_MATERIAL, " & _
                                            "DS_MATERIAL, " & _
                                            "DS_UNIDADE, " & _
                                            "VL_UNITARIO, " & _
                                            "NR_QUANTIDADE, " & _
                                            "VL_TOTAL, " & _
                                            "DT_LANCAMENTO " & _
                                            "FROM DBO.SEL_PDV_ITENS " & _
                                            "WHERE (" & strFiltro & ")", _
                                        Ds_PDV_Me_Produtos, "SEL_PDV_ITENS", 0)

            Bs_PDV_Cupom_Produtos.DataSource = Ds_PDV_Me_Produtos
            ' If Set_Data_Pesquisa produced no table under this name, Tables returns Nothing and
            ' reading TableName throws, which ends in Trata_Erros.
            Bs_PDV_Cupom_Produtos.DataMember = Ds_PDV_Me_Produtos.Tables("SEL_PDV_ITENS").TableName

            ' ATUALIZA O DATAGRIDVIEW...
            nav_Bar.BindingSource = Bs_PDV_Cupom_Produtos
            ' nav_Bar is shared by all grids; it follows whichever method bound it last.
            dgv_PDV_Cupom_Produtos.DataSource = Bs_PDV_Cupom_Produtos

            Loading_Fim(False)

            strSql = String.Empty

            ' PRONTO...
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The current method's name is appended so the error report shows which search failed.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the payment lines of the selected coupon; only the coupon key filters them, with no
    ''' company, entity, branch or date condition.
    ''' </summary>
    Private Sub PDV_Parcelas()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Parcelas Cupom Fiscal."
            Application.DoEvents()
            Dim strFiltro As String = ""
            Dim rs As New ADODB.Recordset

            If dgv_PDV.SelectedRows.Count < 1 Then
                Exit Sub
            End If
            ' The coupon key is read from the current row exactly as in PDV_Me_Itens.
            strFiltro = "(CD_PDV > 0)"
            strFiltro = strFiltro & " AND (CD_PDV = " & dgv_PDV.CurrentRow.Cells("CD_PDV").Value & ")"

            Dim strSql As String = ""

            Ds_PDV_Parcelas.Clear()
            ' CD_PDV is returned under the alias CD_LANCAMENTO, so anything reading this table
            ' must use that column name; the schema-qualified view name is also reused as the
            ' DataTable name.
            Call Set_Data_Pesquisa("SELECT " & _
                                            "CD_PDV AS CD_LANCAMENTO, " & _
                                            "CD_CARTEIRA, " & _
                                            "CD_FORMA_PAGAMENTO, " & _
                                            "VL_PAGAMENTO " & _
                                        "FROM DBO.TBL_PDV_FORMAS_PAGAMENTO_MULTIPLAS " & _
                                        "WHERE (" & strFiltro & ")", _
                                        Ds_PDV_Parcelas, "DBO.TBL_PDV_FORMAS_PAGAMENTO_MULTIPLAS", 0)

            Bs_PDV_Parcelas.DataSource = Ds_PDV_Parcelas
            ' The lookup uses the same schema-qualified string given to Set_Data_Pesquisa above.
            Bs_PDV_Parcelas.DataMember = Ds_PDV_Parcelas.Tables("DBO.TBL_PDV_FORMAS_PAGAMENTO_MULTIPLAS").TableName

            ' ATUALIZA O DATAGRIDVIEW...
            nav_Bar.BindingSource = Bs_PDV_Parcelas
            dgv_PDV_Cupom_Parcelas.DataSource = Bs_PDV_Parcelas

            Loading_Fim(False)

            strSql = String.Empty

            ' PRONTO...
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads all coupon items matching the filters, not just one coupon, excluding rows whose
    ''' X_CANCELADO is nonzero.
    ''' </summary>
    Private Sub PDV_Itens()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens Cupom Fiscal."
            Application.DoEvents()
            Dim strFiltro As String = ""
            Dim rs As New ADODB.Recordset

            ' No coupon key is added here; the filter starts from every positive CD_PDV.
            strFiltro = "(CD_PDV > 0)"

            If Not Variaveis.Codigo_Usuario = 0 Then
                strFiltro = strFiltro & " AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
            End If

            ' CLIENTE / FORNECEDOR
            If IsNumeric(txt_Entidade.Text) Then
                strFiltro = strFiltro & " AND (CD_CLIENTE = " & txt_Entidade.Text & ")"
            End If

            ' FILIAL(IS)
            If Trim(txt_Filial.Text) <> "" Then
                strFiltro = strFiltro & " AND " & Filtro_Codigos("CD_FILIAL", txt_Filial.Text)
            End If

            ' DATA FINAL
            If IsDate(txt_DtInicial.Text) AndAlso IsDate(txt_DtFinal.Text) Then
                strFiltro = strFiltro & " AND (DT_LANCAMENTO BETWEEN " & _
                "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" & " AND " & _
                "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If


            Dim strSql As String = ""

            Loading_Inicia(False)
            Ds_PDV_Produtos.Clear()
            ' The cancelled-row condition sits outside strFiltro, so it applies whatever the user
            ' filters contain.
            Call Set_Data_Pesquisa("SELECT " & _
                                            "CD_PDV, " & _
                                            "CD_MATERIAL, " & _
                                            "DS_MATERIAL, " & _
                                            "DS_UNIDADE, " & _
                                            "VL_UNITARIO, " & _
                                            "NR_QUANTIDADE, " & _
                                            "VL_TOTAL, " & _
                                            "DT_LANCAMENTO " & _
                                            "FROM DBO.SEL_PDV_ITENS " & _
                                            "WHERE (X_CANCELADO = 0) AND (" & strFiltro & ")", _
                                        Ds_PDV_Produtos, "SEL_PDV_ITENS", 0)

            Bs_PDV_Produtos.DataSource = Ds_PDV_Produtos
            Bs_PDV_Produtos.DataMember = Ds_PDV_Produtos.Tables("SEL_PDV_ITENS").TableName

            ' ATUALIZA O DATAGRIDVIEW...
            nav_Bar.BindingSource = Bs_PDV_Produtos
            ' Binding this grid moves nav_Bar to the product list.
            dgv_PDV_Produtos.DataSource = Bs_PDV_Produtos

            Loading_Fim(False)

            strSql = String.Empty

            ' PRONTO...
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Lists issued notes for the filters and shows a separate totals grid holding the sum of
    ''' VL_TOTAL.
    ''' </summary>
    Private Sub Notas_Emitidas()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Outras Notas."
            Application.DoEvents()
            Dim strFiltro As String = "(CD_NOTA > 0)"

            If Not Variaveis.Codigo_Usuario = 0 Then
                strFiltro = strFiltro & " AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
            End If

            ' CLIENTE / FORNECEDOR
            If IsNumeric(txt_Entidade.Text) Then
                ' Notes link to the entity through CD_ENTIDADE, while coupons and service orders
                ' use CD_CLIENTE.
                strFiltro = strFiltro & " AND (CD_ENTIDADE = " & txt_Entidade.Text & ")"
            End If

            ' FILIAL(IS)
            If Trim(txt_Filial.Text) <> "" Then
                strFiltro = strFiltro & " AND " & Filtro_Codigos("CD_FILIAL", txt_Filial.Text)
            End If

            ' TIPO(S) DE DOCUMENTO
            If Trim(txt_TipoDoc.Text) <> "" Then
                ' Document types accept the same semicolon-separated code list as branches.
                strFiltro = strFiltro & " AND " & Filtro_Codigos("CD_TIPODOCUMENTO", txt_TipoDoc.Text)
            End If

            ' DATA FINAL
            If IsDate(txt_DtInicial.Text) AndAlso IsDate(txt_DtFinal.Text) Then
                ' Same inclusive yyyy-MM-dd range as the coupon searches, applied here to
                ' DT_EMISSAO.
                strFiltro = strFiltro & " AND (DT_EMISSAO BETWEEN " & _
                "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" & " AND " & _
                "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            Dim rs As New ADODB.Recordset
            Dim strSql As String = ""

            Loading_Inicia(False)
            Ds_NotasEmitidas.Clear()
            strSql = "SELECT " & _
                    "CD_EMPRESA, " &
                    "CD_FILIAL, " &
                    "CD_NOTA, " & _
                    "NR_DOCUMENTO, " & _
                    "DT_EMISSAO, " & _
                    "DS_STATUS, " & _
                    "VL_TOTAL, " & _
                    "DS_TIPODOCUMENTO, " & _
                    "DS_CARTEIRA, " & _
                    "DS_FORMA_PAGAMENTO, " & _
                    "DT_DISTRATO " & _
                "FROM DBO.SEL_NOTAS_EMITIDAS " & _
                "WHERE (" & strFiltro & ")"

            ' The SQL is kept in strSql because the identical query is run a second time for the
            ' totals grid.
            Call Set_Data_Pesquisa(strSql, Ds_NotasEmitidas, "SEL_NOTAS_EMITIDAS", 0)

            Bs_NotasEmitidas.DataSource = Ds_NotasEmitidas
            Bs_NotasEmitidas.DataMember = Ds_NotasEmitidas.Tables("SEL_NOTAS_EMITIDAS").TableName

            ' ATUALIZA O DATAGRIDVIEW...
            nav_Bar.BindingSource = Bs_NotasEmitidas
            dgv_NotasEmitidas.DataSource = Bs_NotasEmitidas

            Loading_Fim(False)
            Dim adp As New OleDbDataAdapter(strSql, CnBanco.ConnectionString)
            Dim ds As New DataSet
            Dim bs As New BindingSource

            ' A fresh local DataSet is filled so the sum row appended below never reaches
            ' Ds_NotasEmitidas or the main grid.
            Call Set_Data_Pesquisa(strSql, ds, "SEL_NOTAS_EMITIDAS", 0)


            bs.DataSource = ds
            bs.DataMember = ds.Tables("SEL_NOTAS_EMITIDAS").TableName


            dgv_Total_NotasEmitidas.DataSource = bs
            ' With no rows the method returns here, so no sum row is built and the status text
            ' stays on the waiting message.
            If Not dgv_Total_NotasEmitidas.RowCount > 0 Then
                Exit Sub
            End If

            Dim dtt As DataTable
            Dim drs As DataRow
            dtt = ds.Tables("SEL_NOTAS_EMITIDAS")
            ' NewRow takes the table's schema; only VL_TOTAL is set, so every other column of the
            ' sum row stays DBNull.
            drs = dtt.NewRow()
            ' Compute sums VL_TOTAL over every row already in the table. With rows of 100, 250.5
            ' and 49.5 the new row holds 400. If every VL_TOTAL is null, Compute returns DBNull
            ' and CDbl throws into the Catch.
            drs("VL_TOTAL") = CDbl(ds.Tables("SEL_NOTAS_EMITIDAS").Compute("Sum(VL_TOTAL)", ""))
            dtt.Rows.Add(drs)

            ' Rebinding straight to the DataTable makes the grid pick up the added sum row.
            dgv_Total_NotasEmitidas.DataSource = dtt

            ' Clearing the current cell first matters because a DataGridView refuses to hide the
            ' row that holds the current cell.
            dgv_Total_NotasEmitidas.CurrentCell = Nothing

            ' Hides indices 0 to Count-2, so only the last row stays visible. With three data rows
            ' plus the sum, rows 0, 1 and 2 are hidden and row 3 shows the total.
            For intInc As Integer = 0 To dgv_Total_NotasEmitidas.Rows.Count - 2
                dgv_Total_NotasEmitidas.Rows(intInc).Visible = False
            Next

            ' LINHA(S) SOMA(S)...
            dgv_Total_NotasEmitidas.FirstDisplayedScrollingRowIndex = dgv_Total_NotasEmitidas.RowCount - 1


            strSql = String.Empty

            ' PRONTO...
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the item lines of issued notes under the same filters as Notas_Emitidas, without a
    ''' totals grid.
    ''' </summary>
    Private Sub Notas_Emitidas_Itens()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produtos Notas de Venda."
            Application.DoEvents()
            Dim strFiltro As String = ""

            strFiltro = "(CD_NOTA > 0)"

            If Not Variaveis.Codigo_Usuario = 0 Then
                strFiltro = strFiltro & " AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
            End If

            ' CLIENTE / FORNECEDOR
            If IsNumeric(txt_Entidade.Text) Then
                ' The entity, branch, document-type and date conditions mirror Notas_Emitidas so
                ' both grids cover the same notes.
                strFiltro = strFiltro & " AND (CD_ENTIDADE = " & txt_Entidade.Text & ")"
            End If

            ' FILIAL(IS)
            If Trim(txt_Filial.Text) <> "" Then
                strFiltro = strFiltro & " AND " & Filtro_Codigos("CD_FILIAL", txt_Filial.Text)
            End If

            ' TIPO(S) DE DOCUMENTO
            If Trim(txt_TipoDoc.Text) <> "" Then
                strFiltro = strFiltro & " AND " & Filtro_Codigos("CD_TIPODOCUMENTO", txt_TipoDoc.Text)
            End If

            ' DATA FINAL
            If IsDate(txt_DtInicial.Text) AndAlso IsDate(txt_DtFinal.Text) Then
                strFiltro = strFiltro & " AND (DT_EMISSAO BETWEEN " & _
                "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" & " AND " & _
                "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            Dim rs As New ADODB.Recordset

            ' Rows from the previous search are removed before the fill.
            Ds_NotasEmitidas_Itens.Clear()
            Call Set_Data_Pesquisa("SELECT " & _
                                            "CD_NOTA, " & _
                                            "CD_MATERIAL, " & _
                                            "CD_IDENTIFICACAO, " & _
                                            "DS_MATERIAL, " & _
                                            "DS_UNIDADE, " & _
                                            "NR_QUANTIDADE, " & _
                                            "VL_UNITARIO, " & _
                                            "VL_TOTAL, " & _
                                            "DT_EMISSAO, " & _
                                            "DT_DISTRATO, " &
                                            "DS_INFO_ADICIONAL_NFE " &
                                            "FROM DBO.SEL_NOTAS_EMITIDAS_ITENS " & _
                                            "WHERE (" & strFiltro & ")", _
                                        Ds_NotasEmitidas_Itens, "SEL_NOTAS_EMITIDAS_ITENS", 0)

            Bs_NotasEmitidas_Itens.DataSource = Ds_NotasEmitidas_Itens
            Bs_NotasEmitidas_Itens.DataMember = Ds_NotasEmitidas_Itens.Tables("SEL_NOTAS_EMITIDAS_ITENS").TableName

            ' ATUALIZA O DATAGRIDVIEW...
            nav_Bar.BindingSource = Bs_NotasEmitidas_Itens
            ' Binding this grid moves nav_Bar to the note items.
            dgv_NotasEmitidas_Itens.DataSource = Bs_NotasEmitidas_Itens

            Dim strSql As String = String.Empty

            ' PRONTO...
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Lists quotes for the filters, adds an optional quote-type code list, builds the totals row
    ''' and then loads quote details.
    ''' </summary>
    Private Sub Orcamentos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Orçamentos."
            Application.DoEvents()
            Dim strFiltro As String = "(CD_ORCAMENTO > 0)"

            If Not Variaveis.Codigo_Usuario = 0 Then
                strFiltro = strFiltro & " AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
            End If

            ' CLIENTE / FORNECEDOR
            If IsNumeric(txt_Entidade.Text) Then
                strFiltro = strFiltro & " AND (CD_ENTIDADE = " & txt_Entidade.Text & ")"
            End If

            ' FILIAL(IS)
            If Trim(txt_Filial.Text) <> "" Then
                strFiltro = strFiltro & " AND " & Filtro_Codigos("CD_FILIAL", txt_Filial.Text)
            End If

            ' DATA FINAL
            If IsDate(txt_DtInicial.Text) AndAlso IsDate(txt_DtFinal.Text) Then
                strFiltro = strFiltro & " AND (DT_EMISSAO BETWEEN " & _
                "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" & " AND " & _
                "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            ' TIPO(S) DE ORÇAMENTO
            If Trim(txtTipoOrcamento.Text) <> "" Then
                ' Quote types go through Filtro_Codigos like branches, so an invalid code stops
                ' the search before the query.
                strFiltro += " AND " & Filtro_Codigos("CD_TIPO_ORCAMENTO", txtTipoOrcamento.Text)
            End If

            Dim rs As New ADODB.Recordset
            Dim strSql As String = ""

            Loading_Inicia(False)
            Ds_Orcamentos.Clear()
            ' The query text is kept whole in strSql because the totals step reruns it.
            strSql = "SELECT " & _
                        "CD_EMPRESA, " & _
                        "CD_FILIAL, " & _
                        "CD_ORCAMENTO, " & _
                        "DT_EMISSAO, " & _
                        "DS_STATUS, " & _
                        "DS_STATUS_SITUACAO, " & _
                        "DS_VENDEDOR, " & _
                        "VL_TOTAL, " & _
                        "DS_PRAZO_ENTREGA, " & _
                        "DS_CARTEIRA, " & _
                        "DS_FORMA_PAGAMENTO " & _
                        "FROM DBO.SEL_ORCAMENTOS " & _
                        "WHERE (" & strFiltro & ")"

            Call Set_Data_Pesquisa(strSql, Ds_Orcamentos, "SEL_ORCAMENTOS", 0)

            Bs_Orcamentos.DataSource = Ds_Orcamentos
            Bs_Orcamentos.DataMember = Ds_Orcamentos.Tables("SEL_ORCAMENTOS").TableName

            ' ATUALIZA O DATAGRIDVIEW...
            nav_Bar.BindingSource = Bs_Orcamentos
            dgv_Orcamentos.DataSource = Bs_Orcamentos


            Loading_Fim(False)
            Dim adp As New OleDbDataAdapter(strSql, CnBanco.ConnectionString)
            Dim ds As New DataSet
            Dim bs As New BindingSource

            ' The second fill goes into a local DataSet, keeping the sum row out of Ds_Orcamentos.
            Call Set_Data_Pesquisa(strSql, ds, "SEL_ORCAMENTOS", 0)
            bs.DataSource = ds
            bs.DataMember = ds.Tables("SEL_ORCAMENTOS").TableName


            dgv_Total_Orcamentos.DataSource = bs
            If Not dgv_Total_Orcamentos.RowCount > 0 Then
                Exit Sub
            End If
            Dim dtt As DataTable
            Dim drs As DataRow
            dtt = ds.Tables("SEL_ORCAMENTOS")
            drs = dtt.NewRow()
            ' Same sum as for notes: VL_TOTAL is added over all quote rows and placed in a new row
            ' whose other columns are DBNull.
            drs("VL_TOTAL") = CDbl(ds.Tables("SEL_ORCAMENTOS").Compute("Sum(VL_TOTAL)", ""))
            dtt.Rows.Add(drs)

            dgv_Total_Orcamentos.DataSource = dtt

            ' The current cell is cleared so the loop below may hide every row but the sum.
            dgv_Total_Orcamentos.CurrentCell = Nothing

            For intInc As Integer = 0 To dgv_Total_Orcamentos.Rows.Count - 2
                dgv_Total_Orcamentos.Rows(intInc).Visible = False
            Next

            ' LINHA(S) SOMA(S)...
            dgv_Total_Orcamentos.FirstDisplayedScrollingRowIndex = dgv_Total_Orcamentos.RowCount - 1

            ' Get_Detalhes_Orcamento runs only when at least one quote was found, because the
            ' empty case returns earlier.
            Get_Detalhes_Orcamento()

            strSql = String.Empty

            ' PRONTO...
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Lists service orders for the filters and builds their totals row the same way as notes and
    ''' quotes.
    ''' </summary>
    Private Sub Ordem_Servico()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Orçamentos."
            Application.DoEvents()

            ' The filter starts from every positive CD_ORDEM; the entity is matched through
            ' CD_CLIENTE here.
            Dim strFiltro As String = "(CD_ORDEM > 0)"

            If Not Variaveis.Codigo_Usuario = 0 Then
                strFiltro = strFiltro & " AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")"
            End If

            ' CLIENTE / FORNECEDOR
            If IsNumeric(txt_Entidade.Text) Then
                strFiltro = strFiltro & " AND (CD_CLIENTE = " & txt_Entidade.Text & ")"
            End If

            ' FILIAL(IS)
            If Trim(txt_Filial.Text) <> "" Then
                strFiltro = strFiltro & " AND " & Filtro_Codigos("CD_FILIAL", txt_Filial.Text)
            End If

            ' DATA FINAL
            If IsDate(txt_DtInicial.Text) AndAlso IsDate(txt_DtFinal.Text) Then
                strFiltro = strFiltro & " AND (DT_EMISSAO BETWEEN " & _
                "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102)" & " AND " & _
                "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            Dim rs As New ADODB.Recordset
            Dim strSql As String = ""

            Loading_Inicia(False)
            Ds_Ordem_Servico.Clear()
            ' DT_EMISSAO is selected twice, the second copy aliased DT_EMISSAO_OS, so the table
            ' carries both column names.
            strSql = "SELECT " & _
                        "CD_EMPRESA, " & _
                        "CD_FILIAL, " & _
                        "CD_ORDEM, " & _
                        "CD_CLIENTE, " &
                        "DS_CLIENTE, " & _
                        "DS_STATUS_SITUACAO, " & _
                        "DS_STATUS, " & _
                        "DT_EMISSAO, " & _
                        "DT_EMISSAO AS DT_EMISSAO_OS, " & _
                        "VL_TOTAL, " & _
                        "DS_CARTEIRA, " & _
                        "DS_FORMA_PAGAMENTO, " & _
                        "DS_EQUIPAMENTO, " & _
                        "DS_TERCEIRO " & _
                        "FROM DBO.SEL_ORDEM_SERVICO " & _
                        "WHERE (" & strFiltro & ")"

            Call Set_Data_Pesquisa(strSql, Ds_Ordem_Servico, "SEL_ORDEM_SERVICO", 0)

            Bs_Ordem_Servico.DataSource = Ds_Ordem_Servico
            Bs_Ordem_Servico.DataMember = Ds_Ordem_Servico.Tables("SEL_ORDEM_SERVICO").TableName

            ' ATUALIZA O DATAGRIDVIEW...
            nav_Bar.BindingSource = Bs_Ordem_Servico
            dgv_Ordem_Servico.DataSource = Bs_Ordem_Servico

            Loading_Fim(False)
            Dim adp As New OleDbDataAdapter(strSql, CnBanco.ConnectionString)
            Dim ds As New DataSet
            Dim bs As New BindingSource

            ' The rerun into the local DataSet feeds only the totals grid.
            Call Set_Data_Pesquisa(strSql, ds, "SEL_ORDEM_SERVICO", 0)
            bs.DataSource = ds
            bs.DataMember = ds.Tables("SEL_ORDEM_SERVICO").TableName


            dgv_Total_Ordem_Servico.DataSource = bs
            If Not dgv_Total_Ordem_Servico.RowCount > 0 Then
                Exit Sub
            End If
            Dim dtt As DataTable
            Dim drs As DataRow
            dtt = ds.Tables("SEL_ORDEM_SERVICO")
            drs = dtt.NewRow()
            ' The sum row holds the total of VL_TOTAL across all service orders found; an all-null
            ' column makes CDbl throw into the Catch.
            drs("VL_TOTAL") = CDbl(ds.Tables("SEL_ORDEM_SERVICO").Compute("Sum(VL_TOTAL)", ""))
            dtt.Rows.Add(drs)

            dgv_Total_Ordem_Servico.DataSource = dtt

            dgv_Total_Ordem_Servico.CurrentCell = Nothing

            ' Every row except the last is hidden, leaving the sum row as the only one visible.
            For intInc As Integer = 0 To dgv_Total_Ordem_Servico.Rows.Count - 2
                dgv_Total_Ordem_Servico.Rows(intInc).Visible = False
            Next

            ' LINHA(S) SOMA(S)...
            dgv_Total_Ordem_Servico.FirstDisplayedScrollingRowIndex = dgv_Total_Ordem_Servico.RowCount - 1


            strSql = String.Empty

            ' PRONTO...
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads last-sale product values for the typed entity; only the entity code filters this
    ''' search.
    ''' </summary>
    Private Sub Produtos_Ultima_Venda()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Últimas Vendas."
            Application.DoEvents()

            ' Branch, date and company conditions are not added here.
            Dim strFiltro As String = "(CD_MATERIAL > 0)"

            ' CLIENTE / FORNECEDOR
            If IsNumeric(txt_Entidade.Text) Then
                strFiltro = strFiltro & " AND (CD_CLIENTE = " & txt_Entidade.Text & ")"
            End If

            Dim rs As New ADODB.Recordset
            Dim strSql As String = ""

            Loading_Inicia(False)
            Ds_Produtos_Ult_Vendas.Clear()
            ' ObterSqlProdutosUltimaVenda receives the filter text, and the table name given here
            ' is the one looked up when binding.
            Call Set_Data_Pesquisa(ObterSqlProdutosUltimaVenda(strFiltro), Ds_Produtos_Ult_Vendas, "SEL_PESQUISA_VALOR_ULTIMA_VENDA_PRODUTO", 0)

            Bs_Produtos_Ult_Vendas.DataSource = Ds_Produtos_Ult_Vendas
            Bs_Produtos_Ult_Vendas.DataMember = Ds_Produtos_Ult_Vendas.Tables("SEL_PESQUISA_VALOR_ULTIMA_VENDA_PRODUTO").TableName

            ' ATUALIZA O DATAGRIDVIEW...
            nav_Bar.BindingSource = Bs_Produtos_Ult_Vendas
            ' Binding this grid moves nav_Bar to the product list.
            dgv_Produtos.DataSource = Bs_Produtos_Ult_Vendas

            Loading_Fim(False)

            ' PRONTO...
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Turns a semicolon-separated list of integer codes into a parenthesised OR group on one
    ''' column. For "3; 7" and CD_FILIAL it returns "(CD_FILIAL = 3 OR CD_FILIAL = 7)". Callers in
    ''' this form call it only when the text is not blank.
    ''' </summary>
    Private Function Filtro_Codigos(strCampo As String, strCodigos As String) As String
        Dim lstCondicoes As New System.Collections.Generic.List(Of String)
        ' Empty pieces are not skipped, so a trailing or doubled semicolon such as "1;2;" makes
        ' the empty piece fail the parse.
        For Each strCodigo As String In strCodigos.Split(";"c)
            Dim lngCodigo As Long
            ' Each trimmed piece must parse as a Long in the invariant culture, which allows a
            ' leading sign; anything else throws FormatException naming the piece, and the
            ' caller's Catch reports it before any query runs.
            If Not Long.TryParse(Trim(strCodigo), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, lngCodigo) Then
                Throw New FormatException("Código inválido: " & strCodigo)
            End If
            ' The code written into the SQL is the parsed number formatted again in the invariant
            ' culture, not the user's text, so only digits and an optional minus sign reach the
            ' query.
            lstCondicoes.Add(strCampo & " = " & lngCodigo.ToString(System.Globalization.CultureInfo.InvariantCulture))
        Next
        ' Duplicate codes simply repeat a term in the OR group, and the parentheses keep the group
        ' intact when it is joined to the other conditions with AND.
        Return "(" & String.Join(" OR ", lstCondicoes) & ")"
    End Function

End Class
