namespace Mivorio.Empresarial.Entities.Faturamento
{
    /// <summary>A document whose payment terms (payment method and wallet) an import may copy.</summary>
    public interface ILancamento
    {
        int CodigoFormaPagamento { get; }
        int CodigoCarteira { get; }
    }
}
