using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Abstract;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Imposto
{
    /// <summary>
    /// #557
    /// </summary>
    public class ICMSOutrasUF
    {
        /// <summary>
        /// Identificador da Situação da Tributação do ICMS.
        /// </summary>
        public CST CST { get; set; }

        /// <summary>
        /// Percentual de Redução para ICMS de outro Estado que não Prestação Interna(Ajuste/Convênio ICMS).
        /// </summary>
        public decimal PercentualReducaoBaseCalculo { get; set; }

        /// <summary>
        /// Valor da Base de Cálculo do ICMS de outro Estado que não Prestação Interna.
        /// </summary>
        public decimal ValorBaseCalculo { get; set; }

        /// <summary>
        /// Percentual da Alíquota do ICMS de outro Estado que não Prestação Interna((Ajuste/Convênio ICMS)).
        /// </summary>
        public decimal PercentualICMS { get; set; }

        /// <summary>
        /// Valor do ICMS de outro estado que não prestação Interna.
        /// </summary>
        public decimal ValorICMS { get; set; }

        /// <summary>
        /// Does not derive from ICMS, so it carries its own CST and values. All decimals start at
        /// zero.
        /// </summary>
        public ICMSOutrasUF()
        {

        }

    }
}
