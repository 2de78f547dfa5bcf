/*
 * Carries the text of a correction as one string.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class CorrecaoDTo
    {
        public string Correcao { get; set; }
    }
}
