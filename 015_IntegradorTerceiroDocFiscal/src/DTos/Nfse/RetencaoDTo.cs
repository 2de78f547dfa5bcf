/*
 * Groups the tax withholdings of one service for JSON. Each tax has its own nested object under a
 * camel-case key, and other withholdings are a single flat decimal.
 */
using Newtonsoft.Json;

namespace IntegradorTerceiroDocFiscal.DTos.Nfse
{
    /// <summary>
    /// The CPP key is written with a capital C ("Cpp"), unlike every other key in this class.
    /// </summary>
    public class RetencaoDTo
    {
        //PIS
        [JsonProperty("pis")]
        public PisDTo Pis { get; set; }

        //COFINS
        [JsonProperty("cofins")]
        public CofinsDTo Cofins { get; set; }

        //CSLL
        [JsonProperty("csll")]
        public CsllDTo Csll { get; set; }

        //INSS
        [JsonProperty("inss")]
        public InssDTo Inss { get; set; }

        //IRRF
        [JsonProperty("irrf")]
        public IrrfDTo Irrf { get; set; }

        //Outras retenções (SEM descrição legal)
        [JsonProperty("outrasRetencoes")]
        public decimal OutrasRetencoes { get; set; }

        //CPP
        [JsonProperty("Cpp")]
        public CppDTo Cpp { get; set; }
    }
}
