' Holds SQL-building helpers for receivable, payable and projected installments, plus two routines
' that rewrite material final costs. The installment helpers are picked by an origin string
' holding a form name, run through the RepositorioBaseEmpresarial singleton, and let callers count
' settled installments, check one installment for a settlement, and count grid rows that can't be
' updated. The cost routines run UPDATE statements straight on the shared CnBanco connection.
' Every helper concatenates its argument values into the SQL text, so callers must pass plain
' numeric codes.
Imports ADODB
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource



Imports System.Text
Imports System.Security.Cryptography
Imports System.Management
Imports System.Net.Mail

Imports Mivorio.Empresarial.DBO
Imports AutoMapper
Imports Mivorio_Empresarial_Repositorio.Repositorios.AssistenciaTecnica
Imports Mivorio.Empresarial.BD

Partial Public Module Procedures

    ''' <summary>
    ''' Sums the values of the earlier installments of a receivable that have no settlement row: the
    ''' LEFT JOIN leaves BAIXAS columns NULL for unsettled installments, and the IS NULL filter
    ''' keeps only those. Example: installments 1 to 3 of 100 each, only 2 settled, numeroParcela 4
    ''' gives 200. With no matching rows, SUM yields NULL rather than 0.
    ''' </summary>
    Private Function GerarSqlPesquisaValorParcelasAReceberMenoresSemBaixa(codigoLancamento As String, numeroParcela As String) As String

        Dim sql As New StringBuilder

        sql.AppendLine("SELECT SUM(TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA) AS ValorTotalParcelasNaoBaixadas")
        sql.AppendLine("FROM TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS")
        sql.AppendLine("LEFT JOIN TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS")
        sql.AppendLine("ON TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.CD_LANCAMENTO")
        sql.AppendLine("AND TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA = TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.NR_PARCELA")
        sql.AppendLine("AND TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA = TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.NR_PARCELA")
        sql.AppendLine(String.Format("WHERE TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = {0}", codigoLancamento))
        sql.AppendLine(String.Format("AND TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA < {0}", numeroParcela))
        sql.AppendLine("AND TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.NR_PARCELA IS NULL")

        Return sql.ToString

    End Function

    ''' <summary>
    ''' Payable twin of the receivable query above, with the same LEFT JOIN / IS NULL logic and the
    ''' same NULL result when nothing matches.
    ''' </summary>
    Private Function GerarSqlPesquisaValorParcelasAPagarMenoresSemBaixa(codigoLancamento As String, numeroParcela As String) As String

        Dim sql As New StringBuilder

        sql.AppendLine("SELECT SUM(TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.VL_PARCELA) AS ValorTotalParcelasNaoBaixadas")
        sql.AppendLine("FROM TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS")
        sql.AppendLine("LEFT JOIN TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS")
        sql.AppendLine("ON TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.CD_LANCAMENTO = TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.CD_LANCAMENTO")
        sql.AppendLine("AND TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.NR_PARCELA = TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.NR_PARCELA")
        sql.AppendLine("AND TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.NR_PARCELA = TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.NR_PARCELA")
        sql.AppendLine(String.Format("WHERE TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.CD_LANCAMENTO = {0}", codigoLancamento))
        sql.AppendLine(String.Format("AND TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.NR_PARCELA < {0}", numeroParcela))
        sql.AppendLine("AND TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.NR_PARCELA IS NULL")

        Return sql.ToString

    End Function

    ''' <summary>
    ''' Picks the receivable or payable existence query by the calling form's name and reads its
    ''' result as a Boolean. Any other origin, including the projections form, is reported as having
    ''' no settlement without touching the database.
    ''' </summary>
    Private Function ValidarParcelaPossuiBaixa(origem As String, numeroParcelaAtualizar As Integer, codigoLancamento As Integer) As Boolean

        Select Case origem
            Case "frm_Financeiro_Titulos_AReceber_Parcelas"
                Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Boolean)(GerarSqlPesquisaParcelaAReceberPossuiBaixa(numeroParcelaAtualizar, codigoLancamento))
            Case "frm_Financeiro_Titulos_APagar_Parcelas"
                Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Boolean)(GerarSqlPesquisaParcelaAPagarPossuiBaixa(numeroParcelaAtualizar, codigoLancamento))
            Case Else
                Return False
        End Select

    End Function

    ''' <summary>
    ''' Yields a row holding 1 only when the given installment of the launch has at least one
    ''' matching row in the receivable settlements table.
    ''' </summary>
    Private Function GerarSqlPesquisaParcelaAReceberPossuiBaixa(numeroParcelaAtualizar As Integer, codigoLancamento As Integer) As String

        Dim sql As New StringBuilder

        sql.AppendLine("SELECT 1")
        sql.AppendLine("FROM TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS")
        sql.AppendLine("INNER JOIN TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS On TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.CD_LANCAMENTO")
        sql.AppendLine("And TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.NR_PARCELA = TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA")
        sql.AppendLine(String.Format("WHERE TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = {0}", codigoLancamento))
        sql.AppendLine(String.Format("AND TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA = {0}", numeroParcelaAtualizar))

        Return sql.ToString

    End Function

    ''' <summary>
    ''' Payable counterpart of the existence query above, joined on the same launch code and
    ''' installment number.
    ''' </summary>
    Private Function GerarSqlPesquisaParcelaAPagarPossuiBaixa(numeroParcelaAtualizar As Integer, codigoLancamento As Integer) As String

        Dim sql As New StringBuilder

        sql.AppendLine("SELECT 1")
        sql.AppendLine("FROM TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS")
        sql.AppendLine("INNER JOIN TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS On TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.CD_LANCAMENTO = TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.CD_LANCAMENTO")
        sql.AppendLine("And TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.NR_PARCELA = TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.NR_PARCELA")
        sql.AppendLine(String.Format("WHERE TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.CD_LANCAMENTO = {0}", codigoLancamento))
        sql.AppendLine(String.Format("AND TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.NR_PARCELA = {0}", numeroParcelaAtualizar))

        Return sql.ToString

    End Function

    ''' <summary>
    ''' Counts grid rows that must not be changed. A row counts when its installment number is at or
    ''' below numeroParcela, or when it already has a settlement. Continue For keeps a row from
    ''' being counted twice. Example: rows 1 to 5, numeroParcela 2, only row 4 settled gives 2 + 1 =
    ''' 3.
    ''' </summary>
    Private Function RetornarParcelasNaoAtualizaveis(dataGrid As DataGridView, numeroParcela As Integer, origem As String, codigoLancamento As Integer) As Integer

        Dim totalNaoAtualizaveis = 0

        ' The loop runs 1-based, so each access subtracts 1 to reach the zero-based Rows index.
        For index As Integer = 1 To dataGrid.RowCount

            ' The cell value is an Object. The comparisons below rely on late-bound conversion, so
            ' every row needs a numeric NR_PARCELA.
            Dim numeroParcelaAtual = dataGrid.Rows(index - 1).Cells("NR_PARCELA").Value

            ' Rows at or below the reference number are counted without a database call.
            If numeroParcelaAtual <= numeroParcela Then
                totalNaoAtualizaveis += 1
                Continue For
            End If

            ' One query per remaining row, so the cost grows with the number of later
            ' installments.
            If ValidarParcelaPossuiBaixa(origem, numeroParcelaAtual, codigoLancamento) Then
                totalNaoAtualizaveis += 1
                Continue For
            End If

        Next

        Return totalNaoAtualizaveis

    End Function

    ''' <summary>
    ''' Returns the count and total of already settled installments for the launch, choosing the
    ''' source by form name. Unknown origins get a Parcela with zero count and total instead of a
    ''' query result, so callers receive different object kinds.
    ''' </summary>
    Private Function BuscarParcelasBaixadas(origem As String, codigoLancamento As String) As Object

        If origem = "frm_Financeiro_Titulos_AReceber_Parcelas" Then
            Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(GerarSqlPesquisaParcelasAReceberBaixadas(codigoLancamento))
        ElseIf origem = "frm_Financeiro_Titulos_APagar_Parcelas" Then
            Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(GerarSqlPesquisaParcelasAPagarBaixadas(codigoLancamento))
        ElseIf origem = "frm_Financeiro_Projecoes_Parcelas" Then
            Return RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(GerarSqlPesquisaParcelasBaixadasProjecaoFinanceira(codigoLancamento))
        Else
            ' Zero defaults let callers treat an unrecognised origin as having nothing settled.
            Return New Parcela() With {.QuantidadeParcelasBaixadas = 0, .ValorTotalParcelasBaixadas = 0.0}
        End If

    End Function

    ''' <summary>
    ''' Lists billing-note items that have a sales cost center, with gross, net and
    ''' percentage-of-note values used to split the note.
    ''' </summary>
    Private Function ObterSqlDesdobramentoNotaFaturamento(codigoLancamento As String) As String

        Dim sql As New StringBuilder

        sql.AppendLine("Select")
        sql.AppendLine("    CD_ITEM,")
        sql.AppendLine("    CD_CONTA_GERENCIAL_SAIDA,")
        sql.AppendLine("    CD_CENTRO_CUSTO_VENDA,")
        sql.AppendLine("    DT_EMISSAO,       ")
        sql.AppendLine("    VL_TOTAL_NF,")
        ' Gross item value is the item total plus ICMS substitution, IPI, freight, insurance and
        ' other charges.
        sql.AppendLine("    (VL_TOTAL + VL_ICMS_SUBST + Vl_IPI + VL_FRETE + VL_SEGURO + VL_OUTRAS) As VL_TOTAL,")
        ' Net value is the same sum after taking off the item discount and the apportioned
        ' discount.
        sql.AppendLine("    (VL_TOTAL - VL_DESCONTO_ITEM - VL_DESCONTO_RATEADO) + VL_ICMS_SUBST + Vl_IPI + VL_FRETE + VL_SEGURO + VL_OUTRAS As VL_LIQUIDO,")
        ' Share of the note, rounded to two places by the database function. Example: total 100 +
        ' ICMS subst 10 + IPI 5 + freight 5, less 20 of discounts, gives 100; with VL_TOTAL_NF 400
        ' the share is 25.00.
        sql.AppendLine(vbTab & "   dbo.ArredondamentoABNT((((VL_TOTAL + VL_ICMS_SUBST + Vl_IPI + VL_FRETE + VL_SEGURO + VL_OUTRAS) - VL_DESCONTO_ITEM - VL_DESCONTO_RATEADO) * 100 / VL_TOTAL_NF),2) As NR_PERCENTUAL")
        sql.AppendLine("FROM ")
        sql.AppendLine("    DBO.SEL_NOTAS_FATURAMENTO_ITENS")
        sql.AppendLine("WHERE ")
        sql.AppendLine(String.Format(vbTab & "(CD_LANCAMENTO = {0})", codigoLancamento))
        ' Items without a sales cost center are left out, so their share isn't part of the result.
        sql.AppendLine(vbTab & "    And (CD_CENTRO_CUSTO_VENDA Is Not NULL)")
        ' Grouping on every selected column plus VL_PRODUTOS, VL_SERVICOS and VL_ICMS merges rows
        ' that match in all of them.
        sql.AppendLine("GROUP BY ")
        sql.AppendLine("    CD_CONTA_GERENCIAL_SAIDA,")
        sql.AppendLine("    CD_CENTRO_CUSTO_VENDA,")
        sql.AppendLine("    DT_EMISSAO,")
        sql.AppendLine("    VL_PRODUTOS,")
        sql.AppendLine("    VL_SERVICOS,")
        sql.AppendLine("    CD_ITEM,")
        sql.AppendLine("    VL_TOTAL,")
        sql.AppendLine("    VL_DESCONTO_ITEM,")
        sql.AppendLine("    VL_DESCONTO_RATEADO,")
        sql.AppendLine("    VL_IPI,")
        sql.AppendLine("    VL_ICMS,")
        sql.AppendLine("    VL_TOTAL_NF,")
        sql.AppendLine("    VL_ICMS_SUBST,")
        sql.AppendLine("    VL_FRETE,")
        sql.AppendLine("    VL_SEGURO,")
        sql.AppendLine("    VL_OUTRAS")

        Return sql.ToString

    End Function

    ''' <summary>
    ''' The INNER JOIN keeps only installments with a settlement row. An installment with several
    ''' settlement rows is counted and summed once per row.
    ''' </summary>
    Private Function GerarSqlPesquisaParcelasAPagarBaixadas(codigoLancamento As String) As String

        Dim sql As New StringBuilder

        sql.AppendLine("Select COUNT(1) As QuantidadeParcelasBaixadas,")
        sql.AppendLine("        SUM(TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.VL_PARCELA) As ValorTotalParcelasBaixadas")
        sql.AppendLine("FROM TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS ")
        sql.AppendLine("INNER JOIN TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS On TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.CD_LANCAMENTO = TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.CD_LANCAMENTO")
        sql.AppendLine("And TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS.NR_PARCELA = TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.NR_PARCELA")
        sql.AppendLine(String.Format("WHERE TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS.CD_LANCAMENTO = {0}", codigoLancamento))

        Return sql.ToString

    End Function

    ''' <summary>
    ''' Receivable version of the settled-installment count and total, joined the same way as the
    ''' payable one.
    ''' </summary>
    Private Function GerarSqlPesquisaParcelasAReceberBaixadas(codigoLancamento As String) As String

        Dim sql As New StringBuilder

        sql.AppendLine("Select COUNT(1) As QuantidadeParcelasBaixadas,")
        sql.AppendLine("       SUM(TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.VL_PARCELA) As ValorTotalParcelasBaixadas")
        sql.AppendLine("FROM TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS")
        sql.AppendLine("INNER JOIN TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS On TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.CD_LANCAMENTO")
        sql.AppendLine("And TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS.NR_PARCELA = TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.NR_PARCELA")
        sql.AppendLine(String.Format("WHERE TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS.CD_LANCAMENTO = {0}", codigoLancamento))

        Return sql.ToString

    End Function

    ''' <summary>
    ''' Projections have no settlements table, so an installment counts as settled when DT_PAGAMENTO
    ''' is filled.
    ''' </summary>
    Private Function GerarSqlPesquisaParcelasBaixadasProjecaoFinanceira(codigoLancamento As String) As String

        Dim sql As New StringBuilder

        sql.AppendLine("Select COUNT(1) As QuantidadeParcelasBaixadas,")
        sql.AppendLine("        SUM(TBL_FINANCEIRO_PROJECOES_PARCELAS.VL_PARCELA) As ValorTotalParcelasBaixadas")
        sql.AppendLine("FROM TBL_FINANCEIRO_PROJECOES_PARCELAS ")
        sql.AppendLine("WHERE TBL_FINANCEIRO_PROJECOES_PARCELAS.DT_PAGAMENTO Is Not NULL")
        sql.AppendLine(String.Format("        And TBL_FINANCEIRO_PROJECOES_PARCELAS.CD_LANCAMENTO = {0}", codigoLancamento))

        Return sql.ToString

    End Function

    ''' <summary>
    ''' Sets the stock record's final cost to the cost of the latest kardex entry with origin 1 or 2
    ''' for the material, branch and company. It falls back to 0 when no such entry exists.
    ''' </summary>
    Public Sub Verifica_Ultima_Compra_Material_Atualiza_Custo_Final(Cod_Material As Integer, Cod_Filial As Integer, Cod_Empresa As Integer)
        Dim RsBuscaUltimoKardex As ADODB.Recordset = New ADODB.Recordset
        Try
            Dim Sql_ As String = ""

            ' A client-side cursor lets RecordCount below report the real row count.
            With RsBuscaUltimoKardex
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' TOP 1 with ORDER BY CD_CONTADOR DESC takes the most recent kardex entry.
            Sql_ = " Select TOP 1 VL_CUSTO_OPERACAO, VL_CUSTO_FINAL" &
                   " FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO " &
                   " WHERE CD_ORIGEM In (1,2)" &
                   " And CD_MATERIAL = " & Cod_Material & "" &
                   " And CD_FILIAL = " & Cod_Filial & "" &
                   "  And CD_EMPRESA = " & Cod_Empresa & "   ORDER BY CD_CONTADOR DESC  "

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, "", 0, RsBuscaUltimoKardex, Sql_)

            Sql_ = String.Empty

            If RsBuscaUltimoKardex.RecordCount > 0 Then
                ' CDbl followed by string conversion can produce a decimal comma under the current
                ' culture. Replacing the comma with a dot keeps the SQL numeric literal valid, for
                ' example 12,5 becomes 12.5.
                CnBanco.Execute(" UPDATE DBO.TBL_MATERIAIS_ESTOQUE Set VL_CUSTO_FINAL =   " _
                & Replace(CDbl(RsBuscaUltimoKardex.Fields("VL_CUSTO_FINAL").Value), ",", ".") & " WHERE CD_MATERIAL = " & Cod_Material & "" _
                & " And CD_FILIAL = " & Cod_Filial & "" _
                & "  And CD_EMPRESA = " & Cod_Empresa & "")
            Else
                ' Without a matching entry the stock final cost is reset to 0, not left unchanged.
                CnBanco.Execute(" UPDATE DBO.TBL_MATERIAIS_ESTOQUE Set VL_CUSTO_FINAL = 0 " _
                & " WHERE CD_MATERIAL = " & Cod_Material & "" _
                & " And CD_FILIAL = " & Cod_Filial & "" _
                & "  And CD_EMPRESA = " & Cod_Empresa & " ")
            End If

            RsBuscaUltimoKardex.Close()
            RsBuscaUltimoKardex = Nothing

        Catch ex As Exception
            ' Errors close the recordset and are handed to Trata_Erros, so the exception doesn't
            ' reach the caller.
            Fechar_Recordset(RsBuscaUltimoKardex)
            Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
        End Try
    End Sub

    ''' <summary>
    ''' Evaluates a cost formula held as SQL text against one invoice item and writes the result to
    ''' the material and to that item. Origem 1 reads entry-invoice items and 2 reads issued-note
    ''' items. Other values run no update but still reach the GravarMD5 call for the material.
    ''' </summary>
    Public Sub Atualiza_Custo_Final(Ds_Regra As String, _
                             Cod_Lancamento As String, _
                             Cod_Material As String, _
                             Cod_ID As String, _
                             Vl_Unitario_Convertido As String, _
                             Origem As Integer)

        Try

            ' DoEvents lets the status bar repaint before the blocking updates. If an error
            ' occurs, the text stays on this message because the "Pronto." line is skipped.
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Custo Final"
            Application.DoEvents()

            ' Strips "@" so formula tokens become bare column names.
            Ds_Regra = Replace(Ds_Regra, "@", "")
            ' The order of these replacements matters. @VL_FCP_ST becomes VL_FCP_ST, then
            ' VL_FCP_ICMS_ST, then IsNull(VL_FCP_ST, 0). An existing VL_FCP_ICMS turns into
            ' VL_FCP_ICMS_ICMS and is restored on the last step.
            Ds_Regra = Replace(Ds_Regra, "VL_FCP", "VL_FCP_ICMS")
            Ds_Regra = Replace(Ds_Regra, "VL_FCP_ICMS_ST", "IsNull(VL_FCP_ST, 0)")
            Ds_Regra = Replace(Ds_Regra, "VL_FCP_ICMS_ICMS", "VL_FCP_ICMS")

            ' The string is compared with 0 by late-bound conversion. A positive converted price
            ' switches the formula to the converted price and quantity columns.
            If Vl_Unitario_Convertido > 0 Then
                Ds_Regra = Replace(Ds_Regra, "VL_UNITARIO", "VL_UNITARIO_CONVERTIDO")
                Ds_Regra = Replace(Ds_Regra, "NR_QUANTIDADE", "NR_QUANTIDADE_CONVERTIDA")
            End If

            Select Case Origem
                ' Entry-invoice items: AL_FCP tokens become PR_FCP, and the ST variant, already
                ' renamed by the first replace, is wrapped in ISNULL so a missing rate counts as
                ' 0.
                Case 1
                    Ds_Regra = Replace(Ds_Regra, "AL_FCP", "PR_FCP")
                    Ds_Regra = Replace(Ds_Regra, "PR_FCP_ST", "ISNULL((PR_FCP_ST), 0)")

                    ' The subquery runs the rewritten formula on the single entry item, identified
                    ' by entry code and item id, and stores the result as the material's final
                    ' cost.
                    CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS" & _
                                    "                        SET VL_CUSTO_FINAL = (SELECT " & Ds_Regra & _
                                    " FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = " & Cod_Lancamento & " AND CD_ID = " & Cod_ID & ") WHERE CD_MATERIAL = " & Cod_Material)

                    ' Writes the same computed value onto the entry item row itself.
                    CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS SET VL_CUSTO_FINAL = (SELECT " & Ds_Regra & " FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = " & Cod_Lancamento & " AND CD_ID = " & Cod_ID & ") WHERE CD_ENTRADA  = " & Cod_Lancamento & " AND CD_ID = " & Cod_ID)
                Case 2
                    ' Issued notes zero the FCP rates. AL_FCP_ST is replaced first because doing
                    ' AL_FCP first would leave "0_ST" in the formula.
                    Ds_Regra = Replace(Ds_Regra, "AL_FCP_ST", 0)
                    Ds_Regra = Replace(Ds_Regra, "AL_FCP", 0)

                    CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS " & _
                                    "           SET VL_CUSTO_FINAL = (SELECT " & Ds_Regra & " FROM DBO.SEL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = " & Cod_Lancamento & " AND CD_ID = " & Cod_ID & ") WHERE CD_MATERIAL = " & Cod_Material)

                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS SET VL_CUSTO_FINAL = (SELECT " & Ds_Regra & " FROM DBO.SEL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = " & Cod_Lancamento & " AND CD_ID = " & Cod_ID & ") WHERE CD_NOTA     = " & Cod_Lancamento & " AND CD_ID = " & Cod_ID)
                    ' Issued-note items get their own GravarMD5 call for the changed item row. The
                    ' material call below runs for every origin.
                    GravarMD5($"CD_NOTA = {Cod_Lancamento} AND CD_ID = {Cod_ID}", "TBL_NOTAS_EMITIDAS_ITENS")
            End Select
            ' Called after either branch with the material filter and table name.
            GravarMD5($"CD_MATERIAL = {Cod_Material}", "TBL_MATERIAIS")
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, "")
        End Try
    End Sub

End Module
