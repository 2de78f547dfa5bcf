namespace Mivorio.Empresarial.Dominio.Entidades
{
    /// <summary>
    /// An instalment of a receivable title (TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS).
    /// </summary>
    public class FinanceiroTitulosAReceberParcelas
    {
        public int cdLancamento { get; set; }
        public int nrParcela { get; set; }
        public decimal vlSaldo { get; set; }
    }
}
