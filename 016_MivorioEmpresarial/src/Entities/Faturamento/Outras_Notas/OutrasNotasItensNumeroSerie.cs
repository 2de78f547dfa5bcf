using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Faturamento.Outras_Notas
{
    /// <summary>A serial number given to an item of an other note (TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE).</summary>
    [Table("TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE")]
    public class OutrasNotasItensNumeroSerie
    {
        [Column("CD_ID")]
        public int Codigo { get; set; }

        [Column("CD_NOTA")]
        public int CodigoNota { get; set; }

        /// <summary>The note (<see cref="CodigoNota"/>, CD_NOTA) under the name the serial-number manager reads.</summary>
        [NotColumn]
        public int CodigoLancamento { get => CodigoNota; set => CodigoNota = value; }

        [Column("CD_ITEM")]
        public int CodigoItem { get; set; }

        [Column("CD_ITEM_NF")]
        public int CodigoItemNf { get; set; }

        [Column("CD_MATERIAL")]
        public int CodigoMaterial { get; set; }

        [Column("DS_NR_SERIE")]
        public string DescricaoNumeroSerie { get; set; }
    }
}
