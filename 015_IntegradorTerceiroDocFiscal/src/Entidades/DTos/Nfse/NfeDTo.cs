/*
 * Top-level NF-e block that mirrors NfceDTo but holds an NfeConfig.
 */
namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class NfeDTo
    {
        public bool Ativo { get; set; }
        public long TipoContrato { get; set; }
        public NfeConfig Config { get; set; }
    }
}
