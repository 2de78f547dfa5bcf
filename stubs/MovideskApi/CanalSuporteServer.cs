// Stand-in for the vendor's support-channel service (https://caq.example/api): GET
// /api/statusacessorevendadirect?productId=..&customId=.. answers which support channels a customer
// of a product is allowed to use. Channels are granted with Liberar.
using LocalApi;
using Newtonsoft.Json;
using System.Collections.Generic;

namespace MovideskApi
{
    public class CanalSuporteServer : LocalApiServer
    {
        readonly Dictionary<string, (bool movidesk, bool direct, bool deskManager)> liberacoes =
            new Dictionary<string, (bool, bool, bool)>();

        public void Liberar(int produto, int cliente, bool movidesk, bool direct, bool deskManager)
        {
            lock (liberacoes)
                liberacoes[produto + "|" + cliente] = (movidesk, direct, deskManager);
        }

        protected override LocalResponse Handle(LocalRequest request)
        {
            if (request.Method != "GET" || request.Path != "/api/statusacessorevendadirect")
                return LocalResponse.Text(404, "");
            if (!int.TryParse(request.QueryValue("productId"), out int produto) || !int.TryParse(request.QueryValue("customId"), out int cliente))
                return LocalResponse.Text(400, JsonConvert.SerializeObject(new { Mensagem = "productId e customId são obrigatórios." }));

            lock (liberacoes)
            {
                if (!liberacoes.TryGetValue(produto + "|" + cliente, out var l))
                    return LocalResponse.Text(404, JsonConvert.SerializeObject(new { Mensagem = "Cliente " + cliente + " não encontrado." }));
                return LocalResponse.Text(200, JsonConvert.SerializeObject(new
                {
                    LiberadoDirect = l.direct,
                    LiberadoMovidesk = l.movidesk,
                    LiberadoDeskManager = l.deskManager,
                    Mensagem = ""
                }));
            }
        }
    }
}
