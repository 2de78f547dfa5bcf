using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Materiais
{
    /// <summary>The product's IPI rate 026's purchase request reads (TBL_MATERIAIS.AL_IPI).</summary>
    public partial class Material
    {
        [Column("AL_IPI")]
        public decimal? AliquotaIpi { get; set; }

        /// <summary>The description printed on invoices.</summary>
        [Column("DS_MATERIAL_NF")]
        public string DescricaoNf { get; set; }

        /// <summary>True for a service (X_SERVICO).</summary>
        [Column("X_SERVICO")]
        public bool Servico { get; set; }

        /// <summary>The expense account an incoming note's item posts to, when the material has one.</summary>
        [Column("CD_CONTA_CONTABIL_DESPESA")]
        public int? CodigoContaContabilDespesa { get; set; }
    }
}
