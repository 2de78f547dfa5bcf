using IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse;
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Empresa
{
    /// <summary>
    /// Service-invoice settings of a company. The same type is sent inside EmpresaDTo and read back
    /// in ConsultaEmpresaRetornoDTo. Ativo turns issuing on for the company.
    /// </summary>
    public class NfseEmpresaDTo
    {
        [JsonProperty("ativo")]
        public bool Ativo { get; set; }

        [JsonProperty("tipoContrato")]
        public long TipoContrato { get; set; }

        [JsonProperty("config")]
        public NfseConfigDTo Config { get; set; }
    }
}
