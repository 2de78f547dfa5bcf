/*
 * Maps a company's branch in TBL_EMPRESAS_FILIAIS. Filial.Membros026.cs adds more columns and
 * exposes Descricao under two further names.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Branch of a company (TBL_EMPRESAS_FILIAIS).</summary>
    [Table("TBL_EMPRESAS_FILIAIS")]
    public partial class Filial
    {
        /// <summary>
        /// The key is CD_FILIAL alone; CD_EMPRESA is an ordinary column.
        /// </summary>
        [Column("CD_FILIAL"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("CD_EMPRESA")]
        public int CodigoEmpresa { get; set; }

        [Column("DS_FILIAL")]
        public string Descricao { get; set; }

        /// <summary>The branch's own registration (TBL_ENTIDADES).</summary>
        [Column("CD_ENTIDADE")]
        public int CodigoEntidade { get; set; }

        /// <summary>
        /// Null when no decimal places are set.
        /// </summary>
        [Column("NR_CASAS_DECIMAIS_VALOR_UNITARIO")]
        public int? CasasDecimaisValorUnitario { get; set; }
    }
}
