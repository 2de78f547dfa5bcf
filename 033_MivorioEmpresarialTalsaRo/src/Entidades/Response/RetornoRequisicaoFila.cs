/*
 * Generic JSON response envelope that maps the keys "sucesso", "dados" and "mensagens" to a
 * success flag, a list of T items and message strings.
 */
using System.Collections.Generic;

namespace Mivorio.Empresarial.TalsaRo.Entidades.Response
{
    public class RetornoRequisicaoFila<T>
    {
        [Newtonsoft.Json.JsonProperty("sucesso")]
        public bool Sucesso { get; set; }

        /// <summary>
        /// Stays null when the JSON omits this key, because Newtonsoft.Json leaves missing
        /// properties at their default value.
        /// </summary>
        [Newtonsoft.Json.JsonProperty("dados")]
        public List<T> Dados { get; set; }

        [Newtonsoft.Json.JsonProperty("mensagens")]
        public List<string> Mensagens { get; set; }
    }
}
