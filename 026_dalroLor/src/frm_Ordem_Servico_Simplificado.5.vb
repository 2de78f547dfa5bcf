' Creates a payable payment for the service order shown on the form and generates its
' installments, passing any failure to Trata_Erros.
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Negocios.Faturamento

Partial Public Class frm_Ordem_Servico_Simplificado
    Inherits System.Windows.Forms.Form

    Private Sub GerarPagamentoAutomaticamente()

        Try

            ' Replaces any earlier _lancamentoServico with one keyed by the code currently in
            ' txt_Codigo.
            _lancamentoServico = New PagamentoLancamentoServico(OrigemPagamento.LancamentoServico, Enumeradores.TipoPagamento.Pagar, txt_Codigo.Text)

            _lancamentoServico.GerarPagamentoAutomaticamente(False)

            ' Runs only after the payment step above, on the same object.
            _lancamentoServico.GerarParcelasAutomaticamente()

        Catch ex As Exception
            ' Appends the current method's name to the error message.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
