using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Dominio.Entidades
{
    /// <summary>A payment of a sales invoice (TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO): its payment form and value.</summary>
    [Table("TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO")]
    public class PagamentoNotaFiscal
    {
        [Column("CD_PAGAMENTO"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_LANCAMENTO")]
        public int CodigoLancamento { get; set; }

        [Column("CD_FORMA_PAGAMENTO")]
        public int? CodigoFormaPagamento { get; set; }

        [Column("VL_VALOR")]
        public decimal Valor { get; set; }
    }
}
