namespace Mivorio.Empresarial.Entities.Financeiro
{
    /// <summary>An item's price after the customer's price index: the sale value, and the discount as value and percentage.</summary>
    public class RetornoValoresIndice
    {
        public decimal ValorVenda { get; set; }

        public decimal ValorDesconto { get; set; }

        public decimal PercentualDesconto { get; set; }
    }
}
