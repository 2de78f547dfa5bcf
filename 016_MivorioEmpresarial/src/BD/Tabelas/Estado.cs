/*
 * Maps states and countries for LinqToDB. A state points at its country through a nullable country
 * code, and the association lets a query reach the country row from the state.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>State (TBL_ENDERECO_ESTADOS) and its country.</summary>
    [Table("TBL_ENDERECO_ESTADOS")]
    public class Estado
    {
        [Column("CD_ESTADO"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("DS_UF")]
        public string Uf { get; set; }

        [Column("DS_ESTADO")]
        public string Descricao { get; set; }

        /// <summary>
        /// Nullable, so a state may have no country. In that case the association finds nothing.
        /// </summary>
        [Column("CD_PAIS")]
        public int? CodigoPais { get; set; }

        /// <summary>
        /// With CanBeNull set, LinqToDB joins with a left join, so states without a matching
        /// country still come back, with EnderecosPaises null.
        /// </summary>
        [Association(ThisKey = nameof(CodigoPais), OtherKey = nameof(EnderecoPais.Codigo), CanBeNull = true)]
        public EnderecoPais EnderecosPaises { get; set; }
    }

    /// <summary>Country (TBL_ENDERECO_PAIS) with its Central Bank code.</summary>
    [Table("TBL_ENDERECO_PAIS")]
    public class EnderecoPais
    {
        [Column("CD_PAIS"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("DS_PAIS")]
        public string DescricaoPais { get; set; }

        [Column("CD_PAIS_BACEN")]
        public int? CodigoPaisBacen { get; set; }
    }
}
