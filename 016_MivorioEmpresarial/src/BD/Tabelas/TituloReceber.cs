/*
 * Maps the receivable header with linq2db: its key, company, branch, entity, payment form, point
 * of sale, entry date and document number; the sale-invoice link is mapped in the Membros026 part
 * of the class.
 */
using LinqToDB.Mapping;
using System;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Receivable (TBL_FINANCEIRO_TITULOS_ARECEBER).</summary>
    [Table("TBL_FINANCEIRO_TITULOS_ARECEBER")]
    public partial class TituloReceber
    {
        /// <summary>
        /// CD_LANCAMENTO is the single key; instalments and settlements refer back to it through
        /// their own CD_LANCAMENTO column.
        /// </summary>
        [Column("CD_LANCAMENTO"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("CD_ENTIDADE")]
        public int CodigoEntidade { get; set; }

        [Column("CD_FILIAL")]
        public int CodigoFilial { get; set; }

        [Column("CD_FORMA_PAGAMENTO")]
        public int CodigoFormaPagamento { get; set; }

        /// <summary>
        /// Nullable, so a receivable with no point of sale reads as null rather than zero.
        /// </summary>
        [Column("CD_PDV")]
        public int? CodigoPdv { get; set; }

        [Column("DT_LANCAMENTO")]
        public DateTime DataLancamento { get; set; }

        [Column("NR_DOCUMENTO")]
        public string NumeroDocumento { get; set; }
    }
}
