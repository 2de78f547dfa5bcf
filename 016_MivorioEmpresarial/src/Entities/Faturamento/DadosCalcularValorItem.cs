/*
 * Holds an invoice item's quantity, unit price, discount and added charges (IPI, substituted ICMS,
 * FCP-ST, freight, insurance, others) as plain settable values; it does no calculation itself.
 */
namespace Mivorio.Empresarial.Entities.Faturamento
{
    /// <summary>The values of an invoice item that its total is computed from.</summary>
    public class DadosCalcularValorItem
    {
        public int CodigoItem { get; set; }

        public decimal Quantidade { get; set; }

        public decimal ValorUnitario { get; set; }

        public decimal ValorDesconto { get; set; }

        public decimal ValorIpi { get; set; }

        public decimal ValorIcmsSubst { get; set; }

        /// <summary>
        /// FCP-ST is the fund-to-fight-poverty charge collected along with substituted ICMS.
        /// </summary>
        public decimal ValorFcpSt { get; set; }

        public decimal ValorFrete { get; set; }

        public decimal ValorSeguro { get; set; }

        public decimal ValorOutras { get; set; }
    }
}
