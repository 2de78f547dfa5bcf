/*
 * Five timings of supply and payment, numbered 1 to 5. No member is 0, so an unset TipoOperacao
 * holds an unnamed value.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.Enums
{
    public enum TipoOperacaoDeServicosBensImoveisEnum
    {
        FornecimentoComPagamentoPosterior = 1,
        RecebimentoDoPagamentoComFornecimentoJaRealizado = 2,
        FornecimentoComPagamentoJaRealizado = 3,
        RecebimentoDoPagamentoComFornecimentoPosterior = 4,
        FornecimentoERecebimentoDoPagamentoConcomitantes = 5
    }
}
