' Loads, renumbers and fills in the items of the entry whose code is in ed_Entrada, and works out
' unit conversions for the item being edited. Carrega_Grid_Itens builds its query with
' ObterConsultaNotaFiscalEntradaItens and binds the result to dgv_Detalhamento. It then restores
' the earlier selection from the form-level Linha_Atual and iTopRow, and Alinha_Header relies on
' the columns that binding produced. Every entry code placed in SQL text passes through
' CodigoNumericoSql, which turns it into a plain invariant integer or throws. The two conversion
' methods share the form-level Nr_Fator_Conversao with the conversion labels: a factor of 0 means
' no conversion, and the converted quantity and unit value are computed only when it is positive.
' The methods with a Try block report their errors through Procedures.Trata_Erros instead of
' passing them to the caller.
#Region " Imports "

Imports System.Data.OleDb
Imports System.Net.Mail
Imports System.Text
Imports System.Windows.Forms.VisualStyles.VisualStyleElement


#End Region

Partial Public Class frm_NotaFiscal_Entrada_Itens
    Inherits System.Windows.Forms.Form

#Region " Método Carrega Grid Itens "

    ''' <summary>
    ''' Reloads the item grid for the current entry. The query and a new DataSet go to
    ''' Set_Data_Pesquisa, and the grid is bound through a BindingSource to the table named
    ''' SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS. That call therefore has to leave a table of exactly
    ''' that name, or binding fails and the catch reports it.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try

            Dim DataSet_Itens As New DataSet
            Dim BindingSource_Itens As New BindingSource

            st_Status.Text = "Aguarde... Pesquisando Itens."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            Call Procedures.Loading_Inicia(False)

            Set_Data_Pesquisa(ObterConsultaNotaFiscalEntradaItens(ed_Entrada.Text), DataSet_Itens, "SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", 0)

            BindingSource_Itens.DataSource = DataSet_Itens
            BindingSource_Itens.DataMember = DataSet_Itens.Tables("SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS").TableName
            dgv_Detalhamento.DataSource = BindingSource_Itens

            ' The query already orders by CD_ITEM ascending. When Nr_Ordem_Itens is 1, the
            ' BindingSource sort overrides that order so the highest item number is shown first,
            ' without running a new query.
            If Nr_Ordem_Itens = 1 Then
                BindingSource_Itens.Sort = "CD_ITEM DESC"
            End If

            ' When the entry has no items, its ledger postings with origin code 30 and
            ' CD_LANCAMENTO equal to the entry code are deleted, so an empty grid leaves no such
            ' postings behind.
            If dgv_Detalhamento.RowCount = 0 Then
                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_CONTABIL_LANCAMENTOS_CTB WHERE CD_LANCAMENTO = " & CodigoNumericoSql(ed_Entrada.Text) & " AND CD_ORIGEM = 30")
                st_Status.Text = "Nenhum Registro Localizado."
            ElseIf dgv_Detalhamento.RowCount > 0 Then
                ' When there are rows, the earlier selection is restored: Linha_Atual picks the
                ' row and its first cell, and iTopRow picks the first visible row. A negative
                ' Linha_Atual leaves nothing selected after ClearSelection.
                dgv_Detalhamento.ClearSelection()
                If Linha_Atual >= 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                    dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
                    dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
                End If
            End If

            Call Procedures.Loading_Fim(False)
            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the SELECT over SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS for one entry code, ordered by
    ''' CD_ITEM. Each fragment is added with AppendLine, so the line break separates the last column
    ''' from FROM even though that fragment ends without a space. If the code cannot be parsed, the
    ''' error is reported and the function returns Nothing.
    ''' </summary>
    Private Function ObterConsultaNotaFiscalEntradaItens(codigoEntrada As String) As String
        Try
            Dim comandoSQL As New StringBuilder
            comandoSQL.AppendLine("SELECT CD_ID, CD_ENTRADA, CD_ITEM, CD_MATERIAL, CD_IDENTIFICACAO, CD_CME, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_TOTAL_COMPRA, AL_ICMS, AL_IPI, PR_REDUCAO, CD_SITTRIBUTARIA, ")
            comandoSQL.AppendLine("DS_MATERIAL, DS_UNIDADE, DS_CME, CD_USUARIO, CD_USUARIOAT, DS_LOGIN, DS_LOGINAT, DT_CADASTRO, DT_ATUALIZACAO, CD_ID, VL_CUSTO_COMPRA, CD_CONTA_CONTABIL, CD_HISTORICO, ")
            comandoSQL.AppendLine("DS_CFOP, CD_LOTE, DS_LOTE, PR_DESCONTO, VL_DESCONTO_ITEM, DS_OBS, VL_UNITARIO_MOEDA, VL_TOTAL_MOEDA, VL_OUTROS_CUSTOS, VL_FRETEAP_PIS, VL_FRETEAP_COFINS, VL_FRETEAP_ICMS, ")
            comandoSQL.AppendLine("CD_UNIDADE_CONVERSAO, DS_UNIDADE_CONVERSAO, NR_FATOR_CONVERSAO, NR_QUANTIDADE_CONVERTIDA, VL_OUTRAS_DESPESAS, VL_UNITARIO_CONVERTIDO, AL_ICMS_SUBST, CD_IDENTIFICACAO, ")
            comandoSQL.AppendLine("AL_MARGEM_SUBST, VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_BASE_IPI, VL_ICMS, VL_ICMS_SUBST, VL_IPI, VL_FRETEAP, VL_FRETENF, VL_SEGURO, DS_NATUREZA, VL_COFINS, VL_PIS, VL_CUSTO_FINAL, ")
            comandoSQL.AppendLine("VL_CUSTO_OPERACAO, VL_FUNRURAL, VL_BASE_FUNRURAL, VL_DESCONTO, VL_OUTROS, AL_PIS, AL_COFINS, VL_AJUSTE_BASE_ICMS, VL_AJUSTE_BASE_ICMS_SUBST, VL_AJUSTE_ICMS, VL_AJUSTE_ICMS_SUBST, ")
            comandoSQL.AppendLine("VL_AJUSTE_BASE_IPI, VL_AJUSTE_IPI, VL_UNITARIO_PAUTA_FILIAL, VL_UNITARIO_PAUTA_ENTIDADE, VL_ISENTAS_ICMS, VL_OUTRAS_ICMS, AL_ICMS_ANTIGA, NR_LUCRO_ESTIMADO_PRODUTO, ")
            comandoSQL.AppendLine("NR_LUCRO_MINIMO_ESTIMADO_PRODUTO, DS_SUBGRUPO, NR_LUCRO_ESTIMADO_SUBGRUPO, NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO, CD_CENTRO_CUSTO, CD_CONTA_GERENCIAL_SAIDA, CD_CONTA_GERENCIAL_ENTRADA, ")
            comandoSQL.AppendLine("CD_CENTRO_CUSTO_VENDA, CD_CENTRO_CUSTO_COMPRA, DT_ENTRADA, VL_TOTAL_NF, VL_PRODUTOS, VL_CUSTO_REPOSICAO, VL_VENDA, VL_MINIMO_VENDA, NR_PERCENTUAL_COMISSAO, IM_FOTO, ")
            comandoSQL.AppendLine("AL_IPI_CAD_PRODUTO, AL_ICMS_DENTRO_UF, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_ESTOQUE_MINIMO, NR_ESTOQUE_MAXIMO, NR_DIAS_REPOSICAO, DS_REGRA_CUSTO_FINAL, X_ATUALIZA_VALOR_REPOSICAO, ")
            ' The CASE picks the accounting extension by payment type. CD_TIPO_PAGAMENTO 0 takes
            ' DS_EXTENSAO_CONTABIL_AVISTA, and any other value, NULL included, takes
            ' DS_EXTENSAO_CONTABIL. The alias keeps the column name that Alinha_Header aligns.
            comandoSQL.AppendLine("VL_DESPESAS_ACESSORIAS, CASE WHEN CD_TIPO_PAGAMENTO = 0 THEN DS_EXTENSAO_CONTABIL_AVISTA ELSE DS_EXTENSAO_CONTABIL END AS DS_EXTENSAO_CONTABIL, X_GERAR_IMPOSTOS_RETIDOS, CD_NCM, ")
            comandoSQL.AppendLine("VL_IBS_MUNICIPAL, VL_IBS_ESTADUAL, VL_CBS, VL_IMPOSTO_SELETIVO, VL_FUST, VL_FUNTTEL, VL_DIFERIMENTO_IBS_MUNICIPAL, VL_IBS_MUNICIPAL_REGULAR, VL_DIFERIMENTO_IBS_ESTADUAL, ")
            comandoSQL.AppendLine("VL_IBS_ESTADUAL_REGULAR, VL_DIFERIMENTO_CBS, VL_CBS_REGULAR, CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS")
            comandoSQL.AppendLine("FROM SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS ")
            comandoSQL.AppendLine($"WHERE (CD_ENTRADA = {CodigoNumericoSql(codigoEntrada)}) ORDER BY CD_ITEM")

            Return comandoSQL.ToString()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Normalises a numeric code before it is put into SQL text. Long.Parse with
    ''' NumberStyles.Integer accepts surrounding spaces and a leading sign of the current culture,
    ''' and the result is written with the invariant culture, so " 42 " becomes "42" and "-7" stays
    ''' "-7". Empty or non-numeric text throws FormatException, and a value outside the Long range
    ''' throws OverflowException; the callers' Try blocks catch both.
    ''' </summary>
    Private Function CodigoNumericoSql(valor As String) As String
        Dim codigo As Long = Long.Parse(valor, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.CurrentCulture)
        Return codigo.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Renumbers the items of the current entry as 1..n and carries the same new numbers into the
    ''' TBL_CUSTOS_DESDOBRADOS rows of that entry, so both tables keep matching CD_ITEM values.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            st_Status.Text = "Aguarde... Verificando se Existe Número de Séries Vinculados."
            Application.DoEvents()

            Dim codigoEntrada As String = CodigoNumericoSql(ed_Entrada.Text)

            ' Renumbering is refused as soon as one serial-number row exists for this entry. The
            ' count filters on CD_ENTRADA only, so a single linked item blocks the whole entry.
            If Busca_Count("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE", "CD_ENTRADA = " & codigoEntrada) > 0 Then
                MsgBox("NÚMERO DE ITENS NÃO PODE SER ATUALIZADO!" & vbCrLf & "EXISTEM NÚMEROS DE SÉRIE VINCULADOS.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Atualizando Número dos Itens."
            Application.DoEvents()

            Dim ADODBRecordsetUpdate As New ADODB.Recordset
            Dim SqlUpdate As String
            With ADODBRecordsetUpdate
                .ActiveConnection = ConexaoBd.CnBanco
                ' CursorLocation 3 is adUseClient in ADO; a client-side cursor makes RecordCount
                ' return the real row count tested below.
                .CursorLocation = 3

                ' Rows come in CD_ITEM order, so the new numbers 1..n keep the existing item
                ' order and no row is renumbered onto a number still in use.
                SqlUpdate = "SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE (CD_ENTRADA = " & codigoEntrada & ") ORDER BY CD_ITEM"
                Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, ADODBRecordsetUpdate, SqlUpdate)
                SqlUpdate = String.Empty

                If .RecordCount > 0 Then
                    Dim Contador As Integer = 1

                    .MoveFirst()
                    ' Example: items 2, 5 and 9 become 1, 2 and 3. Each UPDATE finds its row by
                    ' the old CD_ITEM read from this client-side recordset, which was filled
                    ' before the updates and so still holds the old numbers.
                    Do While Not .EOF

                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS SET CD_ITEM = " & Contador & " WHERE (CD_ENTRADA = " & codigoEntrada & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        ' The same old-to-new mapping is applied to TBL_CUSTOS_DESDOBRADOS, where
                        ' the entry code is stored in CD_LANCAMENTO instead of CD_ENTRADA.
                        ConexaoBd.CnBanco.Execute("UPDATE TBL_CUSTOS_DESDOBRADOS SET CD_ITEM = " & Contador & " WHERE (CD_LANCAMENTO = " & codigoEntrada & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        Contador += 1
                        .MoveNext()

                    Loop

                End If

                .Close()
            End With

            ADODBRecordsetUpdate = Nothing

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Método Alinha os Headers "

    ''' <summary>
    ''' Sets header alignment for the grid columns by name: codes and short fields are centred, long
    ''' descriptions are left-aligned, and quantities, values and rates are right-aligned. Each name
    ''' must exist in the bound grid; a missing one makes its line fail, the catch reports it and
    ''' the remaining lines are skipped.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            dgv_Detalhamento.Columns.Item("CD_ITEM").HeaderCell.Style.Alignment = (DataGridViewContentAlignment.MiddleCenter)
            dgv_Detalhamento.Columns.Item("CD_MATERIAL").HeaderCell.Style.Alignment = (DataGridViewContentAlignment.MiddleCenter)
            dgv_Detalhamento.Columns.Item("DS_MATERIAL").HeaderCell.Style.Alignment = (DataGridViewContentAlignment.MiddleLeft)
            dgv_Detalhamento.Columns.Item("DS_UNIDADE").HeaderCell.Style.Alignment = (DataGridViewContentAlignment.MiddleCenter)
            dgv_Detalhamento.Columns.Item("DS_CFOP").HeaderCell.Style.Alignment = (DataGridViewContentAlignment.MiddleCenter)
            dgv_Detalhamento.Columns.Item("DS_EXTENSAO_CONTABIL").HeaderCell.Style.Alignment = (DataGridViewContentAlignment.MiddleCenter)
            dgv_Detalhamento.Columns.Item("CD_SITTRIBUTARIA").HeaderCell.Style.Alignment = (DataGridViewContentAlignment.MiddleCenter)
            dgv_Detalhamento.Columns.Item("CD_CME").HeaderCell.Style.Alignment = (DataGridViewContentAlignment.MiddleCenter)
            dgv_Detalhamento.Columns.Item("DS_CME").HeaderCell.Style.Alignment = (DataGridViewContentAlignment.MiddleLeft)
            dgv_Detalhamento.Columns.Item("CD_NCM").HeaderCell.Style.Alignment = (DataGridViewContentAlignment.MiddleCenter)
            dgv_Detalhamento.Columns.Item("NR_QUANTIDADE").HeaderCell.Style.Alignment = (DataGridViewContentAlignment.MiddleRight)
            dgv_Detalhamento.Columns.Item("VL_UNITARIO").HeaderCell.Style.Alignment = (DataGridViewContentAlignment.MiddleRight)
            dgv_Detalhamento.Columns.Item("VL_UNITARIO_MOEDA").HeaderCell.Style.Alignment = (DataGridViewContentAlignment.MiddleRight)
            dgv_Detalhamento.Columns.Item("VL_TOTAL").HeaderCell.Style.Alignment = (DataGridViewContentAlignment.MiddleRight)
            dgv_Detalhamento.Columns.Item("VL_TOTAL_MOEDA").HeaderCell.Style.Alignment = (DataGridViewContentAlignment.MiddleRight)
            dgv_Detalhamento.Columns.Item("VL_OUTRAS_ICMS").HeaderCell.Style.Alignment = (DataGridViewContentAlignment.MiddleRight)
            dgv_Detalhamento.Columns.Item("VL_ISENTAS_ICMS").HeaderCell.Style.Alignment = (DataGridViewContentAlignment.MiddleRight)
            dgv_Detalhamento.Columns.Item("AL_ICMS").HeaderCell.Style.Alignment = (DataGridViewContentAlignment.MiddleRight)
            dgv_Detalhamento.Columns.Item("AL_IPI").HeaderCell.Style.Alignment = (DataGridViewContentAlignment.MiddleRight)
            dgv_Detalhamento.Columns.Item("VL_DESCONTO").HeaderCell.Style.Alignment = (DataGridViewContentAlignment.MiddleRight)
            dgv_Detalhamento.Columns.Item("VL_FRETENF").HeaderCell.Style.Alignment = (DataGridViewContentAlignment.MiddleRight)
            dgv_Detalhamento.Columns.Item("VL_FRETEAP").HeaderCell.Style.Alignment = (DataGridViewContentAlignment.MiddleRight)

            ' Switched off only after the columns exist, so the generated columns stay and a later
            ' change of DataSource does not generate columns again.
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Método Pega Valor Última Compra "

    ''' <summary>
    ''' Fills txt_VlUnitario with the unit value of the product's most recent purchase. The view is
    ''' read in DT_EMISSAO descending order and only the first row is used, so among several
    ''' purchases the latest issue date wins. When there are no rows, the typed value is left
    ''' unchanged.
    ''' </summary>
    Private Sub Get_Valor_Ultima_Compra()
        Try
            ' The product code is placed in the SQL as typed, so anything IsNumeric rejects ends
            ' the lookup here.
            If Not IsNumeric(txt_Produto.Text) Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Pesquisando Valor Última Compra."
            Application.DoEvents()

            Dim ADODBRecordsetUltimaCompra As New ADODB.Recordset
            Dim SqlUltimaCompra As String

            With ADODBRecordsetUltimaCompra
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3

                SqlUltimaCompra = "SELECT VL_UNITARIO FROM DBO.SEL_COMPRAS_COTACAO_ULTIMAS_COMPRAS WHERE (CD_MATERIAL = " & txt_Produto.Text & ") ORDER BY DT_EMISSAO DESC"
                Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, ADODBRecordsetUltimaCompra, SqlUltimaCompra)
                SqlUltimaCompra = String.Empty

                If .RecordCount > 0 Then
                    txt_VlUnitario.Text = .Fields("VL_UNITARIO").Value
                    Call Formata_Campos()
                End If

                .Close()
            End With

            ADODBRecordsetUltimaCompra = Nothing

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Método Conversão de Unidade do Fornecedor "

    ''' <summary>
    ''' Looks up the conversion unit set for this material and supplier in SEL_MATERIAIS_FORNECEDOR
    ''' and, when one exists, shows the quantity and unit value expressed in it. A non-numeric
    ''' product, no matching row and a null unit all lead to the same reset: fields and labels
    ''' cleared, converted labels hidden and Nr_Fator_Conversao set to 0.
    ''' </summary>
    Private Sub Conversao_Unidade_Fornecedor()
        Try
            If Not IsNumeric(txt_Produto.Text) Then
                txt_Unidade_Conversao.Text = ""
                lbl_Unidade_Conversao.Text = ""
                lbl_NrQuantidade_Convertida.Text = 0
                lbl_VlUnitario_Convertido.Text = 0
                lbl_NrQuantidade_Convertida.Visible = False
                lbl_VlUnitario_Convertido.Visible = False
                Nr_Fator_Conversao = 0
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Verificando Unidade de Conversão."
            Application.DoEvents()

            Dim ADODBRecordsetUnidadeFornecedor As New ADODB.Recordset
            Dim SqlUnidadeFornecedor As String
            With ADODBRecordsetUnidadeFornecedor
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3

                SqlUnidadeFornecedor = carregaPesquisaUnidadeConversao(txt_Produto.Text, ed_Fornecedor.Text)

                Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, ADODBRecordsetUnidadeFornecedor, SqlUnidadeFornecedor)
                SqlUnidadeFornecedor = String.Empty

                If .RecordCount > 0 Then
                    If Not IsDBNull(.Fields("CD_UNIDADE_CONVERSAO").Value) Then
                        txt_Unidade_Conversao.Text = .Fields("CD_UNIDADE_CONVERSAO").Value
                        Nr_Fator_Conversao = .Fields("NR_FATOR_CONVERSAO").Value
                        lbl_Unidade_Conversao.Text = .Fields("DS_UNIDADE_CONVERSAO").Value & "  (Fator de Conversão: " & Nr_Fator_Conversao & ")"
                    Else
                        txt_Unidade_Conversao.Text = ""
                        lbl_Unidade_Conversao.Text = ""
                        lbl_NrQuantidade_Convertida.Text = 0
                        lbl_VlUnitario_Convertido.Text = 0
                        lbl_NrQuantidade_Convertida.Visible = False
                        lbl_VlUnitario_Convertido.Visible = False
                        Nr_Fator_Conversao = 0
                        .Close()
                        st_Status.Text = "Pronto."
                        Exit Sub
                    End If
                Else
                    .Close()
                    st_Status.Text = "Pronto."
                    txt_Unidade_Conversao.Text = ""
                    lbl_Unidade_Conversao.Text = ""
                    lbl_NrQuantidade_Convertida.Text = 0
                    lbl_VlUnitario_Convertido.Text = 0
                    lbl_NrQuantidade_Convertida.Visible = False
                    lbl_VlUnitario_Convertido.Visible = False
                    Nr_Fator_Conversao = 0
                    Exit Sub
                End If

                .Close()
            End With

            ADODBRecordsetUnidadeFornecedor = Nothing

            st_Status.Text = "Aguarde... Pesquisando Valor de Conversão."
            Application.DoEvents()

            ' Example with quantity 10, unit value 50 and factor 12: the converted quantity is 10
            ' × 12 = 120 and the converted unit value is 50 / 12 ≈ 4.1667, so the total stays 500
            ' in either unit. The test for a factor above 0 keeps the division away from zero.
            If IsNumeric(txt_Unidade_Conversao.Text) And Nr_Fator_Conversao > 0 Then
                lbl_NrQuantidade_Convertida.Text = (CDbl(txt_NrQuantidade.Text)) * (Nr_Fator_Conversao)
                lbl_VlUnitario_Convertido.Text = (CDbl(txt_VlUnitario.Text)) / (Nr_Fator_Conversao)
            End If

            Call Formata_Campos()

            ' The converted values are appended to the unit description only after Formata_Campos
            ' has run, so the label shows them as that call left them in the converted-value
            ' labels.
            lbl_Unidade_Conversao.Text = lbl_Unidade_Conversao.Text & " Qtde Convert.: " & lbl_NrQuantidade_Convertida.Text & "  Vl. Convert.: " & lbl_VlUnitario_Convertido.Text & "  "
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the query for the supplier's conversion unit. The material code is inserted unchanged
    ''' and relies on the caller's IsNumeric check. The supplier code goes through
    ''' CodigoNumericoSql, so a non-numeric supplier throws here and the caller's Try catches it.
    ''' With no declared return type, the String is returned as Object.
    ''' </summary>
    Private Function carregaPesquisaUnidadeConversao(codigoMaterial As String, codigoFornecedor As String)
        Dim comandoSQL As New StringBuilder

        comandoSQL.AppendLine("SELECT CD_UNIDADE_CONVERSAO,")
        comandoSQL.AppendLine("       DS_UNIDADE_CONVERSAO,")
        comandoSQL.AppendLine("       NR_FATOR_CONVERSAO")
        comandoSQL.AppendLine("  FROM SEL_MATERIAIS_FORNECEDOR")
        comandoSQL.AppendLine($"WHERE CD_MATERIAL = {codigoMaterial}")
        comandoSQL.AppendLine($"  AND CD_FORNECEDOR = {CodigoNumericoSql(codigoFornecedor)}")

        Return comandoSQL.ToString
    End Function

