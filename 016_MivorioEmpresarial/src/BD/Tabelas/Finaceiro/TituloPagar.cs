/*
 * Maps a payable in TBL_FINANCEIRO_TITULOS_APAGAR with its company, branch, registration, payment
 * term, note series, dates and document. TituloPagar.Membros026.cs adds the purchase entry the
 * payable came from.
 */
using LinqToDB.Mapping;
using System;

namespace Mivorio.Empresarial.BD.Tabelas.Finaceiro
{
    /// <summary>Payable (TBL_FINANCEIRO_TITULOS_APAGAR).</summary>
    [Table("TBL_FINANCEIRO_TITULOS_APAGAR")]
    public partial class TituloPagar : Ifiltros
    {
        /// <summary>
        /// Not an identity; the caller supplies the launch code, which TituloPagarBaixa rows also
        /// carry.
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

        [Column("CD_SERIE_NOTA")]
        public string CodigoSerieNota { get; set; }

        /// <summary>
        /// Nullable, while DataLancamento always has a value.
        /// </summary>
        [Column("DT_EMISSAO")]
        public DateTime? DataEmissao { get; set; }

        [Column("DT_LANCAMENTO")]
        public DateTime DataLancamento { get; set; }

        [Column("NR_DOCUMENTO")]
        public string NumeroDocumento { get; set; }
    }
}
