' Recomputes FCP and FCP-ST taxes for every item of the note shown on the form and, when the
' note's document type asks for a financial entry, recalculates and regenerates its payments. Item
' codes are loaded by a query built from the note code box, and each item goes to the FCP service
' together with the entity code. Payment work runs through a PagamentoLancamentoServico keyed on
' the same note code, with recalculation done before automatic generation.
Imports System.Reflection
Imports System.Text
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Negocios.Fcp
Imports Mivorio.Empresarial.Negocios.Fcp.[Enum]
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas

Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

    Private Sub AtualizarValorFcpItens()
        ' One tax calculation runs per stored item row, so a note with no items does nothing.
        Dim itens = RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQuery(Of Entities.Faturamento.OutrasNotas.OutrasNotasItem)(GerarSqlPesquisaItensNota())

        For Each itemNota In itens
            _fcpServico.CalcularImpostosFcpFcpSt(
                itemNota.CodigoLancamento,
                itemNota.CodigoItem,
                itemNota.CodigoMaterial,
                itemNota.CodigoCme,
                CInt(txt_Entidade.Text),
                OrigemLancamento.OutrasNotas)
        Next
    End Sub

    Private Function GerarSqlPesquisaItensNota() As String
        Dim codigoNota As Long
        ' If the code box is empty or not numeric, codigoNota stays 0 and the query looks for
        ' CD_NOTA = 0.
        Long.TryParse(txt_Codigo.Text, codigoNota)

        Dim query = New StringBuilder()
        query.AppendLine("SELECT CD_ID AS Codigo,")
        query.AppendLine("       CD_ITEM AS CodigoItem,")
        query.AppendLine("       CD_NOTA AS CodigoLancamento,")
        query.AppendLine("       CD_CME AS CodigoCme,")
        query.AppendLine("       CD_MATERIAL AS CodigoMaterial")
        query.AppendLine("FROM TBL_NOTAS_EMITIDAS_ITENS")
        query.AppendLine($"WHERE CD_NOTA = {codigoNota}")

        Return query.ToString
    End Function

    Private Function GerarParcelasValidandoContasAPagarContasAReceberNoTipoDocumento() As Boolean
        Dim TpDocumento = _outrasNotasRepositorio.BuscarTipoDocumento(CInt(txt_TipoDoc.Text))

        ' Operation code 2 needs the receivables flag, and operation code 1 needs the payables
        ' flag; any other code skips payment generation.
        If (TpDocumento.CodigoOperacao = 2 AndAlso TpDocumento.GerarFinanceiroContasReceber = True) Or
            (TpDocumento.CodigoOperacao = 1 AndAlso TpDocumento.GerarFinanceiroContasPagar = True) Then

            ' Recalculation runs first, so automatic generation works from the updated totals.
            RecalcularPagamentos()
            GerarPagamentoAutomaticamente()

        End If
    End Function

    Private Sub GerarPagamentoAutomaticamente()
        Try
            _lancamentoServico = New PagamentoLancamentoServico(
                OrigemPagamento.OutrasNotasEmitidas,
                TipoPagamento.Receber,
                CodigoLancamento:=CInt(txt_Codigo.Text))

            _lancamentoServico.GerarPagamentoAutomaticamente(False)
            _lancamentoServico.GerarParcelasAutomaticamente()
        Catch ex As ValorMinimoPermitidoParcelaExcecao
            ' When an installment falls below the allowed minimum, payments already saved for the
            ' note are deleted before the error is reported.
            Dim nota = _buscarOutrasNotasServico.BuscarOutrasNotas(CLng(txt_Codigo.Text))

            If nota IsNot Nothing Then
                _faturamentoRepositorio.RemoverPagamentos(OrigemPagamento.OutrasNotasEmitidas, nota.Codigo)
            End If

            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, ex)
        Catch ex As Exception
            Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, ex)
        End Try
    End Sub


    Private Sub RecalcularPagamentos()
        Dim _PagamentoLancamentoServico As New PagamentoLancamentoServico(
            OrigemPagamento.OutrasNotasEmitidas, TipoPagamento.Receber, CInt(txt_Codigo.Text))

        _PagamentoLancamentoServico.RecalcularPagamentos()
    End Sub

End Class
