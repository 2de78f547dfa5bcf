namespace Mivorio.Empresarial.Entities
{
    /// <summary>A sales order (TBL_PEDIDOS) as the payment-term rules see it.</summary>
    public partial class Pedido : Faturamento.LancamentoFaturamento
    {
    }
}
