namespace Mivorio.Empresarial.Entities.Faturamento.Enumeradores
{
    /// <summary>
    /// Kind of TEF payment for the invoice, carried by Mivorio.TEF's DadosTransacao; no caller names a
    /// member yet.
    /// </summary>
    public enum ETipoPagamentoTefNfe
    {
    }
}
