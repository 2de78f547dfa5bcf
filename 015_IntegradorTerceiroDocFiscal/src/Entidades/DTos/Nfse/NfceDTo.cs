/*
 * Top-level NFC-e block with an active flag, a contract type and the nested config.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class NfceDTo
    {
        public bool Ativo { get; set; }
        public long TipoContrato { get; set; }
        public NfceConfigDTo Config { get; set; }
    }
}
