using LinqToDB.Mapping;

namespace Mivorio.Empresarial.Entities.Financeiro
{
    /// <summary>A card brand (TBL_FINANCEIRO_FORMAS_PAGAMENTO_BANDEIRAS, CD_BANDEIRA) a card payment form is linked to.</summary>
    [Table("TBL_FINANCEIRO_FORMAS_PAGAMENTO_BANDEIRAS")]
    public class BandeiraCartao
    {
        [Column("CD_BANDEIRA"), PrimaryKey]
        public int Codigo { get; set; }

        [Column("DS_BANDEIRA")]
        public string Nome { get; set; }
    }
}
