using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Faturamento.OutrasNotas
{
    /// <summary>
    /// An other note (TBL_NOTAS_EMITIDAS, keyed by CD_NOTA as 026's SQL reads it), as the note import,
    /// the sales-note generation and the payment validation read it.
    /// </summary>
    [Table("TBL_NOTAS_EMITIDAS")]
    public class OutrasNotas
    {
        [Column("CD_NOTA"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("CD_ENTIDADE")]
        public int CodigoEntidade { get; set; }

        [Column("CD_VENDEDOR")]
        public int? CodigoVendedor { get; set; }

        [Column("NR_CHAVE_NFE")]
        public string ChaveNfe { get; set; }

        [Column("VL_TOTAL")]
        public decimal Valor { get; set; }

        [Column("VL_DESCONTO")]
        public decimal ValorDesconto { get; set; }
    }
}
