namespace Mivorio.Empresarial.Entities.Faturamento.PreVenda
{
    /// <summary>A pre-sale as the payment-term rules see it.</summary>
    public class PreVenda : LancamentoFaturamento
    {
    }
}
