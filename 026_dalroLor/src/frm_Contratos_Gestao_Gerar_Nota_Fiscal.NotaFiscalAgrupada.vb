' Issues grouped service invoices inside one transaction. For each group of staging-row ids it
' inserts a header and, per row, one service item and one billed-service link. A stored procedure
' then totals the invoice, and each distinct contract of the group is linked and has its cost
' split. Invoice numbers collect in notasGeradas, and only after the commit are receivables
' generated for each and the numbers shown. Any error cancels the transaction and leaves before
' receivables are generated.
Imports System.Collections.Generic

Partial Public Class frm_Contratos_Gestao_Gerar_Nota_Fiscal

    ''' <summary>
    ''' One service invoice (TBL_NOTAS_FATURAMENTO) per group of selected rows of TMP_CONTRATOS_GESTAO
    ''' (their CD_ID), with one service item per row: the header from the screen's fields and the
    ''' group's first row, the item's taxes from Get_Aliquota_Impostos, then SP_TOTAL_NOTAS_FATURAMENTO,
    ''' the contract links, the cost breakdown and the receivables of each invoice.
    ''' </summary>
    Private Sub GerarNotaFiscalAgrupada(listaLancamentos As List(Of List(Of Integer)), emitirNotaUnificada As Boolean, nomeSoftwareNfse As String)
        ' An empty list returns before any transaction is opened.
        If listaLancamentos.Count = 0 Then Exit Sub
        If Not Transacao_Iniciar(Me) Then Exit Sub

        Dim notasGeradas As New List(Of Integer)
        Try
            ' CDate throws on an invalid emission date, and the Catch then cancels the
            ' transaction.
            Dim dataEmissao As Date = CDate(txt_DtEmissao.Text)
            ' The competence date falls back to the emission date when its field does not hold a
            ' date.
            Dim dataCompetencia As Date = If(IsDate(txt_DtCompetencia.Text), CDate(txt_DtCompetencia.Text), dataEmissao)

            For Each grupo In listaLancamentos
                ' Marcadores builds one marker per id of the group, bound in order to the ids as
                ' Long; ORDER BY CD_ID fixes the order of the items.
                Dim linhas As DataTable = Tabela_Recordset(Executar_Consulta("SELECT CD_ID, CD_CONTRATO, CD_ENTIDADE, CD_SERVICO FROM DBO.TMP_CONTRATOS_GESTAO WHERE CD_ID IN (" & Marcadores(grupo.Count) & ") ORDER BY CD_ID",
                                                                             grupo.Select(Function(codigo) CObj(CLng(codigo))).ToArray()))
                ' The distinct contract codes are joined as text, such as "12, 15"; the same
                ' string feeds the observation lookup and, split again, the contract links below.
                Dim contratos As String = String.Join(", ", linhas.Rows.Cast(Of DataRow)().Select(Function(l) CLng(l("CD_CONTRATO"))).Distinct())
                ' The contract observation is added only when X_Exportar_OBS_Contrato is set, and
                ' Trim removes the space left when either part is empty.
                Dim observacao As String = Trim(txt_OBS.Text & " " & If(X_Exportar_OBS_Contrato, ObterObservacaoContrato(contratos, txt_DtEmissao.Text), ""))

                ' The client is the entity of the group's first row (the lowest CD_ID), and the
                ' status is inserted as 1. The carteira, payment, freight and seller fields must
                ' hold numbers, or CLng throws and everything is cancelled.
                Executar_Consulta("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO (CD_USUARIO, CD_USUARIOAT, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, CD_STATUS, CD_CARTEIRA, CD_FORMA_PAGAMENTO, " &
                                  "CD_FRETE, CD_VENDEDOR, DT_EMISSAO, DT_COMPETENCIA, DT_CADASTRO, DT_ATUALIZACAO, DS_OBS) VALUES (?, ?, ?, ?, ?, 1, ?, ?, ?, ?, ?, ?, GETDATE(), GETDATE(), ?)",
                                  CLng(Codigo_Usuario), CLng(Codigo_Usuario), CLng(Codigo_Empresa), CLng(Codigo_Filial), CLng(linhas.Rows(0)("CD_ENTIDADE")),
                                  CLng(txt_Carteira.Text), CLng(txt_FrPagto.Text), CLng(txt_Frete.Text), CLng(txt_Vendedor.Text), dataEmissao, dataCompetencia, observacao)
                ' The identity just created numbers the invoice for every insert that follows.
                Dim numFatura As Integer = CInt(Busca_Identity("TBL_NOTAS_FATURAMENTO"))
                GravarMD5($"CD_LANCAMENTO = {numFatura}", "TBL_NOTAS_FATURAMENTO", "")

                Dim item As Long = 0
                For Each linha As DataRow In linhas.Rows
                    ' Item numbers restart at 1 for each invoice and follow the row order.
                    item += 1
                    ' The rates used by the next insert (Al_ISS, Al_IRRF, Al_INSS, Al_CSLL) are
                    ' read after this call, once per row, from that row's entity, service and
                    ' contract.
                    Get_Aliquota_Impostos(linha("CD_ENTIDADE").ToString, linha("CD_SERVICO").ToString, txt_CME.Text, linha("CD_CONTRATO").ToString, numFatura)
                    ' Quantity, price, total and description are copied from the staging row;
                    ' VL_TOTAL also serves as the ISS and INSS base, and the unit is fixed as UN.
                    Executar_Consulta("INSERT INTO DBO.TBL_NOTAS_FATURAMENTO_SERVICOS (CD_LANCAMENTO, CD_ITEM, CD_VENDEDOR, CD_SERVICO, CD_USUARIO, CD_USUARIOAT, CD_CME, NR_QUANTIDADE, VL_UNITARIO, " &
                                      "VL_TOTAL, VL_BASE_ISS, AL_ISS, AL_IRRF, AL_INSS, VL_BASE_INSS, AL_CSLL, DS_SERVICO, DS_UNIDADE, DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO) " &
                                      "SELECT ?, ?, ?, CD_SERVICO, ?, ?, ?, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_TOTAL, ?, ?, ?, VL_TOTAL, ?, DS_SERVICO, 'UN', DS_OBS, GETDATE() " &
                                      "FROM DBO.TMP_CONTRATOS_GESTAO WHERE CD_ID = ?",
                                      CLng(numFatura), item, CLng(txt_Vendedor.Text), CLng(Codigo_Usuario), CLng(Codigo_Usuario), CLng(txt_CME.Text),
                                      CDbl(Al_ISS), CDbl(Al_IRRF), CDbl(Al_INSS), CDbl(Al_CSLL), CLng(linha("CD_ID")))
                    ' The month and year stored here come from the emission date, not the
                    ' competence date.
                    Executar_Consulta("INSERT INTO DBO.TBL_CONTRATOS_GESTAO_NOTAS_SERVICOS_FATURADOS (CD_CONTRATO, CD_LANCAMENTO_FATURAMENTO, DS_MES, DS_ANO, CD_VALOR_FIXO, CD_VALOR_VARIAVEL, DS_ORIGEM) " &
                                      "SELECT CD_CONTRATO, ?, ?, ?, CD_VALOR_FIXO, CD_VALOR_VARIAVEL, DS_ORIGEM FROM DBO.TMP_CONTRATOS_GESTAO WHERE CD_ID = ?",
                                      CLng(numFatura), CLng(dataEmissao.Month), CLng(dataEmissao.Year), CLng(linha("CD_ID")))
                Next

                ' The procedure runs after all items are in, so it totals the complete invoice.
                Executar_Consulta("EXEC DBO.SP_TOTAL_NOTAS_FATURAMENTO ?", CLng(numFatura))

                ' The string is split on its commas, and Trim removes the spaces the join added.
                For Each contrato In contratos.Split(","c)
                    Executar_Consulta("INSERT INTO DBO.TBL_CONTRATOS_GESTAO_NOTAS (CD_CONTRATO, CD_LANCAMENTO_FATURAMENTO) VALUES (?, ?)", CLng(Trim(contrato)), CLng(numFatura))
                    DesdobramentoCustoContrato(Trim(contrato), numFatura.ToString)
                Next
                notasGeradas.Add(numFatura)
            Next

            ' A failed commit returns without generating receivables or showing the message.
            If Not Transacao_Finalizar(Me) Then Exit Sub
        Catch ex As Exception
            Transacao_Cancelar(Me)
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
            Exit Sub
        End Try

        ' Receivables are generated outside the transaction, one invoice at a time, only for
        ' invoices that were committed.
        For Each numFatura In notasGeradas
            GerarPagamentoAutomaticamente(numFatura)
        Next

        ' The message lists the invoice numbers separated by commas, for example "101, 102".
        MsgBox("Nota(s) Fiscal(is) gerada(s): " & String.Join(", ", notasGeradas), MsgBoxStyle.Information, My.Application.Info.Title)
    End Sub

End Class
