' Answers two questions about a launch code, using the faturamento repository, the data context
' and a generic column lookup: whether any of its payable payments uses a payment form flagged to
' take an entry value, and whether its billing-note row has status 2.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Entities.Tabelas
Imports MRG.Controls.UI.LoadingEffect
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.BD.Helpers

Partial Public Class frm_Notas_Faturamento_Dinamico
    Inherits System.Windows.Forms.Form

    Private Function ValidarConfiguracaoEntradaFormaPagamento(codigoLancamento As String) As Boolean

        Dim listaPagamentos = Me._repositorioFaturamento.BuscarPagamentos(OrigemPagamento.Lancamento, TipoPagamento.Pagar, codigoLancamento)

        ' Returns true at the first payment whose form carries the InformarValorEntrada flag, so
        ' an empty list yields false.
        For Each ccr In listaPagamentos

            Dim validarInformarValorEntrada = Me._contexto.FormaPagamentos.FirstOrDefault(Function(x) x.Codigo = ccr.CodigoFormaPagamento AndAlso x.InformarValorEntrada)

            If validarInformarValorEntrada IsNot Nothing Then

                Return True

            End If

        Next

        Return False

    End Function

    Public Function VerificarNotaJaFaturada(codigoLancamento As Integer) As Boolean

        ' Reads CD_STATUS for the row matching CD_LANCAMENTO, passing this method's and form's
        ' names to the lookup, and is true only when that value equals 2.
        Return Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                          Me.Name,
                                          "CD_STATUS",
                                         "DBO.TBL_NOTAS_FATURAMENTO",
                                         $"CD_LANCAMENTO = {codigoLancamento}",
                                          "",
                                          "") = 2

    End Function

End Class
