/*
 * Maps accounting history texts, keyed by CD_HISTORICO. Besides the base text DS_HISTORICO, its
 * flags choose which pieces of an entry are added to that text: document, entity, instalment,
 * reference, separator and complement. The Membros026 part adds further such flags.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Contabilidade
{
    /// <summary>Accounting history text (TBL_CONTABIL_HISTORICO).</summary>
    [Table("TBL_CONTABIL_HISTORICO")]
    public partial class HistoricoContabil
    {
        [Column("CD_HISTORICO"), PrimaryKey]
        public int Codigo { get; set; }

        /// <summary>
        /// Null when this history is not linked to another history's code.
        /// </summary>
        [Column("CD_HISTORICO_VINCULADO")]
        public int? CodigoHistoricoVinculado { get; set; }

        [Column("X_COMPLEMENTO")]
        public bool Complemento { get; set; }

        [Column("DS_HISTORICO")]
        public string Descricao { get; set; }

        [Column("X_DOCUMENTO")]
        public bool Documento { get; set; }

        [Column("X_ENTIDADE")]
        public bool Entidade { get; set; }

        [Column("X_PARCELA")]
        public bool Parcela { get; set; }

        [Column("X_REFERENTE")]
        public bool Referente { get; set; }

        [Column("X_SEPARADOR_DADOS")]
        public bool SeparadorDados { get; set; }
    }
}
