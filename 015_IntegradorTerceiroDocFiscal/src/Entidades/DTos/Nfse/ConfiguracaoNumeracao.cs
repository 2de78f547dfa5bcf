/*
 * Pairs a number with a series, and both are long here.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class ConfiguracaoNumeracao
    {
        public long Numero { get; set; }
        public long Serie { get; set; }
    }
}
