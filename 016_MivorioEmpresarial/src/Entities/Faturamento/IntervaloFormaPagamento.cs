namespace Mivorio.Empresarial.Entities.Faturamento
{
    /// <summary>One instalment of a payment term (TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS): its number and days after the base date.</summary>
    public class IntervaloFormaPagamento
    {
        public int Item { get; set; }
        public int Dias { get; set; }
    }
}
