/*
 * Maps each payment-API operation to an HTTP verb and path through ApiBase, sending the given
 * credential and body and deserializing the response text. Only EnviarPedido yields a typed
 * RetornoPedido; the other calls return Newtonsoft's generic object form of the JSON. Error
 * statuses surface as the exceptions thrown by ApiBase.
 */
using Newtonsoft.Json;
using Mivorio.Empresarial.IntegracaoStone.Entidades.Pedido;
using RestSharp;

namespace Mivorio.Empresarial.IntegracaoStone.Api
{
    public class ApiStone : ApiBase, IApiStone
    {
        private const string _urlBase = "https://api.pagar.me";

        /// <summary>
        /// urlBase is the payment API's address.
        /// </summary>
        public ApiStone(string urlBase = _urlBase) : base(urlBase) { }

        public RetornoPedido EnviarPedido(object dados, string token)
        {
            // POSTs dados to the orders endpoint; the JSON keys of dados decide the order content.
            return JsonConvert.DeserializeObject<RetornoPedido>(ExecutarRequisicao(Method.POST, "/core/v5/orders", dados, token));
        }

        public object ObterPedido(string token, string orderId, object dados = null)
        {
            // orderId is appended to the path exactly as given, so it must already be URL-safe.
            return JsonConvert.DeserializeObject<object>(ExecutarRequisicao(Method.GET, "/core/v5/orders/" + orderId, dados, token));
        }

        public object FechamentoPedido(string token, string orderId, object dados = null)
        {
            return JsonConvert.DeserializeObject<object>(ExecutarRequisicao(Method.PATCH, "/core/v5/orders/" + orderId + "/closed", dados, token));
        }

        public object ObterWebHook(string token, string hookId)
        {
            return JsonConvert.DeserializeObject<object>(ExecutarRequisicao(Method.GET, "/core/v5/hooks/" + hookId, null, token));
        }

        public object AtivacaoContaStone(string token, string stoneCode, object dados, string amkAtivacao)
        {
            // Authenticates with amkAtivacao rather than token, on the posconnect path keyed by
            // stoneCode.
            return JsonConvert.DeserializeObject<object>(ExecutarRequisicao(Method.PUT, "/posconnect/v5/accounts/" + stoneCode + "/settings/", dados, amkAtivacao));
        }

        public object ImprimirNotaFiscal(string token, string idPedido, object dados)
        {
            return JsonConvert.DeserializeObject<object>(ExecutarRequisicao(Method.POST, "/posconnect/v1/orders/" + idPedido + "/prints/", dados, token));
        }

    }
}
