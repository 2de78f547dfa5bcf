' Generates and recalculates receivable payments for the service order whose code is in
' txt_Codigo, each time through a PagamentoLancamentoServico built from that code. If an
' installment falls below the permitted minimum during generation, the payments stored for that
' order are removed.
Imports System.Data.OleDb
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Repositorio.Produtos
Imports Mivorio.SuporteOnline

Partial Public Class frm_Ordem_Servico
    Inherits System.Windows.Forms.Form

#Region "Atributos"
    ' Repositorio
    ' Serviços

#End Region

#Region "Subrotinas"

    Private Sub GerarPagamentoAutomaticamente()
        Try
            'Primeiro , instanciar o objeto PagamentosServico                    
            _lancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.OrdemServico, Enumeradores.TipoPagamento.Receber, txt_Codigo.Text)

            ' Installments are generated second, on the same instance that has just generated the
            ' payment.
            _lancamentoServico.GerarPagamentoAutomaticamente(False, Nothing)
            _lancamentoServico.GerarParcelasAutomaticamente()

        Catch ex As ValorMinimoPermitidoParcelaExcecao
            ' Stored payments for the order are removed before the error is reported; if the order
            ' is not found in the database, nothing is removed.
            Dim OsBD = _buscaFaturamentoServico.ObterOrdemServico(txt_Codigo.Text)
            If OsBD IsNot Nothing Then _repositorioFaturamento.RemoverPagamentos(OrigemPagamento.OrdemServico, OsBD.Codigo)
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        Catch ex As Exception
            ' Any other failure is only reported, and nothing is removed.
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub
    Private Sub RecalcularPagamentos()
        ' This builds a new service instance rather than reusing _lancamentoServico, and has no
        ' error handling, so exceptions reach the caller.
        Call New PagamentoLancamentoServico(OrigemPagamento.OrdemServico, Enumeradores.TipoPagamento.Receber, txt_Codigo.Text).RecalcularPagamentos()
    End Sub

#End Region

End Class
