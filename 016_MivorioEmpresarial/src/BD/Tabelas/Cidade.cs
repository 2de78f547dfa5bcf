/*
 * Maps TBL_ENDERECO_CIDADES rows to Cidade for LinqToDB, keyed by CD_CIDADE, with the state code
 * and UF it records.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>City (TBL_ENDERECO_CIDADES).</summary>
    [Table("TBL_ENDERECO_CIDADES")]
    public partial class Cidade
    {
        [Column("CD_CIDADE"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("CD_RAIS")]
        public int CodigoRais { get; set; }

        [Column("DS_UF")]
        public string Uf { get; set; }

        [Column("CD_ESTADO")]
        public int? CodigoEstado { get; set; }

        /// <summary>
        /// Joins Estado where CodigoEstado equals Estado.Codigo. CanBeNull makes this an outer
        /// join, so a city with a null or unmatched state keeps a null Estados.
        /// </summary>
        [Association(ThisKey = nameof(CodigoEstado), OtherKey = nameof(Estado.Codigo), CanBeNull = true)]
        public Estado Estados { get; set; }
    }
}
