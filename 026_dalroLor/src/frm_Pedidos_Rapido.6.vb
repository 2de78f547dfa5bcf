' Handles the payment side of the quick order form. Both routines build a
' PagamentoLancamentoServico for the order whose code is typed in txt_Codigo, as a receivable of
' order origin, and hand the work to it. One recalculates the existing payments. The other
' generates the payment and then its installments, and removes the stored payments when an
' installment falls under the allowed minimum.
Imports System.Math
Imports AutoMapper
Imports dalroLor.BD
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Parametro
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Persistencia.FiltroRelatorios
Imports Mivorio.Empresarial.Entities.Estoque
Imports Mivorio.Empresarial.Entities.Patrimonio
Imports Mivorio.Empresarial.Entities.Estoque.Enumeradores
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio.Cadastros
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Entities.Cadastros
Imports dalroLor.Utilitarios.Configuracoes
Imports AutoMapper.QueryableExtensions
Imports System.Reflection
Imports Mivorio.Empresarial.Entities.Administrativo.Sistema
Imports Mivorio.Empresarial.Data.Business
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Utilitarios
Imports dalroLor.Utilitarios
Imports Mivorio.Bibliotecas.Bibliotecas
Imports Mivorio.Empresarial.Controles

Partial Public Class frm_Pedidos_Rapido
    Inherits System.Windows.Forms.Form

#Region "Pagamento"

    ''' <summary>
    ''' Esse método é utilizado para quando você saiu do pedido voltar na próxima nota para verificar se o o valor final que está 
    ''' no bd é o mesmo que está na tela e recalcular os pagamentos
    ''' </summary>
    Private Sub RecalcularPagamentos()
        ' CInt throws if txt_Codigo is empty or not numeric, and with no handler here the
        ' exception reaches the caller.
        Dim lancamentoServico As PagamentoLancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.Pedido, TipoPagamento.Receber, CInt(txt_Codigo.Text))
        lancamentoServico.RecalcularPagamentos()
    End Sub

    Private Sub GerarPagamentoAutomaticamente()
        Try
            ' The service is stored in the form-level field, so this instance replaces any earlier
            ' one.
            _lancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.Pedido, TipoPagamento.Receber, CInt(txt_Codigo.Text))
            _lancamentoServico.GerarPagamentoAutomaticamente(False, Nothing)
            ' Installments are generated only after the payment has been generated on the line
            ' above.
            _lancamentoServico.GerarParcelasAutomaticamente()
        Catch ex As ValorMinimoPermitidoParcelaExcecao
            ' The order is looked up again, so payments are removed only when it is found. The
            ' error is reported either way.
            Dim pedido As Pedido = _pedidoServico.BuscarPedido(CInt(txt_Codigo.Text))
            If pedido IsNot Nothing Then _repositorioFaturamento.RemoverPagamentos(OrigemPagamento.Pedido, pedido.Codigo)
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Catch ex As Exception
            ' Any other failure, including a non-numeric code, is only reported, and nothing is
            ' removed here.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
