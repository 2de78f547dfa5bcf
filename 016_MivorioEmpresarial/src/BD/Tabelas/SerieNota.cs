/*
 * Maps an invoice series of TBL_EMPRESAS_FILIAIS_SERIE_NOTAS for LinqToDB, keyed by CD_SERIE, with
 * its Sintegra code, SPED text, species and series number; the branch and active columns are
 * declared in SerieNota.Membros026.cs.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Invoice series of a branch (TBL_EMPRESAS_FILIAIS_SERIE_NOTAS).</summary>
    [Table("TBL_EMPRESAS_FILIAIS_SERIE_NOTAS")]
    public partial class SerieNota
    {
        [Column("CD_SERIE"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("CD_SINTEGRA")]
        public int CodigoSintegra { get; set; }

        [Column("DS_SPED")]
        public string DescricaoSped { get; set; }

        [Column("DS_ESPECIE")]
        public string Especie { get; set; }

        [Column("NR_SERIE")]
        public string NumeroSerie { get; set; }
    }
}
