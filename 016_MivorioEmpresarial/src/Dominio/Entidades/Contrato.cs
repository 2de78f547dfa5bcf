/*
 * Maps one row of TBL_CONTRATOS_GESTAO through LINQ to SQL attributes, so each property names its
 * column and the contract is identified by CD_CONTRATO alone.
 */
using System.Data.Linq.Mapping;

namespace Mivorio.Empresarial.Dominio.Entidades
{
    /// <summary>
    /// A management contract (TBL_CONTRATOS_GESTAO), as the time-sheet screen picks it.
    /// </summary>
    [Table(Name = "TBL_CONTRATOS_GESTAO")]
    public class Contrato
    {
        [Column(Name = "CD_CONTRATO", IsPrimaryKey = true)]
        public int cdContrato { get; set; }

        [Column(Name = "NR_CONTRATO")]
        public string nrContrato { get; set; }

        [Column(Name = "CD_ENTIDADE")]
        public int cdEntidade { get; set; }

        [Column(Name = "CD_EMPRESA")]
        public int cdEmpresa { get; set; }

        /// <summary>
        /// Nullable, so a NULL column stays null instead of being read as false.
        /// </summary>
        [Column(Name = "X_ESTRANGEIRA")]
        public bool? xEstrangeira { get; set; }
    }
}
