/*
 * Maps one instalment of a sales order in TBL_PEDIDOS_PARCELAS for LinqToDB: CD_PEDIDO links it to
 * its Pedido, NR_PARCELA numbers it, and it holds the due date and amount; no column carries a
 * PrimaryKey attribute.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Instalment of a sales order (TBL_PEDIDOS_PARCELAS).</summary>
    [Table("TBL_PEDIDOS_PARCELAS")]
    public class PedidoParcela
    {
        [Column("CD_PEDIDO")]
        public int CodigoPedido { get; set; }

        [Column("NR_PARCELA")]
        public int NumeroParcela { get; set; }

        [Column("DT_VENCIMENTO")]
        public DateTime DataVencimento { get; set; }

        [Column("VL_PARCELA")]
        public decimal Valor { get; set; }
    }
}
