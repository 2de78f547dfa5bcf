/*
 * Links a branch's order type to its code in the sales-force service, in TBL_TIPO_PEDIDO_API, with
 * a deleted flag and the integration time.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Faturamento.Pedidos
{
    /// <summary>Order type linked to the sales-force service (TBL_TIPO_PEDIDO_API).</summary>
    [Table("TBL_TIPO_PEDIDO_API")]
    public class TipoPedidoIntegracaoApi
    {
        [Column("CD_CODIGO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        /// <summary>
        /// Holds TipoPedido.CodigoTipoPedido; the service's own code for that type is the 64-bit
        /// value beside it.
        /// </summary>
        [Column("CD_TIPO_PEDIDO")]
        public int CodigoTipoPedido { get; set; }

        [Column("CD_TIPO_PEDIDO_API")]
        public long CodigoTipoPedidoApi { get; set; }

        [Column("X_EXCLUIDO")]
        public bool Excluido { get; set; }

        [Column("DT_INTEGRACAO")]
        public DateTime DataIntegracao { get; set; }
    }
}
