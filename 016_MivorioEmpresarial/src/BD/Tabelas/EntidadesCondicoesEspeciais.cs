using LinqToDB.Mapping;

namespace Mivorio.Empresarial.BD.Tabelas
{
    /// <summary>
    /// A special condition of a customer (TBL_ENTIDADES_CONDICOES_ESPECIAIS): for a payment form, and optionally
    /// a product or a subgroup, the discount rate and the sale price the customer gets.
    /// </summary>
    [Table("TBL_ENTIDADES_CONDICOES_ESPECIAIS")]
    public class EntidadesCondicoesEspeciais
    {
        [Column("CD_ID"), PrimaryKey, Identity]
        public int Codigo { get; set; }

        [Column("CD_ENTIDADE")]
        public int CodigoEntidade { get; set; }

        [Column("CD_FORMA_PAGAMENTO")]
        public int CodigoFormaPagamento { get; set; }

        [Column("CD_MATERIAL")]
        public int? CodigoMaterial { get; set; }

        [Column("CD_SUBGRUPO")]
        public int? CodigoSubgrupo { get; set; }

        [Column("PR_DESCONTO")]
        public decimal? PorcentagemDesconto { get; set; }

        [Column("VL_VENDA")]
        public decimal? ValorVenda { get; set; }
    }
}
