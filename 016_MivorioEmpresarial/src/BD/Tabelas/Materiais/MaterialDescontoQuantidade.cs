using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Materiais
{
    /// <summary>
    /// A quantity discount band of a material (TBL_MATERIAIS_DESCONTO_QUANTIDADE): from NR_QUANTIDADE to
    /// NR_QUANTIDADE_FINAL, both inclusive, the item gets PR_DESCONTO percent off.
    /// </summary>
    [Table("TBL_MATERIAIS_DESCONTO_QUANTIDADE")]
    public class MaterialDescontoQuantidade
    {
        [Column("CD_MATERIAL"), PrimaryKey(1)]
        public int CodigoMaterial { get; set; }

        [Column("CD_ITEM"), PrimaryKey(2)]
        public int CodigoItem { get; set; }

        [Column("NR_QUANTIDADE")]
        public decimal NumeroQuantidade { get; set; }

        [Column("NR_QUANTIDADE_FINAL")]
        public decimal NumeroQuantidadeFinal { get; set; }

        [Column("PR_DESCONTO")]
        public decimal PorcentagemDesconto { get; set; }
    }
}
