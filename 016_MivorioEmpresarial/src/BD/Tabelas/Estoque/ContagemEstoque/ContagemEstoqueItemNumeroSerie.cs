/*
 * Maps a serial number counted in a stock count: the count entry, the item, the count item it
 * belongs to, the product and the serial text.
 */
using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Estoque.ContagemEstoque
{
    /// <summary>A serial number counted for a stock-count item (TBL_CONTAGEM_ESTOQUE_ITENS_NUMEROS_SERIE).</summary>
    [Table("TBL_CONTAGEM_ESTOQUE_ITENS_NUMEROS_SERIE")]
    public partial class ContagemEstoqueItemNumeroSerie
    {
        [Column("CD_ID")]
        public int Codigo { get; set; }

        [Column("CD_LANCAMENTO")]
        public int CodigoLancamento { get; set; }

        [Column("CD_ITEM")]
        public int CodigoItem { get; set; }

        [Column("CD_ITEM_CONTAGEM_ESTOQUE")]
        public int CodigoItemContagemEstoque { get; set; }

        [Column("CD_MATERIAL")]
        public int CodigoMaterial { get; set; }

        /// <summary>
        /// The serial is text, so letters and leading zeros are kept as entered.
        /// </summary>
        [Column("DS_NR_SERIE")]
        public string NumeroDsSerie { get; set; }
    }
}
