namespace Mivorio.Empresarial.Dominio.Entidades
{
    /// <summary>An item of an order (TBL_PEDIDOS_ITENS) with what its FCP recalculation needs.</summary>
    public class PedidoItem
    {
        public int CodigoPedido { get; set; }
        public int CodigoItem { get; set; }
        public int CodigoMaterial { get; set; }
        public int? CodigoCme { get; set; }

        /// <summary>The SELECT (without WHERE) whose aliases fill this class.</summary>
        public static string ObterSQL()
        {
            return "SELECT CD_PEDIDO AS CodigoPedido, CD_ITEM AS CodigoItem, CD_MATERIAL AS CodigoMaterial, CD_CME AS CodigoCme FROM TBL_PEDIDOS_ITENS";
        }
    }
}
