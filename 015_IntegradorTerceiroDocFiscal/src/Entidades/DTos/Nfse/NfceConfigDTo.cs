/*
 * NFC-e settings, covering the production flag, email, Sefaz, integrations and the IBPT switch.
 * Numeracao is an array of number-and-series pairs.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class NfceConfigDTo
    {
        public bool Producao { get; set; }
        public Email Email { get; set; }
        public Sefaz Sefaz { get; set; }
        public ConfiguracaoNumeracao[] Numeracao { get; set; }
        public Integracoes Integracoes { get; set; }
        public CalculoAutomaticoIbpt CalculoAutomaticoIbpt { get; set; }
    }
}
