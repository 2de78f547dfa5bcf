namespace Mivorio.Empresarial.Entities.Financeiro.Enumeradores
{
    /// <summary>
    /// Payment type of a financial entry, carried by Mivorio.TEF's DadosTransacao; no caller names a
    /// member yet.
    /// </summary>
    public enum TipoPagamento
    {
    }
}
