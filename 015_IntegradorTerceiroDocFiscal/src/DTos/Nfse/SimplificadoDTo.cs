/*
 * Holds a single decimal rate and has no JSON attributes.
 */
namespace IntegradorTerceiroDocFiscal.DTos.Nfse
{
    public class SimplificadoDTo
    {
        public decimal Aliquota { get; set; }
    }
}
