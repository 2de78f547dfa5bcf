' Builds SQL text for the financial report form. One method produces an INSERT ... SELECT that
' copies rows from SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR into TMP_FINANCEIRO_PAGAMENTOS,
' stamped with the current user's code. Another method turns the form's date-filter combos and
' date boxes into BETWEEN clauses, each starting with AND. Because those clauses start with AND,
' they can be appended after an existing condition, such as the filtro that the insert builder
' wraps in WHERE ( ). Both methods read form controls directly, so the controls must already hold
' valid selections and dates when they are called.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.UI.Relatorios
Imports Mivorio.Empresarial.Utilitarios

Imports System.Linq
Imports System.Text
Imports System.Windows.Forms
Imports AutoMapper

Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the INSERT ... SELECT text without running it. The caller supplies the whole WHERE
    ''' condition; this method only adds a join when the CME field is filled.
    ''' </summary>
    Private Function ObterSqlInsercaoPagamentosTitulosAPagar(filtro As String) As String

        ' Any non-empty text in txt_CME_DUF counts as a CME filter, including whitespace. That
        ' decides whether the item join below is emitted.
        Dim isFiltradoPorCME As Boolean = Not String.IsNullOrEmpty(txt_CME_DUF.Text)

        Dim sb As New StringBuilder

        ' The INSERT column list is positional. Any column added or moved here must be mirrored at
        ' the same position in the SELECT below, or values land in the wrong columns.
        sb.Append(String.Format("INSERT INTO DBO.TMP_FINANCEIRO_PAGAMENTOS(        CD_USUARIO,                                          CD_LANCAMENTO,                                          CD_ITEM,                                          CD_MOEDA,                                           DS_MOEDA,                                          CD_CARTEIRA,                                          DS_CARTEIRA,                                          CD_FORMA_PAGAMENTO,                                          DS_FORMA_PAGAMENTO,                                          CD_CONTA_CONTABIL,                                          NR_PARCELA,                                          CD_EMPRESA,                                          CD_FILIAL,                                          CD_FORNECEDOR,                                          CD_CONTA_CORRENTE,                                          DT_EMISSAO,                                          DT_VENCIMENTO,                                          DT_PAGAMENTO,                                          DS_REFERENTE,  DS_ORIGEM,                                          NR_DOCUMENTO,                                          NR_PARCELAS,                                          VL_PARCELA,                                          VL_PAGAMENTO,                                          NR_CHEQUE,                                          VL_DESCONTO,                                          VL_JURO,                                          VL_VARIACAO,                                          CD_HISTORICO,                                          VL_OUTROS_ACRESCIMOS_CP,                                          VL_OUTRAS_DEDUCOES_CP,                                          VL_MULTA){0}", vbNewLine))

        ' Variaveis.Codigo_Usuario fills CD_USUARIO, which tags each copied row with the running
        ' user. The literal 'CP' sits where DS_ORIGEM falls in the insert list, marking the row's
        ' origin. DISTINCT collapses duplicate rows, such as those produced when the optional join
        ' matches several items for one entry.
        sb.Append(String.Format("SELECT                         Distinct    {0}, SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.CD_LANCAMENTO, SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.CD_ITEM, SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.CD_MOEDA,  SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.DS_MOEDA, SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.CD_CARTEIRA, SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.DS_CARTEIRA, SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.CD_FORMA_PAGAMENTO, SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.DS_FORMA_PAGAMENTO, SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.CD_CONTA_CONTABIL, SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.NR_PARCELA, SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.CD_EMPRESA, SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.CD_FILIAL, SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.CD_FORNECEDOR, SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.CD_CONTA_CORRENTE, SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.DT_EMISSAO, SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.DT_VENCIMENTO, SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.DT_PAGAMENTO, SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.DS_REFERENTE,       'CP', SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.NR_DOCUMENTO, SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.NR_PARCELAS, SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.VL_PARCELA, SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.VL_PAGAMENTO, SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.NR_CHEQUE, SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.VL_DESCONTO, SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.VL_JURO, SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.VL_VARIACAO, SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.CD_HISTORICO, SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.VL_OUTROS_ACRESCIMOS_CP, SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.VL_OUTRAS_DEDUCOES_CP, SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.VL_MULTA{1}", Variaveis.Codigo_Usuario, vbNewLine))
        sb.Append(String.Format("FROM DBO.SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR{0}", vbNewLine))

        If isFiltradoPorCME Then
            ' A LEFT JOIN keeps titles that have no matching entry items. It can repeat a title
            ' once per matching item, which is why only the title's own columns are selected and
            ' DISTINCT is applied. The caller's filtro may reference
            ' TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS only when this join is present.
            sb.Append(String.Format("LEFT JOIN dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS ON SRE_FINANCEIRO_PAGAMENTOS_TITULOS_APAGAR.CD_ENTRADA_COMPRA = TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ENTRADA{0}", vbNewLine))
        End If

        ' filtro must be a complete boolean condition without the WHERE keyword. It is wrapped in
        ' parentheses, so an empty string would produce WHERE ().
        sb.Append(String.Format("WHERE ({0})", filtro))

        Return sb.ToString

    End Function

    Private Function MontarSqlPagamentosLctoDiario(selectInicial As String)

        Dim sb As New StringBuilder

        sb.AppendLine(selectInicial)

    End Function

    ''' <summary>
    ''' Builds extra date conditions from the main date combo and from up to four more date panels.
    ''' Each condition is prefixed with AND, so it must follow an existing predicate. The isCheque
    ''' flag suppresses conditions on the competence date.
    ''' </summary>
    Private Function montarFiltrosData(isCheque As Boolean) As String

        Dim sb As New StringBuilder
        Dim textoData As String = ""

        ' The combo's display text is the lookup key. filtrosData maps it to the column name or
        ' expression that is placed inside CONVERT(DATE, ...).
        filtrosData.TryGetValue($"{cmb_Data_Filtrar.SelectedItem.ToString}", textoData)

        ' For cheque queries whose main filter is "Data de Competência", no date clause is built
        ' at all. In every other case, the main range is always added.
        If Not isCheque OrElse cmb_Data_Filtrar.SelectedItem.ToString <> "Data de Competência" Then

            ' CDate parses the box text with the current culture and throws if the text is not a
            ' date. Format re-emits the value as yyyy-MM-dd so SQL Server reads the literal
            ' unambiguously whatever the client locale.
            sb.Append($" AND (CONVERT(DATE, {textoData}) BETWEEN CONVERT(DATETIME, '{Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd")}', 102) AND CONVERT(DATETIME, '{Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd")}', 102))")

            ' An extra panel contributes only when it is visible and both of its boxes are
            ' non-empty. A range that is half filled is ignored.
            If pnlData2.Visible AndAlso (txtDInicial2.Text <> "" And txtDFinal2.Text <> "") Then

                ' textoData is reused here, so from this point it holds the second combo's column
                ' and no longer the main one.
                filtrosData.TryGetValue($"{cmbData2.SelectedItem.ToString}", textoData)

                ' The comparison is against the mapped column name, not the combo text. A
                ' competence-date range is dropped for cheque queries but kept for all others.
                If textoData = "DT_COMPETENCIA" Then

                    If Not isCheque Then
                        sb.Append($" AND (CONVERT(DATE, {textoData}) BETWEEN CONVERT(DATETIME, '{Format(CDate(txtDInicial2.Text), "yyyy-MM-dd")}', 102) AND CONVERT(DATETIME, '{Format(CDate(txtDFinal2.Text), "yyyy-MM-dd")}', 102))")
                    End If

                Else
                    sb.Append($" AND (CONVERT(DATE, {textoData}) BETWEEN CONVERT(DATETIME, '{Format(CDate(txtDInicial2.Text), "yyyy-MM-dd")}', 102) AND CONVERT(DATETIME, '{Format(CDate(txtDFinal2.Text), "yyyy-MM-dd")}', 102))")
                End If

            End If

            ' Panels 3, 4 and 5 repeat the same rules as panel 2 with their own combo and boxes.
            ' Any change to the clause shape must be made in all four blocks.
            If pnlData3.Visible AndAlso (txtDInicial3.Text <> "" And txtDFinal3.Text <> "") Then

                filtrosData.TryGetValue($"{cmbData3.SelectedItem.ToString}", textoData)

                If textoData = "DT_COMPETENCIA" Then

                    If Not isCheque Then
                        sb.Append($" AND (CONVERT(DATE, {textoData}) BETWEEN CONVERT(DATETIME, '{Format(CDate(txtDInicial3.Text), "yyyy-MM-dd")}', 102) AND CONVERT(DATETIME, '{Format(CDate(txtDFinal3.Text), "yyyy-MM-dd")}', 102))")
                    End If

                Else
                    sb.Append($" AND (CONVERT(DATE, {textoData}) BETWEEN CONVERT(DATETIME, '{Format(CDate(txtDInicial3.Text), "yyyy-MM-dd")}', 102) AND CONVERT(DATETIME, '{Format(CDate(txtDFinal3.Text), "yyyy-MM-dd")}', 102))")
                End If

            End If

            If pnlData4.Visible AndAlso (txtDInicial4.Text <> "" And txtDFinal4.Text <> "") Then
                filtrosData.TryGetValue($"{cmbData4.SelectedItem.ToString}", textoData)

                If textoData = "DT_COMPETENCIA" Then

                    If Not isCheque Then
                        sb.Append($" AND (CONVERT(DATE, {textoData}) BETWEEN CONVERT(DATETIME, '{Format(CDate(txtDInicial4.Text), "yyyy-MM-dd")}', 102) AND CONVERT(DATETIME, '{Format(CDate(txtDFinal4.Text), "yyyy-MM-dd")}', 102))")
                    End If

                Else
                    sb.Append($" AND (CONVERT(DATE, {textoData}) BETWEEN CONVERT(DATETIME, '{Format(CDate(txtDInicial4.Text), "yyyy-MM-dd")}', 102) AND CONVERT(DATETIME, '{Format(CDate(txtDFinal4.Text), "yyyy-MM-dd")}', 102))")
                End If

            End If

            If pnlData5.Visible AndAlso (txtDInicial5.Text <> "" And txtDFinal5.Text <> "") Then
                filtrosData.TryGetValue($"{cmbData5.SelectedItem.ToString}", textoData)

                If textoData = "DT_COMPETENCIA" Then

                    If Not isCheque Then
                        sb.Append($" AND (CONVERT(DATE, {textoData}) BETWEEN CONVERT(DATETIME, '{Format(CDate(txtDInicial5.Text), "yyyy-MM-dd")}', 102) AND CONVERT(DATETIME, '{Format(CDate(txtDFinal5.Text), "yyyy-MM-dd")}', 102))")
                    End If

                Else
                    sb.Append($" AND (CONVERT(DATE, {textoData}) BETWEEN CONVERT(DATETIME, '{Format(CDate(txtDInicial5.Text), "yyyy-MM-dd")}', 102) AND CONVERT(DATETIME, '{Format(CDate(txtDFinal5.Text), "yyyy-MM-dd")}', 102))")
                End If

            End If

            ' The conditions come out in the order main, 2, 3, 4, 5, joined with AND. Because they
            ' are ANDed, adding more panels can only narrow the result.
            Return sb.ToString

        End If

    End Function

End Class
