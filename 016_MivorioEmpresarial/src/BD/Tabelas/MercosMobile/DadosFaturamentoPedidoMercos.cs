/*
 * Query result pairing an order of the program with its code in the sales-force service, plus the
 * order's status, invoicing date, invoice number and invoiced value; with no Table attribute,
 * LinqToDB reads it by these column names from whatever SQL selects them.
 */
using System;
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.MercosMobile
{
    /// <summary>Invoicing of a downloaded order, to be pushed back to the sales-force service.</summary>
    public class DadosFaturamentoPedidoMercos
    {
        [Column("CD_PEDIDO_EMPRESARIAL")]
        public int CodigoPedidoEmpresarial { get; set; }

        [Column("CD_PEDIDO_MERCOS")]
        public long CodigoPedidoMercos { get; set; }

        [Column("CD_STATUS")]
        public int CodigoStatusPedidoEmpresarial { get; set; }

        [Column("DT_FATURAMENTO")]
        public DateTime DataFaturamentoPedido { get; set; }

        [Column("NR_DOCUMENTO")]
        public string NumeroNotaFiscalVinculadoPedido { get; set; }

        [Column("VL_FATURADO")]
        public decimal ValorPedidoFaturado { get; set; }
    }
}
