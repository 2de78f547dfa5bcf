using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Materiais
{
    /// <summary>
    /// A consumption line of a production order (TBL_ORDEM_PRODUCAO_CONSUMO): the material, its lot
    /// (0 when none) and the quantity pointed, as the stock checks of the production screens read it.
    /// </summary>
    [Table("TBL_ORDEM_PRODUCAO_CONSUMO")]
    public class MaterialConsumo
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_ENTRADA")]
        public int CodigoOrdemProducao { get; set; }

        [Column("CD_MATERIAL")]
        public int CodigoMaterial { get; set; }

        [Column("DS_MATERIAL")]
        public string DescricaoMaterial { get; set; }

        [Column("CD_LOTE")]
        public int CodigoLote { get; set; }

        [Column("CD_ALMOXARIFADO")]
        public int? CodigoAlmoxarifado { get; set; }

        [Column("CD_ITEM")]
        public int CodigoItem { get; set; }

        [Column("NR_QUANTIDADE_APONTADA")]
        public decimal NumeroQuantidadeApontada { get; set; }

        /// <summary>The cost of the quantity pointed.</summary>
        [Column("VL_CUSTO_TOTAL_QUANTIDADE_APONTADA")]
        public decimal ValorTotalQuantidadeApontada { get; set; }
    }
}
