/*
 * Maps an error reply body: ErroRequisicao wraps the erros array, and each Erro carries a numeric
 * code and a message.
 */
using System.Collections.Generic;
using Newtonsoft.Json;

namespace Mivorio.Empresarial.IntegracaoTalroLix.Entidades
{
    public class ErroRequisicao
    {
        [JsonProperty(PropertyName = "erros")] public List<Erro> Erros;
    }

    public class Erro
    {
        [JsonProperty(PropertyName = "codigo")] public int Codigo;

        [JsonProperty(PropertyName = "mensagem")]
        public string Mensagem;
    }
}
