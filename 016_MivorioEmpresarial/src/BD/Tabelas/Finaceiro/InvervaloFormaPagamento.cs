using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas.Finaceiro
{
    /// <summary>An instalment interval of a payment form (TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS): the days after which it falls due.</summary>
    [Table("TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS")]
    public class InvervaloFormaPagamento
    {
        [Column("CD_FORMA_PAGAMENTO"), PrimaryKey(0)]
        public int CodigoFormaPagamento { get; set; }

        [Column("CD_ITEM"), PrimaryKey(1)]
        public int CodigoItem { get; set; }

        [Column("NR_DIAS")]
        public int Dias { get; set; }

        [Column("NR_DIAS_LIMITE")]
        public int? DiasLimite { get; set; }
    }
}