#End Region

#Region " Método Conversão de Unidade "

    ''' <summary>
    ''' Does the same conversion as Conversao_Unidade_Fornecedor, but starts from the unit code
    ''' typed in txt_Unidade_Conversao and takes the factor and description from
    ''' TBL_MATERIAIS_UNIDADE instead of the supplier setting. Its reset leaves the input box as it
    ''' is and clears only the labels and Nr_Fator_Conversao.
    ''' </summary>
    Private Sub Conversao_Unidade()
        Try
            If Not IsNumeric(txt_Unidade_Conversao.Text) Then
                lbl_Unidade_Conversao.Text = ""
                lbl_NrQuantidade_Convertida.Text = 0
                lbl_VlUnitario_Convertido.Text = 0
                lbl_NrQuantidade_Convertida.Visible = False
                lbl_VlUnitario_Convertido.Visible = False
                Nr_Fator_Conversao = 0
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Verificando Unidade de Conversão."
            Application.DoEvents()

            Dim ADODBRecordsetUnidade As New ADODB.Recordset
            Dim SqlUnidade As String
            With ADODBRecordsetUnidade
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3

                ' The unit code goes into the SQL as typed, which is why the IsNumeric check at
                ' the top must pass first.
                SqlUnidade = "SELECT NR_FATOR_CONVERSAO, DS_UNIDADE FROM DBO.TBL_MATERIAIS_UNIDADE WHERE (CD_UNIDADE = " & txt_Unidade_Conversao.Text & ")"
                Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, ADODBRecordsetUnidade, SqlUnidade)
                SqlUnidade = String.Empty

                If .RecordCount > 0 Then
                    Nr_Fator_Conversao = .Fields("NR_FATOR_CONVERSAO").Value

                    lbl_Unidade_Conversao.Text = .Fields("DS_UNIDADE").Value & "  (Fator de Conversão: " & Nr_Fator_Conversao & ")"

                Else
                    lbl_Unidade_Conversao.Text = ""
                    lbl_NrQuantidade_Convertida.Text = 0
                    lbl_VlUnitario_Convertido.Text = 0
                    lbl_NrQuantidade_Convertida.Visible = False
                    lbl_VlUnitario_Convertido.Visible = False
                    Nr_Fator_Conversao = 0
                    .Close()
                    st_Status.Text = "Pronto."
                    Exit Sub
                End If

                .Close()
            End With

            ADODBRecordsetUnidade = Nothing

            st_Status.Text = "Aguarde... Pesquisando Valor de Conversão."
            Application.DoEvents()

            ' As in the supplier variant, a factor of 0 from the table skips the calculation, and
            ' the converted labels keep whatever values they already held.
            If IsNumeric(txt_Unidade_Conversao.Text) And Nr_Fator_Conversao > 0 Then
                lbl_NrQuantidade_Convertida.Text = (CDbl(txt_NrQuantidade.Text)) * (Nr_Fator_Conversao)
                lbl_VlUnitario_Convertido.Text = (CDbl(txt_VlUnitario.Text)) / (Nr_Fator_Conversao)
            End If

            Call Formata_Campos()

            lbl_Unidade_Conversao.Text = lbl_Unidade_Conversao.Text & " Qtde Convert.: " & lbl_NrQuantidade_Convertida.Text & "  Vl. Convert.: " & lbl_VlUnitario_Convertido.Text & "  "
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
