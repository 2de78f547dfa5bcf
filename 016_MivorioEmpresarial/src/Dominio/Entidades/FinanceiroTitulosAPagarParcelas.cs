namespace Mivorio.Empresarial.Dominio.Entidades
{
    /// <summary>
    /// An instalment of a payable title (TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS).
    /// </summary>
    public class FinanceiroTitulosAPagarParcelas
    {
        public int cdLancamento { get; set; }
        public int nrParcela { get; set; }
        public decimal vlSaldo { get; set; }
    }
}
