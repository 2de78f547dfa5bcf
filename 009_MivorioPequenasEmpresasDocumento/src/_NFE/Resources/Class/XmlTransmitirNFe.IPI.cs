/*
 * Builds the IPI tax group of an NF-e item from a TributacaoIPI. The CST enum value becomes a
 * two-digit code. That code picks either the taxed group, with base, rate and amount, or the
 * untaxed group, which holds only the CST.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.PL_008f;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class
{
    internal partial class XmlTransmitirNFe
    {
        /// <summary>
        /// Pega a tributação do IPI e retorna o grupo IPI: IPITrib para os CST 00, 49, 50 e 99
        /// (com base, alíquota e valor), IPINT para os demais.
        /// </summary>
        private TIpi GetImpostoIPI(TributacaoIPI tributacao)
        {
            // The enum value is the layout code, and "00" pads it to two digits: EntradaIsenta (2)
            // gives "02", SaidaTributadaAliquotaZero (51) gives "51".
            var cst = ((int)tributacao.CodigoSituacaoTributariaIPI).ToString("00");
            return new TIpi
            {
                CNPJProd = string.IsNullOrEmpty(tributacao.CNPJ) ? null : tributacao.CNPJ,
                cSelo = string.IsNullOrEmpty(tributacao.Selo) ? null : tributacao.Selo,
                qSelo = tributacao.QuantidadeSelo > 0 ? tributacao.QuantidadeSelo.ToString() : null,
                cEnq = string.IsNullOrEmpty(tributacao.CodigoEnquadramento) ? "999" : tributacao.CodigoEnquadramento,
                Item = cst == "00" || cst == "49" || cst == "50" || cst == "99"
                    ? (object)new TIpiIPITrib
                    {
                        // Invariant culture keeps a dot as the decimal separator on any machine: a
                        // base of 1234.5 and a rate of 10 give "1234.50" and "10.0000".
                        CST = cst,
                        vBC = tributacao.ValorBaseCalculo.ToString("0.00", System.Globalization.CultureInfo.InvariantCulture),
                        pIPI = tributacao.Aliquota.ToString("0.0000", System.Globalization.CultureInfo.InvariantCulture),
                        vIPI = tributacao.Valor.ToString("0.00", System.Globalization.CultureInfo.InvariantCulture)
                    }
                    : new TIpiIPINT { CST = cst }
            };
        }
    }
}
