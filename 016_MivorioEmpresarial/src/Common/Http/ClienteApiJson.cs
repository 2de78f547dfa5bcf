using System;
using System.Configuration;
using System.Net;
using Newtonsoft.Json.Linq;
using RestSharp;

namespace Mivorio.Empresarial.Common.Http
{
    /// <summary>
    /// The plain JSON client the outside-API services share: the address comes from the program's appSettings entry the
    /// service names; a request goes out as JSON and an answer that is not 2xx raises with the body's message.
    /// </summary>
    public static class ClienteApiJson
    {
        public static string Endereco(string chave)
        {
            var url = ConfigurationManager.AppSettings[chave];
            if (string.IsNullOrWhiteSpace(url))
                throw new InvalidOperationException($"Endereço da api não configurado ({chave}).");
            return url;
        }

        public static JToken Enviar(string chaveUrl, string recurso, Method metodo, object corpo = null, string token = null)
        {
            var requisicao = new RestRequest(recurso, metodo);
            if (corpo != null)
                requisicao.AddJsonBody(corpo);
            if (!string.IsNullOrWhiteSpace(token))
                requisicao.AddHeader("Authorization", "Bearer " + token);
            var resposta = new RestClient(Endereco(chaveUrl)).Execute(requisicao);
            var conteudo = resposta.Content?.Trim() ?? "";
            if ((int)resposta.StatusCode < 200 || (int)resposta.StatusCode > 299)
                throw new InvalidOperationException($"A api respondeu {(int)resposta.StatusCode}: {(conteudo == "" ? resposta.ErrorMessage : conteudo)}");
            return conteudo == "" ? JValue.CreateNull() : conteudo.StartsWith("{") || conteudo.StartsWith("[") ? JToken.Parse(conteudo) : new JValue(conteudo);
        }

        public static JToken Post(string chaveUrl, string recurso, object corpo, string token = null) => Enviar(chaveUrl, recurso, Method.POST, corpo, token);

        public static JToken Get(string chaveUrl, string recurso, string token = null) => Enviar(chaveUrl, recurso, Method.GET, null, token);
    }
}
