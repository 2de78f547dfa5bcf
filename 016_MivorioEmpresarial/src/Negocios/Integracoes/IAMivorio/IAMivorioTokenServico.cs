using System;
using System.Configuration;
using System.Net;
using Mivorio.Empresarial.Negocios.Interfaces;
using Newtonsoft.Json.Linq;
using RestSharp;

namespace Mivorio.Empresarial.Negocios.Integracoes.IAMivorio
{
    /// <summary>
    /// Gets the AI assistant's bearer token for the user from the token API at the "UrlApiIAMivorioToken"
    /// entry of the program's appSettings (POST token with the user's code; the answer's "token", or the
    /// plain body).
    /// </summary>
    public class IAMivorioTokenServico : IIAMivorioTokenServico
    {
        public static string UrlApi { get; set; } = ConfigurationManager.AppSettings["UrlApiIAMivorioToken"];

        public string GetToken(string codigoUsuario)
        {
            if (string.IsNullOrWhiteSpace(UrlApi))
                throw new InvalidOperationException("Endereço da api do assistente não configurado (UrlApiIAMivorioToken).");

            var requisicao = new RestRequest("token", Method.POST);
            requisicao.AddJsonBody(new { usuario = codigoUsuario });
            var resposta = new RestClient(UrlApi).Execute(requisicao);
            if (resposta.StatusCode != HttpStatusCode.OK)
                throw new InvalidOperationException($"Não foi possível obter o token do assistente ({(int)resposta.StatusCode}).");

            var corpo = resposta.Content?.Trim() ?? "";
            return corpo.StartsWith("{") ? (string)JObject.Parse(corpo)["token"] : corpo.Trim('"');
        }
    }
}
