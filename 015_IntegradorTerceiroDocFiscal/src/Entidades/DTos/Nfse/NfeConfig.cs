/*
 * NF-e settings with two print flags. Dfe reuses CalculoAutomaticoIbpt, so it carries only an
 * Ativo flag, the same shape as the IBPT switch.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class NfeConfig
    {
        public bool Producao { get; set; }
        public bool ImpressaoFcp { get; set; }
        public bool ImpressaoPartilha { get; set; }
        public CalculoAutomaticoIbpt Dfe { get; set; }
        public Email Email { get; set; }
        public ConfiguracaoNumeracao[] Numeracao { get; set; }
        public Integracoes Integracoes { get; set; }
        public CalculoAutomaticoIbpt CalculoAutomaticoIbpt { get; set; }
    }
}
