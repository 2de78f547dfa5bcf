/*
 * Maps a fiscal printer row of TBL_PDV_IMPRESSORAS for LinqToDB, keyed by CD_IMPRESSORA, with its
 * model, serial number, cash register number, type text and the series codes it uses for NFC-e and
 * SAT CF-e documents.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Pdv
{
    /// <summary>Fiscal printer of a PDV (TBL_PDV_IMPRESSORAS).</summary>
    [Table("TBL_PDV_IMPRESSORAS")]
    public partial class ImpressoraFiscalPdv
    {
        [Column("CD_IMPRESSORA"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("CD_MODELO")]
        public int CodigoModelo { get; set; }

        [Column("CD_SERIE_NFCE")]
        public int CodigoSerieNfce { get; set; }

        [Column("CD_SERIE_SAT_CFE")]
        public int CodigoSerieSatCfe { get; set; }

        [Column("DS_DESCRICAO")]
        public string Descricao { get; set; }

        [Column("NR_INCREMENTO_REDUCAO_Z")]
        public int IncrementoReducaoZ { get; set; }

        /// <summary>
        /// X_NFCE and X_SAT_CFE are read as bool, and each flag sits beside the series code of the
        /// same document type (CD_SERIE_NFCE, CD_SERIE_SAT_CFE).
        /// </summary>
        [Column("X_NFCE")]
        public bool Nfce { get; set; }

        [Column("NR_CAIXA")]
        public int NumeroCaixa { get; set; }

        [Column("NR_SERIE")]
        public string NumeroSerie { get; set; }

        [Column("X_SAT_CFE")]
        public bool SatCfe { get; set; }

        [Column("DS_TIPO")]
        public string Tipo { get; set; }
    }
}
