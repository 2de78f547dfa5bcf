using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.MercosMobile
{
    /// <summary>Order of the program made from a sales-force order, and the order's code in the service (0 when not recorded).</summary>
    public class DadosPedidoIntegracaoMercos
    {
        [Column("CD_PEDIDO")]
        public int CodigoPedidoEmpresarial { get; set; }

        [Column("CD_PEDIDO_MERCOS")]
        public long CodigoPedidoMercus { get; set; }
    }
}
