using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Contabilidade
{
    /// <summary>An item of an apportionment model (TBL_CONTABIL_MODELO_RATEIO_ITENS): the model and the item's number in it.</summary>
    [Table("TBL_CONTABIL_MODELO_RATEIO_ITENS")]
    public class ModeloRateioItens
    {
        [Column("CD_MODELO")]
        public int CodigoModelo { get; set; }

        [Column("CD_ITEM")]
        public int CodigoItem { get; set; }
    }
}
