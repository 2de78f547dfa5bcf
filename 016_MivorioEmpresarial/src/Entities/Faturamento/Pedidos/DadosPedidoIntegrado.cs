using System.Collections.Generic;

namespace Mivorio.Empresarial.Entities.Faturamento.Pedidos
{
    /// <summary>An invoice of a downloaded sales-force order, with its items.</summary>
    public class DadosPedidoIntegrado
    {
        public int CodigoNota { get; set; }

        public long CodigoPedidoIntegrado { get; set; }

        public long? CodigoTipoPedidoIntegrado { get; set; }

        public List<DadosPedidoIntegradoItem> Itens { get; set; } = new List<DadosPedidoIntegradoItem>();
    }

    /// <summary>An invoiced item of a downloaded order and its id in the sales-force service.</summary>
    public class DadosPedidoIntegradoItem
    {
        public int CodigoItem { get; set; }

        public int CodigoItemIntegrado { get; set; }

        public decimal Quantidade { get; set; }
    }
}
