/*
 * Maps a serial number given to a requisition item: the requisition, the item, a sequence within
 * the item, the product and the serial text.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Estoque.Requisicao
{
    /// <summary>A serial number given to a requisition item (TBL_REQUISICAO_ITENS_NUMEROS_SERIE).</summary>
    [Table("TBL_REQUISICAO_ITENS_NUMEROS_SERIE")]
    public class RequisicaoItemNumeroSerie
    {
        [Column("CD_REQUISICAO")]
        public int CodigoRequisicao { get; set; }

        [Column("CD_ITEM")]
        public int CodigoItem { get; set; }

        /// <summary>
        /// Numbers each serial within the item given by CodigoRequisicao and CodigoItem.
        /// </summary>
        [Column("CD_ITEM_ORDEM")]
        public int CodigoItemOrdem { get; set; }

        [Column("CD_MATERIAL")]
        public int CodigoMaterial { get; set; }

        [Column("DS_NR_SERIE")]
        public string NumeroDsSerie { get; set; }
    }
}
