/*
 * Maps the production-order header TBL_ORDEM_PRODUCAO for LinqToDB: the order key in CD_ENTRADA,
 * company, branch, entry date, status and optional client and sales-order codes.
 */
using LinqToDB.Mapping;
using System;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Production order header (TBL_ORDEM_PRODUCAO), with the columns frm_Ordem_Producao writes.</summary>
    [Table("TBL_ORDEM_PRODUCAO")]
    public class OrdemProducao
    {
        [Column("CD_ENTRADA"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        /// <summary>
        /// This is nullable, like CodigoPedido, so an order row need not point to a client or a
        /// sales order.
        /// </summary>
        [Column("CD_CLIENTE")]
        public int? CodigoCliente { get; set; }

        [Column("CD_PEDIDO")]
        public int? CodigoPedido { get; set; }

        /// <summary>1 when the order is created.</summary>
        [Column("CD_STATUS")]
        public int Status { get; set; }

        [Column("DT_ENTRADA")]
        public DateTime? DataEntrada { get; set; }
    }
}
