' Helpers for the quote form that load the current quote's entry, recalculate its receivable
' payments and read whether its row is flagged as merged, each keyed by a code read from a form
' control.
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio.Faturamentos

Partial Public Class frm_Orcamentos
    Inherits System.Windows.Forms.Form

    Private Function BuscarOrcamento() As Entities.Faturamento.Orcamento.Orcamento

        ' CInt throws if the label text is not numeric.
        Return _repositorioFaturamento.ObterLancamento(Entities.Faturamento.OrigemPagamento.Orcamento, CInt(lbl_Cod.Text))

    End Function

    Private Sub RecalcularPagamentos()

        Dim pagamento = New PagamentoLancamentoServico(Entities.Faturamento.OrigemPagamento.Orcamento,
                                                       Entities.Faturamento.Enumeradores.TipoPagamento.Receber, CInt(txt_Codigo.Text))

        pagamento.RecalcularPagamentos()

    End Sub

    Private Function IsLancamentoMesclado() As Boolean

        ' Val turns non-numeric text into 0, so the query looks up code 0 instead of throwing.
        Dim sql = $"SELECT X_DAV_MESCLADA FROM TBL_ORCAMENTOS WHERE CD_ORCAMENTO = {CLng(Val(lbl_Cod.Text))}"

        Return Funcoes.retornarValorConsulta(Of Boolean)(sql, False, False)

    End Function

End Class
