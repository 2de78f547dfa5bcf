/*
 * Bundles a list of Nfse items with certificate, credential, city, batch and prestador data into
 * one JSON object. NotaCancelamento derives from this class, so changing a key here also changes
 * cancellation payloads.
 */
using Newtonsoft.Json;

using Mivorio.Empresarial.IntegracaoNfse.Entidades.Consultar;
using System.Collections.Generic;

namespace Mivorio.Empresarial.IntegracaoNfse.Entidades.Emissao
{
    public class NotasTransmissao
    {
        [JsonProperty("notas")]
        public List<Nfse> Notas { get; set; }

        [JsonProperty("certificado")]
        public string Certificado { get; set; }

        [JsonProperty("senha")]
        public string Senha { get; set; }

        [JsonProperty("senhaCertificado")]
        public string SenhaCertificado { get; set; }

        /// <summary>
        /// This is an int, so a missing key deserializes to 0 rather than null.
        /// </summary>
        [JsonProperty("codigoIbgeCidade")]
        public int CodigoIbgeCidade { get; set; }

        /// <summary>
        /// This key is PascalCase, unlike most here, and so are GerarTagsReformaTributaria and
        /// IdentificacaoRps; serialization writes them exactly as given.
        /// </summary>
        [JsonProperty("DescricaoMunicipio")]
        public string DescricaoMunicipio { get; set; }

        [JsonProperty("numeroLote")]
        public string NumeroLote { get; set; }

        [JsonProperty("homologacao")]
        public bool Homologacao { get; set; }

        [JsonProperty("GerarTagsReformaTributaria")]
        public bool GerarTagsReformaTributaria { get; set; }

		[JsonProperty("prestador")]
		public EntidadeNfse Prestador { get; set; }

        [JsonProperty("IdentificacaoRps")]
        public IdentificacaoRps IdentificacaoRps { get; set; }
	}
}
