using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Materiais
{
    /// <summary>The product's IPI rate 026's purchase request reads (TBL_MATERIAIS.AL_IPI).</summary>
    public partial class Material
    {
        [Column("AL_IPI")]
        public decimal? AliquotaIpi { get; set; }
    }
}
