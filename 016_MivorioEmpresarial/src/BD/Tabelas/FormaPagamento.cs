/*
 * Declares the table of the partial FormaPagamento and its key; the [Table] attribute here applies
 * to every partial part, so columns in the other files map here too.
 */
using LinqToDB.Mapping;
using Mivorio.Empresarial.BD.Enumeradores;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Payment term (TBL_FINANCEIRO_FORMAS_PAGAMENTO).</summary>
    [Table("TBL_FINANCEIRO_FORMAS_PAGAMENTO")]
    public partial class FormaPagamento
    {
        /// <summary>
        /// CD_FORMA_PAGAMENTO is the only key, so LinqToDB uses it to find a term for updates and
        /// deletes.
        /// </summary>
        [Column("CD_FORMA_PAGAMENTO"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("CD_TABELA_CONTABIL")]
        public int? CodigoTabelaContabil { get; set; }

        [Column("NR_FORMA_PAGAMENTO_NFE")]
        public int NumeroFormaPagamentoNfe { get; set; }

        /// <summary>
        /// Read into the TipoPagamento enum.
        /// </summary>
        [Column("CD_TIPO_PAGAMENTO")]
        public TipoPagamento TipoPagamento { get; set; }
    }
}
