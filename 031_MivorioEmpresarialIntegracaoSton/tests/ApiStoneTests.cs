/*
 * Drives ApiStone against a StoneApiServer started with a known secret key. An order is sent, read
 * and closed and its webhook read; an account is activated so a receipt can be printed; and error
 * statuses and an unreachable server turn into the client's exceptions. xUnit builds a new
 * instance for each test, so each test gets its own server, disposed afterwards.
 */
using Mivorio.Empresarial.IntegracaoStone.Api;
using Mivorio.Empresarial.IntegracaoStone.Entidades.Conta;
using Mivorio.Empresarial.IntegracaoStone.Entidades.Excecoes;
using Mivorio.Empresarial.IntegracaoStone.Entidades.Pedido;
using Newtonsoft.Json.Linq;
using StoneApi;
using System;
using System.Collections.Generic;
using Xunit;

namespace MivorioEmpresarialIntegracaoSton.Tests
{
    public class ApiStoneTests : IDisposable
    {
        /// <summary>
        /// The server is created with this key and the calls pass it as the token; a different
        /// token, as in the error test, is refused.
        /// </summary>
        const string Chave = "sk_teste_123";
        readonly StoneApiServer servidor = new StoneApiServer(Chave);
        readonly IApiStone api;

        public ApiStoneTests()
        {
            api = new ApiStone(servidor.BaseUrl);
        }

        public void Dispose() => servidor.Dispose();

        /// <summary>
        /// Two items priced 1500 × 2 and 250 × 1 make the order total of 3250 checked after
        /// sending. The POI block names one terminal serial for a one-installment credit payment.
        /// </summary>
        static Pedido NovoPedido() => new Pedido
        {
            Itens = new List<Item>
            {
                new Item { Descricao = "Serviço", Resultado = 1500, Quantidade = 2 },
                new Item { Descricao = "Taxa", Resultado = 250, Quantidade = 1 }
            },
            Cliente = new Cliente { Nome = "Maria", Email = "maria@cliente.example" },
            PagamentoPOI = new PagamentoPOI
            {
                Visivel = "true",
                NumeroSerialDispositivo = new[] { "PBF0001" },
                NomeExibicao = "Pedido 10",
                POIConfiguracao = new PagamentoPOIConfiguracao { Tipo = "credit", QuantidadeParcelas = 1, TipoParcelamento = "merchant" }
            }
        };

        [Fact]
        public void PedidoEnviadoLidoEFechado()
        {
            var retorno = api.EnviarPedido(NovoPedido(), Chave);

            Assert.False(string.IsNullOrEmpty(retorno.Id));
            Assert.Equal(3250, retorno.Resultado);
            Assert.False(retorno.Fechado);
            Assert.Equal("pending", retorno.Status);

            // Reads return the API's JSON as an object, cast to JObject here, with the API's own
            // field names such as customer.name.
            var lido = (JObject)api.ObterPedido(Chave, retorno.Id);
            Assert.Equal(retorno.Id, (string)lido["id"]);
            Assert.Equal("Maria", (string)lido["customer"]["name"]);

            // The anonymous object is the body of the closing call; after it the order reads as
            // closed with status paid.
            var fechado = (JObject)api.FechamentoPedido(Chave, retorno.Id, new { status = "paid" });
            Assert.True((bool)fechado["closed"]);
            Assert.Equal("paid", (string)((JObject)api.ObterPedido(Chave, retorno.Id))["status"]);

            // Closing a closed order is answered with an error status whose body is returned, not thrown.
            var denovo = (JObject)api.FechamentoPedido(Chave, retorno.Id, new { status = "paid" });
            Assert.Equal("This order is closed.", (string)denovo["message"]);
        }

        [Fact]
        public void WebHookDoFechamentoLido()
        {
            var retorno = api.EnviarPedido(NovoPedido(), Chave);
            api.FechamentoPedido(Chave, retorno.Id, new { status = "canceled" });

            // Hooks[0] is the first hook this test's own server recorded, here the one raised by
            // the cancel closing above, so its event is order.canceled.
            var hook = (JObject)api.ObterWebHook(Chave, servidor.Hooks[0]);

            Assert.Equal("order.canceled", (string)hook["event"]);
            Assert.Equal(retorno.Id, (string)hook["data"]["id"]);
        }

        [Fact]
        public void ContaAtivadaComAmkImprimeNotaNoTerminal()
        {
            // The account exists only on the server, with its code and AMK, so the activation
            // below must quote the same pair.
            servidor.CriarConta("123456789", "amk_conta");
            var pedido = api.EnviarPedido(NovoPedido(), Chave);
            var nota = new ImpressaoNFCe { Tipo = "nfce", Formato = "base64", TamanhoVertical = 0, TamanhoHorizontal = 48, Conteudo = "PG5mY2U+" };

            // Printing is refused (412, mapped with the API's message) until the account's printer integration is on.
            var recusa = Assert.Throws<ApiRequisicaoExcecao>(() => api.ImprimirNotaFiscal(Chave, pedido.Id, nota));
            Assert.Equal("Printer integration is not enabled for this account.", recusa.Message);

            var ativacao = new AtivacaoConta
            {
                ConfiguracoesStone = new ConfiguracoesStone
                {
                    CodigoStone = "123456789",
                    Habilitado = true,
                    ConfiguracaoIntegracao = new ConfiguracaoIntegracao { TipoPagamento = "credit", IntegracaoImpressoraHabilitada = true }
                }
            };
            // The token is not the account's credential: only the AMK activates it.
            var ativada = (JObject)api.AtivacaoContaStone(Chave, "123456789", ativacao, "amk_conta");
            Assert.True((bool)ativada["stone"]["tms_integration_settings"]["printer_integration_enabled"]);

            var impressao = (JObject)api.ImprimirNotaFiscal(Chave, pedido.Id, nota);
            Assert.Equal(pedido.Id, (string)impressao["order_id"]);
            Assert.Equal("pending", (string)impressao["status"]);
        }

        [Fact]
        public void StatusDeErroViramExcecoes()
        {
            // A refused token maps to the client's own Portuguese message, while a validation
            // error keeps the API's text, hence the Contains check.
            var naoAutorizado = Assert.Throws<ApiRequisicaoExcecao>(() => api.EnviarPedido(NovoPedido(), "sk_errada"));
            Assert.Equal("Acesso à API não autorizado. Verifique as credenciais.", naoAutorizado.Message);

            var invalido = Assert.Throws<ApiRequisicaoExcecao>(() => api.EnviarPedido(new Pedido { Itens = new List<Item>() }, Chave));
            Assert.Contains("The items field is required.", invalido.Message);

            // A server opened and at once disposed leaves a URL that nothing answers on. Failing
            // to connect gives ApiIndisponivelExcecao, which is distinct from the
            // ApiRequisicaoExcecao used for error statuses.
            string semServidor;
            using (var fechado = new StoneApiServer(Chave)) semServidor = fechado.BaseUrl;
            Assert.Throws<ApiIndisponivelExcecao>(() => new ApiStone(semServidor).ObterPedido(Chave, "or_1"));
        }
    }
}
