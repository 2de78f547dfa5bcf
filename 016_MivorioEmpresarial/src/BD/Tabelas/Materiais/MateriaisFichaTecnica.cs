using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Materiais
{
    /// <summary>
    /// A component of a material's technical sheet (TBL_MATERIAIS_FICHA_TECNICA): the component material
    /// (CD_MATERIAL_FICHA_TECNICA), its quantity and cost per unit of the produced material (CD_MATERIAL).
    /// </summary>
    [Table("TBL_MATERIAIS_FICHA_TECNICA")]
    public class MateriaisFichaTecnica
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_MATERIAL")]
        public int CodigoMaterial { get; set; }

        [Column("CD_ITEM")]
        public int CodigoItem { get; set; }

        [Column("CD_MATERIAL_FICHA_TECNICA")]
        public int CodigoMaterialFichaTecnica { get; set; }

        [Column("NR_QUANTIDADE")]
        public decimal NumeroQuantidade { get; set; }

        [Column("VL_CUSTO")]
        public decimal ValorCusto { get; set; }
    }
}
