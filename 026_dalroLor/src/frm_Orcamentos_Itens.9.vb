' Loads, totals and renumbers the line items of a quote (orcamento), and loads the user and
' company settings the item screen depends on. Every item query and update is filtered by
' Val(ed_Orcamento.Text) and runs on the shared CnBanco connection. Carrega_Grid_Itens binds the
' rows built by GerarSqlPesquisaitens to dgv_Detalhamento, then combines their sums with the cost
' total from Calcula_Custo_Item to fill the margin and profit boxes. Which formulas are used
' depends on the UtilizarMetodoGlobalCalculoMargem and X_Metodo_Calculo_Margem flags. Each
' procedure catches its own exceptions and passes the message and method name to Trata_Erros
' instead of rethrowing.
Imports System.Text
Imports ADODB
Imports Mivorio.Empresarial.Design.Helpers
Imports Mivorio.Empresarial.Design.ViewModels.Orcamentos

Partial Public Class frm_Orcamentos_Itens
    Inherits System.Windows.Forms.Form


#Region "Procedimentos"
    ''' <summary>
    ''' Reloads the item grid and recomputes the four summary boxes. It restores the previous
    ''' selection and scroll position from the shared fields Linha_Atual and iTopRow, so callers set
    ''' those before calling it to keep the user's place.
    ''' </summary>
    Public Sub Carrega_Grid_Itens()
        Try

            Dim Base_Itens As New DataSet
            Dim BS_Itens As New BindingSource
            Dim SQL_Itens As String

            ' The SQL is built first so the quote number is read from ed_Orcamento once, before
            ' the status text and loading indicator change.
            SQL_Itens = GerarSqlPesquisaitens()

            st_Status.Text = "Aguarde... Pesquisando Itens."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            Call Loading_Inicia(False)
            'Carraga itens registrados
            Call Set_Data_Pesquisa(SQL_Itens, Base_Itens, "SEL_ORCAMENTOS_ITENS", 0)

            BS_Itens.DataSource = Base_Itens
            ' The table name must match the name passed to Set_Data_Pesquisa just above, or the
            ' Tables lookup returns Nothing and binding fails into the Catch.
            BS_Itens.DataMember = Base_Itens.Tables("SEL_ORCAMENTOS_ITENS").TableName
            dgv_Detalhamento.DataSource = BS_Itens

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
                ' Resetting to 0 makes the next reload that finds rows select the first row
                ' instead of a stale index.
                Linha_Atual = 0
            ElseIf dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.ClearSelection()
                ' Linha_Atual must still be below the new row count; an index past the last row
                ' throws and the rest of the method is skipped through the Catch.
                If Linha_Atual >= 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                    dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
                    dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
                End If

                Dim vl_custo_total As String

                ' Cost is summed in a separate query over the same view and quote, in the same
                ' CD_ITEM order, because VL_CUSTO_FINAL is not among the grid columns.
                vl_custo_total = Calcula_Custo_Item()
                Dim vl_liquido_total As String = 0

                If UtilizarMetodoGlobalCalculoMargem Then
                    ' Global method: total calculated margin value over the tax-inclusive VL_TOTAL
                    ' alias, as a percentage. Example: margins summing to 30 over totals summing
                    ' to 150 give 20. A zero VL_TOTAL sum gives a Double infinity or NaN here, not
                    ' an exception.
                    ed_PrTotal_Media_Margem.Text = CStr(CDbl(Base_Itens.Tables(0).Compute("Sum(VL_MARGEM_CALCULADA)", "")) / CDbl(Base_Itens.Tables(0).Compute("Sum(VL_TOTAL)", "")) * 100)
                Else
                    If X_Metodo_Calculo_Margem = False Then
                        ' Simple unweighted average of the per-item margin percentages. Example:
                        ' 10% and 30% on two rows give 20, regardless of item value.
                        ed_PrTotal_Media_Margem.Text = CStr(CDbl(Base_Itens.Tables(0).Compute("Sum(PR_MARGEM_CALCULADA)", "")) / dgv_Detalhamento.RowCount)
                    Else

                        ' The net total is Sum(VL_LIQUIDO) of the rows just loaded; it excludes
                        ' taxes and has the discount taken off.
                        vl_liquido_total = CDbl(Base_Itens.Tables(0).Compute("Sum(VL_LIQUIDO) ", ""))

                        ' Margin on net sales: (cost − net) / net × −100, i.e. (net − cost) / net
                        ' × 100. Example: cost 80, net 100 gives (80 − 100) / 100 × −100 = 20.
                        ed_PrTotal_Media_Margem.Text = CStr(((CDbl(vl_custo_total) - (vl_liquido_total)) / (vl_liquido_total) * -100))

                    End If

                End If

                ' The profit and margin value boxes depend only on X_Metodo_Calculo_Margem, not on
                ' the global-method flag, so they can follow a different rule from the percentage
                ' box above.
                If X_Metodo_Calculo_Margem = False Then

                    ' Average of the per-item profit percentages, divided by the grid row count,
                    ' which equals the number of loaded rows at this point.
                    ed_VlTotal_Media_Lucro.Text = (CDbl(Base_Itens.Tables(0).Compute("Sum(PR_LUCRO_CALCULADO)", "")) / dgv_Detalhamento.RowCount)
                    ed_VlTotal_Media_Margem.Text = (CDbl(Base_Itens.Tables(0).Compute("Sum(VL_MARGEM_CALCULADA)", "")))

                Else

                    ' Recomputed here because the first branch may have skipped it when the global
                    ' method was chosen.
                    vl_liquido_total = CDbl(Base_Itens.Tables(0).Compute("Sum(VL_LIQUIDO) ", ""))

                    ' Markup on cost rather than margin on net: same numerator but divided by
                    ' cost. Example: cost 80, net 100 gives 20 / 80 × 100 = 25, while the margin
                    ' box above shows 20.
                    ed_VlTotal_Media_Lucro.Text = CStr(((CDbl(vl_custo_total) - (vl_liquido_total)) / (vl_custo_total) * -100))
                    ' Absolute margin value: net minus cost. Example: 100 − 80 = 20.
                    ed_VlTotal_Media_Margem.Text = CStr(((vl_liquido_total) - CDbl(vl_custo_total)))

                End If

                'Antes de procesguir verifico se existe a permissao de exibir margem na configuração do usuário,
                'esta configaração está localizada na aba configurações ítem orçamentos
                If (_configuracoesUsuario.ExibirMargemOrcamentos = False) Then
                    ' The columns are removed only after every figure has been computed from the
                    ' DataTable. The sums read the table, not the grid, so hiding them does not
                    ' change the totals.
                    If dgv_Detalhamento.Columns.Contains("PR_LUCRO_CALCULADO") Then dgv_Detalhamento.Columns.Remove("PR_LUCRO_CALCULADO")
                    If dgv_Detalhamento.Columns.Contains("PR_MARGEM_CALCULADA") Then dgv_Detalhamento.Columns.Remove("PR_MARGEM_CALCULADA")
                    If dgv_Detalhamento.Columns.Contains("VL_MARGEM_CALCULADA") Then dgv_Detalhamento.Columns.Remove("VL_MARGEM_CALCULADA")
                End If

                ' This is written after the margin and profit figures are worked out; those
                ' calculations do not read this box. It is the sum of the
                ' tax-inclusive VL_TOTAL alias, not VL_PRODUTO.
                ed_TotalVl_Produtos.Text = CDbl(Base_Itens.Tables(0).Compute("Sum(VL_TOTAL)", ""))

                ' Each box is reformatted with the Standard named format, so all four figures
                ' share the same display style whatever raw Double text was written into them.
                ed_VlTotal_Media_Lucro.Text = Format(ed_VlTotal_Media_Lucro.Text, "Standard")
                ed_VlTotal_Media_Margem.Text = Format(ed_VlTotal_Media_Margem.Text, "Standard")
                ed_PrTotal_Media_Margem.Text = Format(ed_PrTotal_Media_Margem.Text, "Standard")
                ed_TotalVl_Produtos.Text = Format(ed_TotalVl_Produtos.Text, "Standard")

            End If

            Call Loading_Fim(False)

            Dim Natureza_Evento As String = String.Empty

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The method name is appended so the error log identifies which step of the form
            ' failed.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the SELECT for the item grid. Three columns are derived. The VL_TOTAL alias adds ICMS
    ''' ST, FCP ST and IPI to the stored total. VL_PRODUTO keeps the stored total. VL_LIQUIDO is the
    ''' stored total minus the discount, because inside the SELECT, VL_TOTAL still names the table
    ''' column, not the alias. Example: stored total 100, ICMS ST 5, FCP ST 1, IPI 4, discount 10
    ''' gives VL_TOTAL 110, VL_PRODUTO 100 and VL_LIQUIDO 90.
    ''' </summary>
    Private Function GerarSqlPesquisaitens() As String
        Dim sql As New StringBuilder
        sql.AppendLine("SELECT CD_ID,")
        sql.AppendLine("       CD_ITEM,")
        sql.AppendLine("       CD_MATERIAL,")
        sql.AppendLine("       CD_ALMOXARIFADO,")
        sql.AppendLine("       CD_USUARIO,")
        sql.AppendLine("       CD_USUARIOAT,")
        sql.AppendLine("       DS_MATERIAL,")
        sql.AppendLine("       DS_UNIDADE,")
        sql.AppendLine("       DS_SUBDEPARTAMENTO,")
        sql.AppendLine("       DS_DEPARTAMENTO,")
        sql.AppendLine("       CD_IDENTIFICACAO,")
        sql.AppendLine("       DT_CADASTRO,")
        sql.AppendLine("       DT_ATUALIZACAO,")
        sql.AppendLine("       NR_QUANTIDADE,")
        sql.AppendLine("       VL_UNITARIO,")
        sql.AppendLine(vbTab & "   VL_TOTAL + VL_ICMS_SUBST + VL_FCP_ST + Vl_IPI AS VL_TOTAL,")
        sql.AppendLine("       VL_TOTAL AS VL_PRODUTO,")
        sql.AppendLine("       AL_IPI,")
        sql.AppendLine("       AL_ICMS,")
        sql.AppendLine("       VL_IPI,")
        sql.AppendLine("       VL_ICMS,")
        sql.AppendLine("       CD_ID,")
        sql.AppendLine("       DS_MOTIVO_VL_UNITARIO,")
        sql.AppendLine("       CD_LOTE,")
        sql.AppendLine("       DS_LOTE,")
        sql.AppendLine("       VL_DESCONTO,")
        sql.AppendLine("       PR_LUCRO_CALCULADO,")
        sql.AppendLine("       PR_DESCONTO,")
        sql.AppendLine("       DS_OBS,")
        sql.AppendLine("       X_PROMOCAO,")
        sql.AppendLine("       CD_TABELA_PRECO,")
        sql.AppendLine("       (VL_TOTAL - VL_DESCONTO) AS VL_LIQUIDO,")
        sql.AppendLine("       VL_MARGEM_CALCULADA,")
        sql.AppendLine("       PR_MARGEM_CALCULADA,")
        sql.AppendLine("       DT_ENTREGA,")
        sql.AppendLine("       DS_LOGIN_AUTORIZOU_DESCONTO,")
        sql.AppendLine("       VL_BASE_ICMS,")
        sql.AppendLine("       VL_BASE_ICMS_SUBST,")
        sql.AppendLine("       VL_ICMS_SUBST,")
        sql.AppendLine("       CD_INTELIGENTE,")
        sql.AppendLine("       VL_UNITARIO_MOEDA,")
        sql.AppendLine("       VL_TOTAL_MOEDA,")
        sql.AppendLine("       DS_MARCA,")

        'IBS E CBS RFB
        sql.AppendLine("       VL_BASE_IMPOSTO_SELETIVO,")
        sql.AppendLine("       VL_IMPOSTO_SELETIVO,")
        sql.AppendLine("       VL_BASE_CBS,")
        sql.AppendLine("       VL_CBS,")
        sql.AppendLine("       VL_IBS_ESTADUAL,")
        sql.AppendLine("       VL_IBS_MUNICIPAL,")
        sql.AppendLine("       AL_CBS,")
        sql.AppendLine("       AL_IBS_ESTADUAL,")
        sql.AppendLine("       AL_IBS_MUNICIPAL,")
        sql.AppendLine("       AL_IMPOSTO_SELETIVO,")
        sql.AppendLine("       AL_REDUCAO_IBS_ESTADUAL,")
        sql.AppendLine("       AL_REDUCAO_IBS_MUNICIPAL,")
        sql.AppendLine("       AL_REDUCAO_CBS,")
        sql.AppendLine("       VL_BASE_IBS_ESTADUAL,")
        sql.AppendLine("       VL_BASE_IBS_MUNICIPAL,")
        sql.AppendLine("       CD_CST_IBS_CBS,")
        sql.AppendLine("       CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS,")
        sql.AppendLine("       AL_EFETIVA_CBS,")
        sql.AppendLine("       AL_EFETIVA_IBS_ESTADUAL,")
        sql.AppendLine("       AL_EFETIVA_IBS_MUNICIPAL")
        sql.AppendLine("FROM DBO.SEL_ORCAMENTOS_ITENS")
        ' Val turns the box text into a number, so the value spliced into the SQL is numeric. Text
        ' that does not start with digits becomes 0, and "12a" becomes 12.
        sql.AppendLine(String.Format("WHERE (CD_ORCAMENTO = {0})", Val(ed_Orcamento.Text)))
        ' The CD_ITEM ordering fixes the grid row order that Linha_Atual indexes into.
        sql.AppendLine("ORDER BY CD_ITEM")
        Return sql.ToString
    End Function

    ''' <summary>
    ''' Returns the total cost of the quote as a string: the sum of VL_CUSTO_FINAL × NR_QUANTIDADE
    ''' over its items. Example: rows (10.5, 2) and (4, 3) give 21 + 12 = 33. If the query or a
    ''' conversion fails, the error is reported and the running total reached so far is returned.
    ''' </summary>
    Private Function Calcula_Custo_Item() As String

        ' Starts as "0" so CDbl on the first pass and the caller's CDbl both get a number even
        ' when the quote has no items.
        Dim vl_custo_total As String = 0

        Try

            Dim SQL_Itens As String = String.Empty
            Dim ReCg_Itens As New Recordset

            With ReCg_Itens
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()

                ' The quote is read from ed_Orcamento again, so it must not change between the
                ' grid query and this one for cost and net to describe the same items.
                SQL_Itens = " SELECT VL_CUSTO_FINAL, NR_QUANTIDADE " &
                            " FROM DBO.SEL_ORCAMENTOS_ITENS " &
                            " WHERE CD_ORCAMENTO = " & Val(ed_Orcamento.Text) &
                            " ORDER BY CD_ITEM"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, ReCg_Itens, SQL_Itens)

                If .RecordCount > 0 Then

                    Do While Not .EOF

                        ' Each value is turned to text and its dots are replaced with commas
                        ' before the implicit numeric conversion in the multiplication. That way a
                        ' dot-decimal string still parses where the comma is the decimal
                        ' separator.
                        vl_custo_total = CDbl(vl_custo_total) + (Replace(.Fields("VL_CUSTO_FINAL").Value, ".", ",") * Replace(.Fields("NR_QUANTIDADE").Value, ".", ","))

                        .MoveNext()

                    Loop

                End If

            End With
            ' Closed after the With block, whether or not any row was read.
            ReCg_Itens.Close()
            ReCg_Itens = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

        Return vl_custo_total

    End Function

    ''' <summary>
    ''' Renumbers CD_ITEM from 1 in the order the recordset returns the rows; the SELECT orders
    ''' them by CD_ITEM.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try

            ' The client-side cursor loads every row before the loop, so the UPDATEs below do not
            ' disturb the set being walked.
            Dim Recordset As New Recordset
            Dim SQL As String

            With Recordset

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                SQL = "SELECT * FROM DBO.TBL_ORCAMENTOS_ITENS WHERE (CD_ORCAMENTO = " & Val(ed_Orcamento.Text) & ") ORDER BY CD_ITEM"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Recordset, SQL)

                SQL = String.Empty

                If .RecordCount > 0 Then

                    Dim Contador As Integer

                    Contador = 1

                    .MoveFirst()

                    ' Each row is updated by its old CD_ITEM. Walking in ascending order, the new
                    ' number never exceeds the old one, and any row already holding that number
                    ' has already been moved. As long as old numbers are distinct, two rows are
                    ' never merged. Example: items 2, 5, 9 become 1, 2, 3.
                    Do While Not .EOF

                        CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS_ITENS " &
                                        "SET CD_ITEM = " & Contador & " " &
                                        "WHERE (CD_ORCAMENTO = " & Val(ed_Orcamento.Text) & ") " &
                                        "AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        Contador = Contador + 1

                        .MoveNext()

                    Loop

                End If

                .Close()
                Recordset = Nothing

            End With
            ' Called once after every renumbering UPDATE, with a filter on the same table and
            ' quote, so it runs against the final numbering. It also runs when the quote has no
            ' items.
            GravarMD5(String.Format("CD_ORCAMENTO = {0}", Val(ed_Orcamento.Text)), "TBL_ORCAMENTOS_ITENS", "")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets header alignment and visibility by column name on each tab's grid, then turns off
    ''' automatic column generation. A name not present in a grid throws, and every later line,
    ''' including the AutoGenerateColumns settings, is skipped through the Catch.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            'Aba detalhamento
            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_LIQUIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_DESCONTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("DS_UNIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DT_ENTREGA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_ALMOXARIFADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            'Aba Ultimos Orçamentos
            dgv_Ultimos_Orcamentos.Columns("DT_EMISSAO_ULTIMOS_ORCAMENTOS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Ultimos_Orcamentos.Columns("VL_UNITARIO_ULTIMOS_ORCAMENTOS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Ultimos_Orcamentos.Columns("NR_QUANTIDADE_ULTIMOS_ORCAMENTOS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Ultimos_Orcamentos.Columns("VL_TOTAL_ULTIMOS_ORCAMENTOS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Ultimos_Orcamentos.Columns("VL_TOTAL_ULTIMOS_ORCAMENTOS").Visible = True

            'Aba Orçamentos Clientes
            dgv_Orcamentos_Clientes.Columns("DT_EMISSAO_ORCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Orcamentos_Clientes.Columns("DS_STATUS_ORCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Orcamentos_Clientes.Columns("VL_TOTAL_ORCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            'Aba Ultima Venda 
            dgv_UltimaVenda.Columns("DS_ENTIDADE_ULTIMA_NF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_UltimaVenda.Columns("DT_EMISSAO_ULTIMA_NF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_UltimaVenda.Columns("VL_UNITARIO_ULTIMA_NF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_UltimaVenda.Columns("NR_QUANTIDADE_ULTIMA_NF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_UltimaVenda.Columns("VL_TOTAL_ULTIMA_NF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_UltimaVenda.Columns("VL_TOTAL_ULTIMA_NF").Visible = True

            'Aba Ordem Compra

            dgv_OrdemCompra.Columns("CD_ORDEM_COMPRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_OrdemCompra.Columns("CD_ORDEM_COMPRA").Visible = True
            dgv_OrdemCompra.Columns("CD_ENTIDADE_OC").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_OrdemCompra.Columns("CD_ENTIDADE_OC").Visible = True
            dgv_OrdemCompra.Columns("DS_ENTIDADE_OC").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_OrdemCompra.Columns("DS_ENTIDADE_OC").Visible = True

            dgv_OrdemCompra.Columns("CD_MATERIAL_OC").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_OrdemCompra.Columns("CD_MATERIAL_OC").Visible = True
            dgv_OrdemCompra.Columns("DS_MATERIAL_OC").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_OrdemCompra.Columns("DS_MATERIAL_OC").Visible = True

            dgv_OrdemCompra.Columns("NR_QUANTIDADE_OC").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_OrdemCompra.Columns("NR_QUANTIDADE_OC").Visible = True
            dgv_OrdemCompra.Columns("DT_ENTREGA_OC").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_OrdemCompra.Columns("DT_ENTREGA_OC").Visible = True

            'Altera modo se carregamento das colunas
            dgv_Detalhamento.AutoGenerateColumns = False
            dgv_Historico_Alteracoes.AutoGenerateColumns = False
            dgv_Contas_AReceber.AutoGenerateColumns = False
            dgv_Ultimos_Orcamentos.AutoGenerateColumns = False
            dgv_Orcamentos_Clientes.AutoGenerateColumns = False
            dgv_Pedidos_Itens.AutoGenerateColumns = False
            dgv_UltimaVenda.AutoGenerateColumns = False
            dgv_OrdemCompra.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the permission and limit fields of the logged-in user (Codigo_Usuario) into
    ''' form-level fields read elsewhere on the form. If no user row comes back, reading Fields at
    ''' EOF throws, and the fields keep their previous values.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Usuario()
        Try

            ' Progress text goes to the main window's status bar, unlike the item and company
            ' loaders, which use this form's st_Status.
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações do Usuário."
            Application.DoEvents()

            Dim Recordset As New Recordset
            Dim SQL As String = ""

            With Recordset

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                SQL = "SELECT X_PERMITIR_INFORMAR_ALMOXARIFADO, " &
                      "       X_ALTERA_VALOR_ORCAMENTO, " &
                      "       PR_MAXIMO_DESCONTO_SAIDAS, " &
                      "       X_EXIBIR_MEDIA_LUCRO_MARGEM, " &
                      "       X_AUTORIZA_VALOR_INFERIOR_MINIMO_CARTEIRA " &
                      "FROM DBO.TBL_USUARIOS " &
                      "WHERE CD_CODUSUARIO = " & Codigo_Usuario

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Recordset, SQL)

                SQL = String.Empty

                ' Values are assigned straight from the fields, with no DBNull check. A null
                ' column therefore stops the remaining assignments through the Catch.
                X_Altera_Valor_Orcamento = .Fields("X_ALTERA_VALOR_ORCAMENTO").Value
                Pr_Maximo_Desconto_Usuario = .Fields("PR_MAXIMO_DESCONTO_SAIDAS").Value
                X_Permitir_Usuario_Almoxarifado = .Fields("X_PERMITIR_INFORMAR_ALMOXARIFADO").Value
                exibirMediaMargemLucro = .Fields("X_EXIBIR_MEDIA_LUCRO_MARGEM").Value
                autorizaValorInferiorMinimoCarteira = .Fields("X_AUTORIZA_VALOR_INFERIOR_MINIMO_CARTEIRA").Value

                .Close()
                Recordset = Nothing

            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the company's lot and warehouse control flags for Codigo_Empresa. The lot flag is
    ''' stored twice, as the 1/0 number Usa_Controle_por_Lote and as the raw field value in
    ''' UsaControleLote.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try

            st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            Application.DoEvents()

            Dim Recordset As New Recordset
            Dim SQL As String = ""

            With Recordset

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                SQL = "SELECT X_USA_CONTROLE_LOTES, " &
                      "       X_USA_CONTROLE_ALMOXARIFADO, " &
                      "       X_USA_CONTROLE_LOTES " &
                      "FROM DBO.TBL_EMPRESAS " &
                      "WHERE CD_EMPRESA = " & Codigo_Empresa

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Recordset, SQL)

                SQL = String.Empty

                ' The bit field is mapped to 1 or 0, so code that tests these controls numerically
                ' gets an integer rather than a Boolean.
                If .Fields("X_USA_CONTROLE_LOTES").Value = True Then
                    Usa_Controle_por_Lote = 1
                Else
                    Usa_Controle_por_Lote = 0
                End If

                If .Fields("X_USA_CONTROLE_ALMOXARIFADO").Value = True Then
                    Usa_Controle_por_Almoxarifado = 1
                Else
                    Usa_Controle_por_Almoxarifado = 0
                End If

                UsaControleLote = .Fields("X_USA_CONTROLE_LOTES").Value

                .Close()
                Recordset = Nothing

            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
