' Fills the invoice item editor from the database and keeps the items grid of the current invoice
' in step. The lookups for ICMS reduction, salesperson and price table read the product, customer
' and header fields from the default instance of frm_Notas_Faturamento and write their results
' into this form's text boxes. The grid is rebound from the SQL that GerarSqlPesquisaItens builds.
' The saved row and scroll position in Linha_Atual and iTopRow are then restored. Atualiza_Item
' renumbers the stored items of the current invoice. All methods except ObterTabelaPreco send
' exceptions to Trata_Erros instead of rethrowing.
Imports System.ComponentModel
Imports System.Text
Imports ADODB
Imports Mivorio.Empresarial.Entities.Estoque
Imports Mivorio.Empresarial.Negocios.Estoque

Partial Public Class frm_Notas_Faturamento_Itens
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Sets txt_PrReducao only when TBL_MATERIAIS_TIPOS_ALIQUOTAS_REDUCAO has a row for the
    ''' product's type and the destination UF. In every other case the box keeps whatever value it
    ''' already had.
    ''' </summary>
    Private Sub Get_Reducao_ICMS_Tipo()

        Try

            ' The product code goes unquoted into the filter below, so a non-numeric code exits
            ' here without a message or a status change.
            If IsNumeric(txt_Produto.Text) = False Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Buscando Tipo do Produto."
            ' DoEvents lets the status label repaint before the blocking query runs. The same
            ' pattern repeats before each lookup in this file.
            Application.DoEvents()

            Dim Tipo As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_TIPO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")

            st_Status.Text = "Aguarde... Buscando UF do Cliente."
            Application.DoEvents()

            Dim Ds_UF As String = ""
            ' When index 1 is chosen in the header's destination combo, the branch's own UF in
            ' Ds_UF_Filial is used. Otherwise the customer's UF is read through the view for the
            ' header's CD_LANCAMENTO.
            If frm_Notas_Faturamento.cmb_Nr_Destino_Operacao.SelectedIndex = 1 Then
                Ds_UF = Ds_UF_Filial
            Else
                Ds_UF = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_UF", "SEL_PESQUISA_UF_CLIENTE_NOTA_FATURAMENTO", "CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text, "", "")
            End If

            ' When the material has no numeric type, for example when the lookup returns nothing
            ' usable, no reduction is looked up.
            If IsNumeric(Tipo) Then
                st_Status.Text = "Aguarde... Verificando se Configuração de Redução de ICMS."
                Application.DoEvents()

                ' Doubling apostrophes keeps the UF inside its quoted literal in both filters
                ' below. A value with one apostrophe ends up with two.
                Ds_UF = Ds_UF.Replace("'", "''")

                ' The count is checked first so the field is read only when a matching row exists.
                If Busca_Count("TBL_MATERIAIS_TIPOS_ALIQUOTAS_REDUCAO", "CD_TIPO = " & Tipo & " AND DS_UF = '" & Ds_UF & "'") > 0 Then
                    st_Status.Text = "Aguarde... Buscando Redução de Icms."
                    Application.DoEvents()

                    txt_PrReducao.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_RED_ICMS", "TBL_MATERIAIS_TIPOS_ALIQUOTAS_REDUCAO", "CD_TIPO = " & Tipo & " AND DS_UF = '" & Ds_UF & "'", "", "")

                End If

            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Fills txt_Vendedor and lbl_Vendedor from the customer typed in the header, and only when the
    ''' customer's salesperson may access the current branch. When no row qualifies, both controls
    ''' are left unchanged.
    ''' </summary>
    Private Sub Get_Vendedor_Cliente()

        Try

            Dim rsTemp As New ADODB.Recordset
            Dim Cmd As String
            With rsTemp

                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount report the real row count, which the
                ' check below relies on.
                .CursorLocation = CursorLocationEnum.adUseClient

                ' The inner join excludes customers without a salesperson, so CD_VENDEDOR is never
                ' null when a row returns. The salesperson qualifies only when DS_FILIAIS_ACESSO
                ' is null, equals Codigo_Filial, or holds Codigo_Filial as a whole semicolon-separated entry.
                Cmd = "SELECT DBO.TBL_ENTIDADES.CD_ENTIDADE, DBO.TBL_ENTIDADES.CD_VENDEDOR, TBL_ENTIDADES_1.DS_ENTIDADE " &
                     "FROM DBO.TBL_ENTIDADES " &
                     "INNER JOIN DBO.TBL_ENTIDADES AS TBL_ENTIDADES_1 ON DBO.TBL_ENTIDADES.CD_VENDEDOR = TBL_ENTIDADES_1.CD_ENTIDADE " &
                     "WHERE (DBO.TBL_ENTIDADES.CD_ENTIDADE = " & Valor_Inteiro_Sql(frm_Notas_Faturamento.txt_Cliente.Text) & ") " &
                     "AND (TBL_ENTIDADES_1.DS_FILIAIS_ACESSO IS NULL OR " &
                     "TBL_ENTIDADES_1.DS_FILIAIS_ACESSO = '" & Codigo_Filial & "' OR " &
                     "TBL_ENTIDADES_1.DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & ";%' OR " &
                     "TBL_ENTIDADES_1.DS_FILIAIS_ACESSO LIKE '" & Codigo_Filial & ";%' OR " &
                     "TBL_ENTIDADES_1.DS_FILIAIS_ACESSO LIKE '%;" & Codigo_Filial & "')"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsTemp, Cmd)

                Cmd = String.Empty

                If .RecordCount > 0 Then

                    ' Only the first row is read. Its CD_VENDEDOR and the salesperson's name come
                    ' from the self-join.
                    txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                    lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value

                    Dim ex1 As New CancelEventArgs
                    ' The Validating handler is called directly with a new CancelEventArgs, so the
                    ' same checks as manual entry run. Any Cancel it sets is not looked at here.
                    Call txt_Vendedor_Validating(Me, ex1)

                End If

                .Close()

            End With
            rsTemp = Nothing

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Rebinds dgv_Detalhamento to the items of the invoice in ed_Lancamento through a fresh
    ''' DataSet and BindingSource. Afterwards it restores the selection and scroll position saved in
    ''' Linha_Atual and iTopRow.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try

            Dim ds_End As New DataSet
            Dim TabelaItens As New BindingSource

            ' The SQL is built before Loading_Inicia. A non-integer ed_Lancamento therefore throws
            ' into the Catch before the loading indicator starts.
            Dim strSql As String = GerarSqlPesquisaItens()

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Loading_Inicia(False)

            ' Set_Data_Pesquisa fills ds_End under the table name SEL_NOTAS_FATURAMENTO_ITENS,
            ' which the binding below looks up by that name.
            Set_Data_Pesquisa(strSql, ds_End, "SEL_NOTAS_FATURAMENTO_ITENS", Nothing)

            TabelaItens.DataSource = ds_End
            TabelaItens.DataMember = ds_End.Tables("SEL_NOTAS_FATURAMENTO_ITENS").TableName

            dgv_Detalhamento.DataSource = TabelaItens
            ' Linha_Atual and iTopRow restore the selected row and scroll position. A saved row past
            ' the end selects the last row, and an iTopRow past the end is not applied.
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
                ' An empty result resets the saved row to 0, so the next reload starts from the
                ' top.
                Linha_Atual = 0
            ElseIf dgv_Detalhamento.RowCount > 0 Then

                dgv_Detalhamento.ClearSelection()
                ' For example, a saved Linha_Atual of 7 with 5 rows becomes 4, the last index.
                If Linha_Atual >= dgv_Detalhamento.RowCount Then Linha_Atual = dgv_Detalhamento.RowCount - 1
                If Linha_Atual >= 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False

                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                    dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True

                    If iTopRow < dgv_Detalhamento.RowCount Then dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
                End If
            End If
            ' Ends the loading indicator that Loading_Inicia started above.
            Loading_Fim(False)

            Dim Filtro As String = String.Empty
            st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub


    ''' <summary>
    ''' Builds the item query for the current invoice from the view, ordered by CD_ITEM so grid
    ''' order matches item numbers. Some columns are computed or renamed in the query, so the grid's
    ''' VL_TOTAL and DS_EXTENSAO_CONTABIL differ from the stored columns of the same name.
    ''' </summary>
    Private Function GerarSqlPesquisaItens() As String

        Dim strSQL As New StringBuilder

        strSQL.AppendLine("SELECT CD_ID,")
        strSQL.AppendLine("       CD_LANCAMENTO,")
        strSQL.AppendLine("       CD_ITEM,")
        strSQL.AppendLine("       CD_MATERIAL,")
        strSQL.AppendLine("       CD_IDENTIFICACAO,")
        strSQL.AppendLine("       CD_CME,")
        strSQL.AppendLine("       CD_VENDEDOR,")
        strSQL.AppendLine("       CD_USUARIO,")
        strSQL.AppendLine("       CD_USUARIOAT,")
        strSQL.AppendLine("       DS_MATERIAL,")
        strSQL.AppendLine("       DS_UNIDADE,")
        strSQL.AppendLine("       DS_SITTRIBUTARIA,")
        strSQL.AppendLine("       DS_NATUREZA,")
        strSQL.AppendLine("       DS_CFOP,")
        strSQL.AppendLine("       DS_CME,")
        strSQL.AppendLine("       NR_QUANTIDADE,")
        strSQL.AppendLine("       VL_UNITARIO,")
        ' The grid's VL_TOTAL adds substitution ICMS, FCP ST and IPI to the product value, while
        ' the raw value stays available as VL_PRODUTO. For example, 100 + 10 + 2 + 5 gives 117.
        strSQL.AppendLine(vbTab & "   VL_TOTAL + VL_ICMS_SUBST + VL_FCP_ST + Vl_IPI AS VL_TOTAL,")
        strSQL.AppendLine("       VL_TOTAL AS VL_PRODUTO,")
        ' The net value subtracts both the item discount and the apportioned discount. For
        ' example, 100 − 3 − 2 gives 95.
        strSQL.AppendLine("       (VL_TOTAL - VL_DESCONTO_ITEM - VL_DESCONTO_RATEADO) AS VL_LIQUIDO,")
        strSQL.AppendLine("       PR_DESCONTO,")
        strSQL.AppendLine("       VL_DESCONTO_ITEM,")
        strSQL.AppendLine("       VL_DESCONTO_RATEADO,")
        strSQL.AppendLine("       Al_ICMS,")
        strSQL.AppendLine("       Al_ICMS_SUBST,")
        strSQL.AppendLine("       AL_MARGEM_SUBST,")
        strSQL.AppendLine("       AL_IPI,")
        strSQL.AppendLine("       PR_REDUCAO,")
        strSQL.AppendLine("       PR_COMISSAO,")
        strSQL.AppendLine("       VL_BASE_ICMS,")
        strSQL.AppendLine("       VL_BASE_ICMS_SUBST,")
        strSQL.AppendLine("       VL_ICMS,")
        strSQL.AppendLine("       VL_ICMS_SUBST,")
        strSQL.AppendLine("       Vl_IPI,")
        strSQL.AppendLine("       Vl_PIS,")
        strSQL.AppendLine("       Vl_COFINS,")
        strSQL.AppendLine("       VL_COMISSAO,")
        strSQL.AppendLine("       VL_FRETE,")
        strSQL.AppendLine("       VL_SEGURO,")
        strSQL.AppendLine("       VL_OUTRAS,")
        strSQL.AppendLine("       CD_ID,")
        strSQL.AppendLine("       DT_CADASTRO,")
        strSQL.AppendLine("       DT_ATUALIZACAO,")
        strSQL.AppendLine("       DS_VENDEDOR,")
        strSQL.AppendLine("       DS_LOGIN,")
        strSQL.AppendLine("       DS_LOGINAT,")
        strSQL.AppendLine("       NR_QUANTIDADE_ENTREGUE,")
        strSQL.AppendLine("       CD_LOTE,")
        strSQL.AppendLine("       DS_LOTE,")
        strSQL.AppendLine("       DS_INFO_ADICIONAL_NFE,")
        strSQL.AppendLine("       DS_MOTIVO_VL_UNITARIO,")
        strSQL.AppendLine("       CD_CONTA_CTB,")
        strSQL.AppendLine("       CD_CLIENTE,")
        strSQL.AppendLine("       CD_EMPRESA,")
        strSQL.AppendLine("       CD_FILIAL,")
        strSQL.AppendLine("       DT_EMISSAO,")
        strSQL.AppendLine("       X_VENDA_ORDEM,")
        strSQL.AppendLine("       CD_ENTIDADE_VENDA_ORDEM,")
        strSQL.AppendLine("       DS_ENTIDADE_VENDA_ORDEM,")
        strSQL.AppendLine("       X_MOVIMENTA_LIMITE_CREDITO,")
        strSQL.AppendLine("       VL_UNITARIO_MOEDA,")
        strSQL.AppendLine("       VL_TOTAL_MOEDA,")
        strSQL.AppendLine("       VL_UNITARIO_PAUTA_FILIAL,")
        strSQL.AppendLine("       VL_UNITARIO_PAUTA_ENTIDADE,")
        strSQL.AppendLine("       CD_UNIDADE_CONVERSAO,")
        strSQL.AppendLine("       NR_QUANTIDADE_CONVERTIDA,")
        strSQL.AppendLine("       VL_UNITARIO_CONVERTIDO,")
        strSQL.AppendLine("       DS_UNIDADE_CONVERSAO,")
        strSQL.AppendLine("       NR_FATOR_CONVERSAO,")
        strSQL.AppendLine("       X_EXPORTACAO,")
        strSQL.AppendLine("       X_PROMOCAO,")
        strSQL.AppendLine("       CD_TABELA_PRECO,")
        strSQL.AppendLine("       DS_TABELA_PRECO,")
        strSQL.AppendLine("       VL_OUTRAS_ICMS,")
        strSQL.AppendLine("       VL_ISENTAS_ICMS,")
        strSQL.AppendLine("       CD_CONTA_GERENCIAL_SAIDA,")
        strSQL.AppendLine("       CD_CONTA_GERENCIAL_ENTRADA,")
        strSQL.AppendLine("       CD_CENTRO_CUSTO_VENDA,")
        strSQL.AppendLine("       CD_CENTRO_CUSTO_COMPRA,")
        strSQL.AppendLine("       VL_TOTAL_NF,")
        strSQL.AppendLine("       VL_PRODUTOS,")
        strSQL.AppendLine("       VL_SERVICOS,")
        strSQL.AppendLine("       NR_MARGEM_ST_MATERIAL,")
        strSQL.AppendLine("       AL_ICMS_DENTRO_UF_MATERIAL,")
        strSQL.AppendLine("       X_IPI_BICMS,")
        strSQL.AppendLine("       X_IPI_BICMSST,")
        strSQL.AppendLine("       CD_NCM,")
        strSQL.AppendLine("       CASE")
        ' A payment type of 0 takes the cash-sale accounting extension. Any other value, including
        ' NULL, falls to ELSE.
        strSQL.AppendLine("           WHEN CD_TIPO_PAGAMENTO = 0 THEN DS_EXTENSAO_CONTABIL_AVISTA")
        strSQL.AppendLine("           ELSE DS_EXTENSAO_CONTABIL")
        strSQL.AppendLine("       END AS DS_EXTENSAO_CONTABIL,")
        strSQL.AppendLine("       DS_LOGIN_USUARIO_AUTORIZOU_DESCONTO,")
        strSQL.AppendLine("       CD_ALMOXARIFADO,")
        strSQL.AppendLine("       VL_IMPOSTO_SELETIVO,")
        strSQL.AppendLine("       VL_IBS_MUNICIPAL,")
        strSQL.AppendLine("       VL_IBS_ESTADUAL,")
        strSQL.AppendLine("       VL_CBS")
        strSQL.AppendLine("FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS")
        ' Valor_Inteiro_Sql throws on a non-integer invoice code, so no SQL is produced for bad
        ' input.
        strSQL.AppendLine($"WHERE (CD_LANCAMENTO = {Valor_Inteiro_Sql(ed_Lancamento.Text)})")
        strSQL.AppendLine("ORDER BY CD_ITEM")

        Return strSQL.ToString()

    End Function

    ''' <summary>
    ''' Renumbers the stored items of the current invoice to 1..n in their current CD_ITEM order. It
    ''' applies the same renumbering to TBL_CUSTOS_DESDOBRADOS so costs stay attached to their
    ''' items. For example, items 1, 3 and 4 become 1, 2 and 3.
    ''' </summary>
    Private Sub Atualiza_Item()

        Try

            Dim rsTemp As New Recordset
            Dim Cmd As String
            Dim Lancamento As String = Valor_Inteiro_Sql(ed_Lancamento.Text)

            With rsTemp

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                st_Status.Text = "Aguarde... Atualizando Itens."
                Application.DoEvents()

                ' The client-side recordset is a snapshot, so the UPDATEs below do not change the
                ' old CD_ITEM values read from it.
                Cmd = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_ITENS WHERE (CD_LANCAMENTO = " & Lancamento & ") ORDER BY CD_ITEM"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, rsTemp, Cmd)

                Cmd = String.Empty

                If .RecordCount > 0 Then

                    Dim Cont As Integer = 1

                    .MoveFirst()
                    ' With distinct CD_ITEM values of 1 or more read in ascending order, each new
                    ' number Cont is never larger than the old one. It therefore never matches a
                    ' row that has not been renumbered yet.
                    Do While Not .EOF

                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_ITENS SET CD_ITEM = " & Cont & " WHERE (CD_LANCAMENTO = " & Lancamento & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        ' The cost rows are matched on the same old item number before Cont
                        ' advances, so both tables receive the same new number.
                        CnBanco.Execute("UPDATE TBL_CUSTOS_DESDOBRADOS SET CD_ITEM = " & Cont & " WHERE (CD_LANCAMENTO = " & Lancamento & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        Cont += 1
                        .MoveNext()

                    Loop

                    ' GravarMD5 runs once, after all rows are renumbered. It takes the invoice
                    ' filter and the table name, and it runs only when the invoice had items.
                    GravarMD5(String.Format("CD_LANCAMENTO = {0}", Lancamento), "TBL_NOTAS_FATURAMENTO_ITENS", "")

                End If

                .Close()

            End With
            rsTemp = Nothing

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Parses the text as a Long with invariant culture and returns its canonical form, so only an
    ''' integer literal is concatenated into SQL. For example, " 0042 " gives "42" and "-7" gives
    ''' "-7". Text such as "12a" or "" throws FormatException, and values beyond the Long range
    ''' throw OverflowException.
    ''' </summary>
    Private Shared Function Valor_Inteiro_Sql(ByVal Texto As String) As String
        Return Long.Parse(Texto, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Looks up columns by name, so it must run after the grid is bound. A missing column yields
    ''' Nothing, and the resulting exception skips every line after it, including the
    ''' AutoGenerateColumns change.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Detalhamento.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            dgv_Detalhamento.Columns("DS_UNIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Detalhamento.Columns("DS_CFOP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_EXTENSAO_CONTABIL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_SITTRIBUTARIA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Detalhamento.Columns("CD_CME").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_CME").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            dgv_Detalhamento.Columns("CD_NCM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Detalhamento.Columns("CD_CONTA_CTB").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Detalhamento.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_UNITARIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_DESCONTO_RATEADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_ICMS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_OUTRAS_ICMS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_ISENTAS_ICMS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Detalhamento.Columns("DS_UNIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Once the columns exist, turning off AutoGenerateColumns keeps later rebinds from
            ' regenerating them and losing these header styles.
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the unit price, the discount and, when positive, the commission from the customer's
    ''' price table for the product. There is no Try here, so a non-integer customer, payment-term
    ''' or portfolio field in the header makes CInt throw to the caller.
    ''' </summary>
    Private Sub ObterTabelaPreco()

        If Not IsNumeric(txt_Produto.Text) Then Exit Sub

        st_Status.Text = "Aguarde... Pesquisando Tabela de Preço do Cliente."
        Application.DoEvents()

        Dim servico As New TabelaPrecoServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)
        Dim registro As TabelaPreco.DadosTabelaPrecoItens

        registro = servico.ObterTabelaPrecoItemNotaFiscal(frm_Notas_Faturamento.txt_Tabela_Preco.Text, CInt(frm_Notas_Faturamento.txt_Cliente.Text), Codigo_Empresa, Codigo_Filial, CInt(txt_Produto.Text), CInt(frm_Notas_Faturamento.txt_FrPagto.Text), CInt(frm_Notas_Faturamento.txt_Carteira.Text))

        ' A zero unit price counts as no price found, and every field keeps its previous value.
        If Not IsNothing(registro) AndAlso Not registro.ValorUnitario = 0 Then

            lbl_Tabela_Preco.Text = registro.CodigoTabelaPreco

            ' The table code is stored in Cod_Tabela_Preco_Validar as well as shown in
            ' lbl_Tabela_Preco.
            Cod_Tabela_Preco_Validar = registro.CodigoTabelaPreco
            txt_VlUnitario.Text = registro.ValorUnitario
            txt_PrDesconto.Text = registro.PorcentagemDesconto
            ' A commission of zero in the table does not overwrite a commission that is already
            ' filled in.
            If Convert.ToDouble(registro.PorcentagemComissao()) > 0 Then
                txt_PrComissao.Text = registro.PorcentagemComissao
            End If

            ' The text boxes are converted to numbers implicitly. For example, unit 10, quantity 3
            ' and 5% give a discount of 10 × 3 × 0.05 = 1.5. An empty quantity leaves
            ' txt_VlDesconto unchanged.
            If txt_PrDesconto.Text > 0 And txt_NrQuantidade.Text <> "" Then
                txt_VlDesconto.Text = txt_VlUnitario.Text * txt_NrQuantidade.Text * (txt_PrDesconto.Text / 100)
            End If
        End If

        st_Status.Text = "Pronto."
    End Sub

End Class
