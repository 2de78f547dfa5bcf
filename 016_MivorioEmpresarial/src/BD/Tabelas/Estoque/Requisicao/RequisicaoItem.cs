using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Estoque.Requisicao
{
    /// <summary>An item of a requisition (TBL_REQUISICAO_ITENS) as the stock check before it is closed reads it.</summary>
    [Table("TBL_REQUISICAO_ITENS")]
    public class RequisicaoItem
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_REQUISICAO")]
        public int CodigoRequisicao { get; set; }

        [Column("CD_ITEM")]
        public int CodigoItem { get; set; }

        [Column("CD_MATERIAL")]
        public int CodigoMaterial { get; set; }

        [Column("CD_ALMOXARIFADO")]
        public int? CodigoAlmoxarifado { get; set; }

        [Column("CD_LOTE")]
        public int? CodigoLote { get; set; }

        [Column("NR_QUANTIDADE")]
        public decimal NumeroQuantidade { get; set; }
    }
}
