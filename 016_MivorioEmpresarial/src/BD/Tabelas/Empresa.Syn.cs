/*
 * Adds to Empresa, for the Syn integration, the company's activity branch (read as the
 * RamoAtividade enum) and an optional tax regime number.
 */
using LinqToDB.Mapping;
using Mivorio.Empresarial.Entities.Empresa.Enum;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>The company columns the Syn integration reads.</summary>
    public partial class Empresa
    {
        [Column("CD_RAMO_ATIVIDADE")]
        public RamoAtividade RamoAtividade { get; set; }

        [Column("NR_REGIME_TRIBUTACAO")]
        public int? RegimeTributacao { get; set; }
    }
}
