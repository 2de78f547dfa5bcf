namespace Mivorio.Empresarial.Entities.Faturamento.OrdemServico
{
    /// <summary>A service order as the payment-term rules see it.</summary>
    public class OrdemServico : LancamentoFaturamento
    {
    }
}
