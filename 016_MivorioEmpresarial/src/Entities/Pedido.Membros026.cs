namespace Mivorio.Empresarial.Entities
{
    /// <summary>The customer's purchase order number 026 adds to the invoice's notes (TBL_PEDIDOS.NR_ORDEM_COMPRA).</summary>
    public partial class Pedido
    {
        public string NumeroOrdemCompra { get; set; }
    }
}
