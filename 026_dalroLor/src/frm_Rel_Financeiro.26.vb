' Fills a per-user temporary table with current-account balances that match the form's branch,
' company and account filters, and builds the SQL text listing open payable and receivable
' installments as of a position date. The balance routine deletes the user's old rows before
' copying fresh ones from SRE_TMP_SALDO_CONTA_CORRENTE, so the two statements must run in that
' order. The two builders return the same columns in the same order, tagged 'CP' or 'CR', so their
' rows line up column by column. Each open amount is the installment value minus the payments made
' up to the position date, and installments with nothing left to settle are dropped.
Imports System.Text
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel.XlListObjectSourceType
Imports Microsoft.Office.Interop.Excel.XlYesNoGuess
Imports Microsoft.Office.Interop.Excel.XlEndStyleCap
Imports Microsoft.Office.Interop.Excel.XlTableStyleElementType
Imports Microsoft.Office.Interop.Excel
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Results are keyed by CD_USUARIO, so each run replaces only the current user's rows. The
    ''' filled table is the output, because nothing is returned.
    ''' </summary>
    Private Sub ObterSaldoFluxoCaixaPosicoes()
        ' Clearing first keeps a repeated run from stacking a second copy of the same balances on
        ' top of the old ones.
        ConexaoBd.CnBanco.Execute(String.Format("DELETE FROM TMP_SALDO_CONTA_CORRENTE_EMPRESA_FILIAL WHERE CD_USUARIO = {0}", Variaveis.Codigo_Usuario))

        Dim sqlidentificador As New StringBuilder
        ' The base clause always restricts to the current user, which lets every optional filter
        ' below start with AND.
        sqlidentificador.Append(String.Format(" WHERE CD_USUARIO = {0} ", Variaveis.Codigo_Usuario))

        If Not String.IsNullOrEmpty(ed_Filial.Text) Then
            ' The branch field is a semicolon-separated list. Each item is trimmed, its single
            ' quotes are doubled, and it is wrapped in quotes, so "01; 02" becomes IN ('01','02').
            ' An empty field adds no condition and keeps all branches. An empty entry such as the
            ' middle of "01;;02" becomes '' and stays in the list.
            sqlidentificador.Append(String.Format(" AND CD_FILIAL IN ({0})", String.Join(",", ed_Filial.Text.Split(";"c).Select(Function(x) "'" & Replace(Trim(x), "'", "''") & "'"))))
        End If

        If Not String.IsNullOrEmpty(ed_Empresa.Text) Then
            ' Companies are filtered the same way as branches.
            sqlidentificador.Append(String.Format(" AND CD_EMPRESA IN ({0})", String.Join(",", ed_Empresa.Text.Split(";"c).Select(Function(x) "'" & Replace(Trim(x), "'", "''") & "'"))))
        End If

        If Not String.IsNullOrEmpty(txt_Conta_Corrente.Text) Then
            ' Accounts are built the same way. Any typed account list also switches off the
            ' forecast-only restriction below.
            Dim txtcontacorrente = String.Join(",", txt_Conta_Corrente.Text.Split(";"c).Select(Function(x) "'" & Replace(Trim(x), "'", "''") & "'"))

            sqlidentificador.Append(String.Format(" AND CD_CONTA_CORRENTE IN ({0})", txtcontacorrente))
        End If

        'SE FOR FLUXO DE CAIXA PREVISTO, DAR SALDO APENAS AS CONTAS QUE FLUXO ORIGAL
        If txt_Conta_Corrente.Text = "" AndAlso cmb_Relatorio.Text = "Fluxo de Caixa Previsto" Then
            ' The restriction applies only when no account was typed and the report is "Fluxo de
            ' Caixa Previsto". Accounts the user names explicitly are kept even if their flag is
            ' 0.
            sqlidentificador.Append(" AND X_EXIBE_FLUXO_CAIXA = 1")
        End If

        Dim sqlAux As New StringBuilder

        ' The INSERT and the SELECT list the same columns in the same order, because values are
        ' matched by position. A column added to one list must be added to the other.
        sqlAux.Append("   INSERT INTO TMP_SALDO_CONTA_CORRENTE_EMPRESA_FILIAL (CD_USUARIO, CD_CONTA_CORRENTE, DS_CONTA_CORRENTE, VL_LIMITE, VL_SALDO, X_EXIBE_FLUXO_CAIXA, CD_EMPRESA, CD_FILIAL)")
        sqlAux.Append("        Select CD_USUARIO, CD_CONTA_CORRENTE, DS_CONTA_CORRENTE, VL_LIMITE, VL_SALDO, X_EXIBE_FLUXO_CAIXA, CD_EMPRESA, CD_FILIAL")
        sqlAux.Append("          FROM SRE_TMP_SALDO_CONTA_CORRENTE")
        sqlAux.Append(String.Format("              {0}", sqlidentificador.ToString))

        ConexaoBd.CnBanco.Execute(sqlAux.ToString)
    End Sub

    ''' <summary>
    ''' Returns SQL text only. The filtro argument is pasted verbatim after WHERE, so it must be a
    ''' non-empty condition over these tables. The dataPosicao argument is pasted as-is, so the
    ''' caller must pass a ready SQL date literal. NumeroDeDiasAdicionarVencimento is only echoed as
    ''' the NR_DIAS_ADIONADADOS column.
    ''' </summary>
    Private Function MontarSelectFinanceiroFluxoDeCaixaPrevistoPosicoesContasAPagar(ByVal filtro As String, dataPosicao As String, NumeroDeDiasAdicionarVencimento As Integer) As String
        Dim sqlAux As New StringBuilder

        sqlAux.Append("      Select ")
        ' The user code is emitted as a constant column, which ties every row to the user running
        ' the report.
        sqlAux.Append(String.Format("         {0} As CD_USUARIO, ", Variaveis.Codigo_Usuario))
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_LANCAMENTO, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_CARTEIRA, ")
        sqlAux.Append("          ISNULL(TBL_FINANCEIRO_CARTEIRA.DS_CARTEIRA, 'NAO INFORMADO') AS DS_CARTEIRA, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.NR_PARCELA, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_EMPRESA, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_FILIAL, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_FORNECEDOR AS CD_ENTIDADE, ")
        sqlAux.Append("          dbo.TBL_ENTIDADES.DS_ENTIDADE AS DS_ENTIDADE, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_APAGAR.DT_EMISSAO, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.DT_VENCIMENTO, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_APAGAR.DS_REFERENTE, ")
        sqlAux.Append("          'CP' AS DS_ORIGEM,")
        sqlAux.Append(String.Format("         {0} as DT_POSICAO,", dataPosicao))
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_APAGAR.NR_DOCUMENTO,")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_APAGAR.NR_PARCELAS, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.VL_PARCELA, ")
        ' The LEFT JOIN yields NULL when there are no qualifying payments, and ISNULL turns that
        ' into 0. For example, an installment of 1000 with payments of 300 and 200 on or before
        ' the position date gives 500.
        sqlAux.Append("          (dbo.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.VL_PARCELA - ISNULL(SUM(dbo.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.VL_PAGAMENTO), 0)) AS VL_SALDO, ")
        ' For payables the open amount goes to VL_APAGAR and VL_ARECEBER is 0. The receivables
        ' builder mirrors this, so each row feeds exactly one side of the cash flow.
        sqlAux.Append("           0 AS VL_ARECEBER,  ")
        sqlAux.Append("          (dbo.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.VL_PARCELA - ISNULL(SUM(dbo.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.VL_PAGAMENTO), 0)) AS VL_APAGAR, ")
        sqlAux.Append("           0 AS VL_ARECEBER_PROJECOES, ")
        sqlAux.Append("           0 AS VL_APAGAR_PROJECOES, ")
        sqlAux.Append("           1 AS X_VISUALIZA_FLUXO, ")
        sqlAux.Append(String.Format("          {0}  AS NR_DIAS_ADIONADADOS, ", NumeroDeDiasAdicionarVencimento))
        sqlAux.Append("           dbo.TBL_FINANCEIRO_CARTEIRA.NR_VENCIMENTO_COBRANCA ")
        sqlAux.Append("      FROM dbo.TBL_FINANCEIRO_TITULOS_APAGAR WITH (NOLOCK) ")
        sqlAux.Append("INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS WITH (NOLOCK) ")
        sqlAux.Append("ON dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.CD_LANCAMENTO ")
        sqlAux.Append("LEFT JOIN dbo.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS WITH (NOLOCK)")
        sqlAux.Append("ON dbo.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.CD_LANCAMENTO ")
        sqlAux.Append("AND dbo.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.NR_PARCELA = dbo.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.NR_PARCELA ")
        ' The date test sits in the ON clause rather than in WHERE. Installments with no payment
        ' by the position date therefore stay in the result at full value. A payment dated after
        ' the position date is ignored, so that installment still counts as open.
        sqlAux.Append(String.Format("AND dbo.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.DT_PAGAMENTO <= {0} ", dataPosicao))
        ' When the wallet is missing, the description becomes 'NAO INFORMADO' and
        ' NR_VENCIMENTO_COBRANCA is NULL.
        sqlAux.Append("LEFT JOIN dbo.TBL_FINANCEIRO_CARTEIRA WITH (NOLOCK) ")
        sqlAux.Append("ON dbo.TBL_FINANCEIRO_CARTEIRA.CD_CARTEIRA = dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_CARTEIRA ")
        ' This is an INNER JOIN, so installments whose supplier has no row in TBL_ENTIDADES are
        ' left out entirely.
        sqlAux.Append("INNER JOIN dbo.TBL_ENTIDADES On dbo.TBL_ENTIDADES.CD_ENTIDADE = dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_FORNECEDOR ")
        sqlAux.Append(String.Format("WHERE {0} ", filtro))
        ' The SUM of payments is computed per group, and each group here is one installment. Every
        ' non-aggregated selected column must appear in this list, so adding a column to the
        ' SELECT means adding it here too.
        sqlAux.Append("      GROUP BY dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_LANCAMENTO, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_USUARIO, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_CARTEIRA, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_CARTEIRA.DS_CARTEIRA, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_EMPRESA, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_FILIAL, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.NR_PARCELA, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.VL_PARCELA, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.VL_SALDO, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_APAGAR.CD_FORNECEDOR, ")
        sqlAux.Append("          dbo.TBL_ENTIDADES.DS_ENTIDADE, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_APAGAR.DT_EMISSAO, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.DT_VENCIMENTO, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_APAGAR.DS_REFERENTE, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_APAGAR.NR_DOCUMENTO, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_APAGAR.NR_PARCELAS, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_CARTEIRA.NR_VENCIMENTO_COBRANCA ")
        ' Keeps only installments whose balance is still positive. Fully paid or overpaid
        ' installments, with a balance of 0 or less, are excluded.
        sqlAux.Append("      HAVING(dbo.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.VL_PARCELA - ISNULL(SUM(dbo.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.VL_PAGAMENTO), 0)) > 0 ")

        Return sqlAux.ToString

    End Function

    ''' <summary>
    ''' This is the receivables counterpart, with the same contract for its three arguments and the
    ''' same column order as the payables query.
    ''' </summary>
    Private Function MontarSelectFinanceiroFluxoDeCaixaPrevistoPosicoesContasAReceber(ByVal filtro As String, dataPosicao As String, NumeroDeDiasAdicionarVencimento As Integer) As String
        Dim sqlAux As New StringBuilder

        'Faz um filtro mais simples para retornar um menor numero de parcelas
        filtro &= " AND TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.X_BOLETO_AGRUPADO = 0 "

        ' The X_BOLETO_AGRUPADO condition added just above is joined to the caller's filter with
        ' AND. If that filter holds an unparenthesised OR, AND binds tighter in SQL and applies
        ' only to the last OR term.
        sqlAux.Append("      SELECT  ")
        sqlAux.Append(String.Format("         {0} AS CD_USUARIO, ", Variaveis.Codigo_Usuario))
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CARTEIRA, ")
        sqlAux.Append("          ISNULL(TBL_FINANCEIRO_CARTEIRA.DS_CARTEIRA, 'NAO INFORMADO') AS DS_CARTEIRA,")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_EMPRESA, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_FILIAL, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE AS CD_ENTIDADE, ")
        sqlAux.Append("          dbo.TBL_ENTIDADES.DS_ENTIDADE AS DS_ENTIDADE, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.DT_EMISSAO, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.DT_VENCIMENTO, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.DS_REFERENTE,")
        ' The 'CR' tag marks rows from receivables, as 'CP' marks payables in the other builder.
        sqlAux.Append("          'CR' AS DS_ORIGEM, ")
        sqlAux.Append(String.Format("         {0} as DT_POSICAO,", dataPosicao))
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.NR_DOCUMENTO, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.NR_PARCELAS, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA, ")
        sqlAux.Append("          (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA - ISNULL(SUM(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.VL_PAGAMENTO), 0)) AS VL_SALDO, ")
        ' The open receivable amount goes to VL_ARECEBER and VL_APAGAR stays 0, the reverse of the
        ' payables query.
        sqlAux.Append("          (dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA - ISNULL(SUM(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.VL_PAGAMENTO), 0)) AS VL_ARECEBER, ")
        sqlAux.Append("           0 AS VL_APAGAR, ")
        sqlAux.Append("          '0' AS VL_ARECEBER_PROJECOES, ")
        sqlAux.Append("          '0' AS VL_APAGAR_PROJECOES, ")
        sqlAux.Append("          '1' AS X_VISUALIZA_FLUXO, ")
        sqlAux.Append(String.Format("          {0}  AS NR_DIAS_ADIONADADOS, ", NumeroDeDiasAdicionarVencimento))
        sqlAux.Append("           dbo.TBL_FINANCEIRO_CARTEIRA.NR_VENCIMENTO_COBRANCA ")
        sqlAux.Append("      FROM dbo.TBL_FINANCEIRO_TITULOS_ARECEBER WITH (NOLOCK) ")
        sqlAux.Append("INNER JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS WITH (NOLOCK) ")
        sqlAux.Append("ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO ")
        sqlAux.Append("LEFT JOIN dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS WITH (NOLOCK) ")
        sqlAux.Append("ON dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.CD_LANCAMENTO ")
        sqlAux.Append("AND dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.NR_PARCELA ")
        ' Payments after the position date are excluded here, as in payables, so the balance
        ' reflects that date.
        sqlAux.Append(String.Format("AND dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.DT_PAGAMENTO <= {0} ", dataPosicao))
        sqlAux.Append("LEFT JOIN dbo.TBL_FINANCEIRO_CARTEIRA WITH (NOLOCK) ")
        sqlAux.Append("ON dbo.TBL_FINANCEIRO_CARTEIRA.CD_CARTEIRA = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CARTEIRA ")
        ' Receivables whose client has no entity row are dropped by this INNER JOIN.
        sqlAux.Append("INNER JOIN dbo.TBL_ENTIDADES WITH (NOLOCK) ON dbo.TBL_ENTIDADES.CD_ENTIDADE = dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE ")
        sqlAux.Append(String.Format("WHERE {0} ", filtro))
        sqlAux.Append("      GROUP BY dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CARTEIRA, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_CARTEIRA.DS_CARTEIRA, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_USUARIO, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_EMPRESA, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_FILIAL, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_SALDO, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.CD_CLIENTE, ")
        sqlAux.Append("          dbo.TBL_ENTIDADES.DS_ENTIDADE, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.DT_EMISSAO, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.DT_VENCIMENTO, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.DS_REFERENTE, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.NR_DOCUMENTO, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_TITULOS_ARECEBER.NR_PARCELAS, ")
        sqlAux.Append("          dbo.TBL_FINANCEIRO_CARTEIRA.NR_VENCIMENTO_COBRANCA ")
        ' As with payables, only installments with a positive remaining balance are returned.
        sqlAux.Append("      HAVING(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA - ISNULL(SUM(dbo.TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.VL_PAGAMENTO), 0)) > 0 ")

        ' No statement is executed here; the caller decides how to run the returned text.
        Return sqlAux.ToString

    End Function

End Class
