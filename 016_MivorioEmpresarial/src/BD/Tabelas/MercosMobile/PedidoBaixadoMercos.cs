/*
 * Maps TBL_PEDIDO_BAIXADOS_MERCOS; each row pairs an order of the program with the sales-force
 * order it came from, with the program's status, the download time and the source platform.
 */
using System;
using LinqToDB.Mapping;
using Mivorio.Empresarial.BD.Tabelas.MercosMobile.Enumeradores;

namespace Mivorio.Empresarial.BD.Tabelas.MercosMobile
{
    /// <summary>Order downloaded from the sales-force service into TBL_PEDIDOS (TBL_PEDIDO_BAIXADOS_MERCOS).</summary>
    [Table("TBL_PEDIDO_BAIXADOS_MERCOS")]
    public class PedidoBaixadoMercos
    {
        /// <summary>
        /// Identity, assigned by the database on insert.
        /// </summary>
        [Column("CD_CODIGO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("CD_PEDIDO_EMPRESARIAL")]
        public int CodigoPedidoEmpresarial { get; set; }

        [Column("CD_PEDIDO_MERCOS")]
        public long CodigoPedidoMercos { get; set; }

        [Column("CD_STATUS_EMPRESARIAL")]
        public int CodigoStatusEmpresarial { get; set; }

        [Column("DT_BAIXA")]
        public DateTime DataBaixa { get; set; }

        /// <summary>
        /// Stored as the enum's number; its only member is written as 1.
        /// </summary>
        [Column("NR_PLATAFORMA_INTEGRACAO")]
        public ETipoPlataformaIntegracao NumeroPlataformaIntegracao { get; set; }
    }
}
