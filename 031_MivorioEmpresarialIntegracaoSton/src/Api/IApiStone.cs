/*
 * Client contract of the payment API, where each call takes a token. Orders are sent and then read
 * or closed by id, webhooks are read by id, accounts are activated by Stone code and AMK, and
 * receipts are printed for an order.
 */
using Mivorio.Empresarial.IntegracaoStone.Entidades.Pedido;

namespace Mivorio.Empresarial.IntegracaoStone.Api
{
    /// <summary>
    /// Endpoints of the payment API that ApiStone serves.
    /// </summary>
    public interface IApiStone
    {
        RetornoPedido EnviarPedido(object dados, string token);

        object ObterPedido(string token, string orderId, object dados = null);

        object FechamentoPedido(string token, string orderId, object dados = null);

        object ObterWebHook(string token, string hookId);

        object AtivacaoContaStone(string token, string stoneCode, object dados, string amkAtivacao);

        object ImprimirNotaFiscal(string token, string idPedido, object dados);
    }
}
