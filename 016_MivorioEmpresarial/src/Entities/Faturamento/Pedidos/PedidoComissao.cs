namespace Mivorio.Empresarial.Entities.Faturamento.Pedidos
{
    /// <summary>A seller's commission share of an order's service item (TBL_PEDIDOS_SERVICOS_COMISSOES), as its detail grid lists it.</summary>
    public class PedidoComissao
    {
        /// <summary>The share's identifier (CD_PEDIDO_COMISSAO).</summary>
        public int Codigo { get; set; }

        public int CodigoItem { get; set; }

        public int CodigoVendedor { get; set; }

        public string DescricaoVendedor { get; set; }

        /// <summary>The commission rate (PR_COMISSAO).</summary>
        public decimal Comissao { get; set; }
    }
}
