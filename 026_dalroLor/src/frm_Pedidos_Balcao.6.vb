' Generates and recalculates receivable payments for the order whose code is in txt_Codigo, each
' call building a new PagamentoLancamentoServico for the order origin. Generation creates the
' payment, then its installments, and reports failures through Procedures.Trata_Erros instead of
' throwing.
#Region "Imports"

Imports System.Reflection
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Estoque.Enumeradores
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio.Faturamentos

#End Region

Partial Public Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

#Region "Declarações"

#End Region

#Region "Métodos"
    Private Sub GerarPagamentoAutomaticamente()
        Try
            ' The service is kept in _lancamentoServico; a non-numeric txt_Codigo makes CInt
            ' throw, and the general handler below reports it.
            _lancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.Pedido,
                                                                TipoPagamento.Receber,
                                                                CInt(txt_Codigo.Text))

            _lancamentoServico.GerarPagamentoAutomaticamente(False, Nothing)
            _lancamentoServico.GerarParcelasAutomaticamente()
        Catch excecao As ValorMinimoPermitidoParcelaExcecao
            ' On a minimum-installment-value failure the order is looked up again and, only if it
            ' exists, its payments with the order origin are removed before the error is shown.
            Dim pedido = _pedidoServico.BuscarPedido(CInt(txt_Codigo.Text))

            If pedido IsNot Nothing Then
                _repositorioFaturamento.RemoverPagamentos(OrigemPagamento.Pedido, pedido.Codigo)
            End If

            Procedures.Trata_Erros(excecao.Message & vbCrLf &
                                   "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                                   Me.Name, Nothing)
        Catch excecao As Exception
            Procedures.Trata_Erros(excecao.Message & vbCrLf &
                                   "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name,
                                   Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike generation, recalculation has no handler, so a non-numeric code or a service
    ''' exception reaches the caller.
    ''' </summary>
    Private Sub RecalcularPagamentos()
        Dim servico = New PagamentoLancamentoServico(OrigemPagamento.Pedido,
                                                     TipoPagamento.Receber,
                                                     CInt(txt_Codigo.Text))
        servico.RecalcularPagamentos()
    End Sub

#End Region


End Class
