using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Abstract
{
    /// <summary>
    /// Shared ICMS values for every ICMS subtype. Fields not used by a given CST stay at zero and
    /// are stored as given. Example: base 1000 at 12% gives ValorICMS 120.
    /// </summary>
    public class ICMS
    {
        /// <summary>
        /// Identificador da Situação da Tributação do ICMS.
        /// </summary>
        public CST CST { get; set; }

        /// <summary>
        /// Valor da Base de Cálculo do ICMS.
        /// </summary>
        public decimal BasedeCalculo { get; set; }

        /// <summary>
        /// Alíquota do ICMS.
        /// </summary>
        public decimal AliquotaICMS { get; set; }

        /// <summary>
        /// Valor do ICMS.
        /// </summary>
        public decimal ValorICMS { get; set; }

        /// <summary>
        /// Percentual de Redução da Base de Cálculo.
        /// </summary>
        public decimal PercentualReducao { get; set; }

        /// <summary>
        /// Valor da Base de Cálculo do ICMS Retido na fonte.
        /// </summary>
        public decimal BaseCalculoRetido { get; set; }

        /// <summary>
        /// Valor do ICMS Retido na Fonte.
        /// </summary>
        public decimal ValorICMSRetido { get; set; }

        /// <summary>
        /// Alíquota do ICMS de RETENÇÃO Frete Base Reduzida.
        /// </summary>
        public decimal AliquotaICMSRetido { get; set; }

        /// <summary>
        /// Valor do Crédito Outorgado/Presumido.
        /// </summary>
        public decimal ValorCredito { get; set; }

        /// <summary>
        /// All decimals start at zero.
        /// </summary>
        public ICMS()
        {

        }
    }
}
