' Builds the receivable payment installments for the order whose code is in txt_Codigo, delegating
' to PagamentoLancamentoServico with order origin and receivable type. Generation keeps its
' service in the shared _lancamentoServico field, while recalculation uses a local instance.
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio.Faturamentos

Partial Public Class frm_Pedidos
    Inherits System.Windows.Forms.Form

    Private Sub GerarPagamentoAutomaticamente()
        Try
            ' A non-numeric txt_Codigo makes CInt throw, which the general Catch reports.
            _lancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.Pedido, TipoPagamento.Receber, CInt(txt_Codigo.Text))
            _lancamentoServico.GerarPagamentoAutomaticamente()
        Catch ex As ValorMinimoPermitidoParcelaExcecao
            ' The order is looked up again so payments are removed only when it exists.
            Dim pedido = _pedidoServico.BuscarPedido(CInt(txt_Codigo.Text))
            If pedido IsNot Nothing Then
                ' Undoes payments already recorded when an installment falls below the allowed
                ' minimum.
                _repositorioFaturamento.RemoverPagamentos(OrigemPagamento.Pedido, pedido.Codigo)
            End If
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub RecalcularPagamentos()
        ' With no Try here, a non-numeric code or a service error reaches the caller.
        Dim lancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.Pedido, TipoPagamento.Receber, CInt(txt_Codigo.Text))
        lancamentoServico.RecalcularPagamentos()
    End Sub

End Class
