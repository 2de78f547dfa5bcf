/*
 * Request body whose properties Newtonsoft.Json serializes under the names given in JsonProperty,
 * so renaming a C# property leaves the JSON unchanged. Dados is written as dado, and
 * CnpjsContabilidade as the array cnpjContabilidade.
 */
using Newtonsoft.Json;
using System.Collections.Generic;

namespace Mivorio.IntegracaoSyn.Entidades.Requisicoes
{
    public class DadosInsercao
    {
        [JsonProperty("cnpjCliente")]
        public string CnpjCliente { get; set; }

        [JsonProperty("versao")]
        public string Versao { get; set; }

        [JsonProperty("grupoLayout")]
        public int GrupoLayout { get; set; }

        [JsonProperty("dataDocumentos")]
        public string DataDocumentos { get; set; }

        [JsonProperty("dado")]
        public string Dados { get; set; }

        [JsonProperty("cnpjContabilidade")]
        public List<string> CnpjsContabilidade { get; set; }
    }
}
