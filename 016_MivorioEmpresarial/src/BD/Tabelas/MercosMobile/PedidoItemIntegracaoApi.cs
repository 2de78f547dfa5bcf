/*
 * Maps TBL_PEDIDO_ITEM_API; each row pairs an item of an order of the program with that item's
 * code in the sales-force service and the source platform.
 */
using System;
using LinqToDB.Mapping;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile.Enumeradores;

namespace Mivorio.Empresarial.BD.Tabelas.MercosMobile
{
    /// <summary>Item of a downloaded order and its code in the sales-force service (TBL_PEDIDO_ITEM_API).</summary>
    [Table("TBL_PEDIDO_ITEM_API")]
    public class PedidoItemIntegracaoApi
    {
        /// <summary>
        /// Identity; the database assigns it.
        /// </summary>
        [Column("CD_CODIGO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_PEDIDO")]
        public int CodigoPedido { get; set; }

        [Column("CD_ID_ITEM")]
        public int CodigoIdItem { get; set; }

        [Column("CD_ID_ITEM_API")]
        public long CodigoIdItemApi { get; set; }

        /// <summary>
        /// Stored as a number, 1 for the enum's only member.
        /// </summary>
        [Column("NR_PLATAFORMA_INTEGRACAO")]
        public ETipoPlataformaIntegracao NumeroPlataformaIntegracao { get; set; }
    }
}
