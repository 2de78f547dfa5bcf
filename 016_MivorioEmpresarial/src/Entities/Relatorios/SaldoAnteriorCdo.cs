using System;

namespace Mivorio.Empresarial.Entities.Relatorios
{
    /// <summary>
    /// The opening balances of the CDO stock report for a month (dated its first day): processed rice,
    /// own and third-party paddy rice, and the grain index, as frmRelatorioEstoqueCdo loads and sends them.
    /// </summary>
    public class SaldoAnteriorCdo
    {
        public DateTime Data { get; set; }
        public decimal ValorSaldoArrozBeneficiado { get; set; }
        public decimal ValorSaldoArrozCascaProprio { get; set; }
        public decimal ValorSaldoArrozCascaTerceiro { get; set; }
        public decimal ValorIndiceGrao { get; set; }
    }
}
