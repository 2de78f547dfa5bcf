/*
 * Maps the core TBL_EMPRESAS columns, keyed by CD_EMPRESA. Other Empresa parts add columns and
 * settings filled by the screens.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>Company (TBL_EMPRESAS).</summary>
    [Table("TBL_EMPRESAS")]
    public partial class Empresa
    {
        [Column("CD_EMPRESA"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("DS_EMPRESA")]
        public string Descricao { get; set; }

        [Column("NR_CNPJCPF")]
        public string CnpjCpf { get; set; }

        /// <summary>
        /// Null when the company has no linked entity registration.
        /// </summary>
        [Column("CD_ENTIDADE")]
        public int? CodigoEntidade { get; set; }
    }
}
