namespace Mivorio.Empresarial.Entities
{
    public partial class Pedido
    {
        /// <summary>The number of volumes of the order (TBL_PEDIDOS.NR_QUANTIDADE).</summary>
        public decimal NumeroQuantidade { get; set; }
    }
}
