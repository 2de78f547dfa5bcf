/*
 * Asks a remote status service which support channel a numeric customer id is enabled for, and
 * maps the answer onto a TipoAcesso value. BuscarConfiguracaoAcesso calls Requisicao, which
 * switches the process to TLS 1.2, sends a GET with the id, and deserializes the JSON body into
 * ConfiguracaoAcesso.
 */
using Newtonsoft.Json;
using Mivorio.Movidesk.Entidades.Enumeradores;
using Mivorio.Movidesk.Exceptions;
using Mivorio.Movidesk.Response;
using RestSharp;
using System;
using System.Net;

namespace Mivorio.Movidesk
{
    public class ApiMivorioMovidesk
    {
        private readonly RestClient _api;
        private const string _urlBase = "https://caq.example/api";
        /// <summary>
        /// One RestClient is built here and reused by every request this instance sends; the
        /// default address is the class constant.
        /// </summary>
        public ApiMivorioMovidesk(string urlBase = _urlBase)
        {
            _api = new RestClient(urlBase);
        }

        private T Requisicao<T>(int idMivorio) where T : new()
        {
            ObterProtocoloTls12();

            var request = new RestRequest();
            // Both placeholders are filled by AddUrlSegment below, so the id 42 produces
            // productId=5000&customId=42.
            request.Resource = "statusacessorevendadirect?productId={idProduto}&customId={idMivorio}";
            request.AddUrlSegment("idProduto", "5000");
            request.AddUrlSegment("idMivorio", idMivorio.ToString());

            var resposta = _api.Execute<T>(request);

            // Only 200 counts as success; any other status, including 201 or 204, throws
            // ResponseErroException with RestSharp's error text.
            if (resposta.StatusCode != HttpStatusCode.OK)
                throw new ResponseErroException(resposta.ErrorMessage);

            return JsonConvert.DeserializeObject<T>(resposta.Content);
        }

        //Removendo bloqueio da versão 1.0.3 do protocolo TLS no servidor
        private void ObterProtocoloTls12()
        {
            // Assigning replaces the enabled protocols rather than adding to them, and the setting
            // is process-wide, so it also affects other connections made through
            // ServicePointManager.
            Enum.TryParse("Tls12", out SecurityProtocolType securityProtocolType);
            ServicePointManager.SecurityProtocol = securityProtocolType;
        }

        public TipoAcesso BuscarConfiguracaoAcesso(int idMivorio)
        {
            var result = Requisicao<ConfiguracaoAcesso>(idMivorio);

            // Flags are checked in the order Movidesk, DeskManager, Direct, so a response with
            // both LiberadoMovidesk and LiberadoDirect set yields Movidesk; with all three false
            // the result is CQS.
            if (result.LiberadoMovidesk)
                return TipoAcesso.Movidesk;
            else if (result.LiberadoDeskManager)
                return TipoAcesso.DeskManager;
            else if (result.LiberadoDirect)
                return TipoAcesso.Direct;
            else if (!result.LiberadoMovidesk && !result.LiberadoDirect)
                return TipoAcesso.CQS;
            else
                throw new ConfiguracaoAcessoExcecao("Configuração inválida para o Suporte Online.");
        }
    }
}
