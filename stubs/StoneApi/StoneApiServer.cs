// Stand-in for the payment platform's REST API behind the POS terminals (031's ApiStone).
// Endpoints: POST /core/v5/orders, GET /core/v5/orders/{id}, PATCH /core/v5/orders/{id}/closed,
// GET /core/v5/hooks/{id}, PUT /posconnect/v5/accounts/{stonecode}/settings/ and
// POST /posconnect/v1/orders/{id}/prints/. Calls authenticate with Basic "secret key:" (the account
// settings with Basic "AMK:"). Accounts are opened with CriarConta; closing an order records a
// webhook (order.paid, order.canceled, ...) whose ids are listed in Hooks, as a delivery would carry them.
using LocalApi;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace StoneApi
{
    public class StoneApiServer : LocalApiServer
    {
        class Conta
        {
            public string Amk;
            public JObject Configuracoes;
        }

        readonly string chaveSecreta;
        readonly object trava = new object();
        readonly Dictionary<string, JObject> pedidos = new Dictionary<string, JObject>();
        readonly Dictionary<string, JObject> hooks = new Dictionary<string, JObject>();
        readonly Dictionary<string, Conta> contas = new Dictionary<string, Conta>();
        int sequencia;

        public StoneApiServer(string chaveSecreta)
        {
            this.chaveSecreta = chaveSecreta;
        }

        /// <summary>Opens a terminal account (stone code) whose settings are changed with the given AMK.</summary>
        public void CriarConta(string stoneCode, string amk)
        {
            lock (trava) contas[stoneCode] = new Conta { Amk = amk };
        }

        /// <summary>Ids of the webhooks recorded so far, oldest first.</summary>
        public IList<string> Hooks
        {
            get { lock (trava) return hooks.Keys.ToList(); }
        }

        static LocalResponse Json(int status, JToken corpo) => LocalResponse.Text(status, corpo.ToString(Formatting.None));

        static LocalResponse Mensagem(int status, string mensagem) => Json(status, new JObject { ["message"] = mensagem });

        static string Usuario(LocalRequest request)
        {
            var auth = request.Header("Authorization");
            if (auth == null || !auth.StartsWith("Basic ")) return null;
            var texto = Encoding.UTF8.GetString(Convert.FromBase64String(auth.Substring(6)));
            return texto.EndsWith(":") ? texto.Substring(0, texto.Length - 1) : null;
        }

        string NovoId(string prefixo) => prefixo + "_" + (++sequencia).ToString("D6") + Guid.NewGuid().ToString("N").Substring(0, 10);

        static string Agora() => DateTime.UtcNow.ToString("yyyy-MM-ddTHH:mm:ssZ");

        protected override LocalResponse Handle(LocalRequest request)
        {
            var partes = request.Path.Trim('/').Split('/');
            lock (trava)
            {
                if (partes.Length == 5 && partes[0] == "posconnect" && partes[1] == "v5" && partes[2] == "accounts" && partes[4] == "settings" && request.Method == "PUT")
                    return AtivarConta(request, partes[3]);

                if (Usuario(request) != chaveSecreta)
                    return Mensagem(401, "Authorization has been denied for this request.");

                if (partes.Length == 3 && partes[0] == "core" && partes[2] == "orders" && request.Method == "POST")
                    return CriarPedido(request);
                if (partes.Length == 4 && partes[0] == "core" && partes[2] == "orders" && request.Method == "GET")
                    return pedidos.TryGetValue(partes[3], out var pedido) ? Json(200, pedido) : Mensagem(404, "Order not found");
                if (partes.Length == 5 && partes[0] == "core" && partes[2] == "orders" && partes[4] == "closed" && request.Method == "PATCH")
                    return FecharPedido(request, partes[3]);
                if (partes.Length == 4 && partes[0] == "core" && partes[2] == "hooks" && request.Method == "GET")
                    return hooks.TryGetValue(partes[3], out var hook) ? Json(200, hook) : Mensagem(404, "Hook not found");
                if (partes.Length == 5 && partes[0] == "posconnect" && partes[2] == "orders" && partes[4] == "prints" && request.Method == "POST")
                    return Imprimir(request, partes[3]);
            }
            return Mensagem(404, "No HTTP resource was found that matches the request URI.");
        }

        LocalResponse CriarPedido(LocalRequest request)
        {
            var corpo = JObject.Parse(string.IsNullOrEmpty(request.Body) ? "{}" : request.Body);
            var itens = corpo["items"] as JArray;
            if (itens == null || itens.Count == 0)
                return Json(422, new JObject
                {
                    ["message"] = "The request is invalid.",
                    ["errors"] = new JObject { ["order.items"] = new JArray("The items field is required.") }
                });

            var id = NovoId("or");
            var pedido = new JObject
            {
                ["id"] = id,
                ["code"] = id.Substring(3, 10).ToUpperInvariant(),
                ["amount"] = itens.Sum(i => (long)i["amount"] * (long)(i["quantity"] ?? 1)),
                ["currency"] = "BRL",
                ["closed"] = (bool?)corpo["closed"] ?? false,
                ["items"] = itens,
                ["customer"] = corpo["customer"],
                ["status"] = "pending",
                ["created_at"] = Agora(),
                ["updated_at"] = Agora(),
                ["poi_payment_settings"] = corpo["poi_payment_settings"],
                ["prints"] = new JArray()
            };
            pedidos[id] = pedido;
            return Json(200, pedido);
        }

        LocalResponse FecharPedido(LocalRequest request, string id)
        {
            if (!pedidos.TryGetValue(id, out var pedido)) return Mensagem(404, "Order not found");
            if ((bool)pedido["closed"]) return Mensagem(400, "This order is closed.");

            var corpo = JObject.Parse(string.IsNullOrEmpty(request.Body) ? "{}" : request.Body);
            var status = (string)corpo["status"] ?? "paid";
            pedido["closed"] = true;
            pedido["status"] = status;
            pedido["updated_at"] = Agora();

            var hookId = NovoId("hook");
            hooks[hookId] = new JObject
            {
                ["id"] = hookId,
                ["event"] = "order." + status,
                ["status"] = "pending",
                ["created_at"] = Agora(),
                ["data"] = pedido.DeepClone()
            };
            return Json(200, pedido);
        }

        LocalResponse AtivarConta(LocalRequest request, string stoneCode)
        {
            if (!contas.TryGetValue(stoneCode, out var conta)) return Mensagem(404, "Account not found");
            if (Usuario(request) != conta.Amk) return Mensagem(401, "Authorization has been denied for this request.");

            var stone = JObject.Parse(request.Body)["stone"] as JObject;
            if (stone == null || (string)stone["stonecode"] != stoneCode)
                return Mensagem(412, "The stonecode in the body does not match the account.");
            conta.Configuracoes = stone;
            return Json(200, new JObject { ["stone"] = stone });
        }

        LocalResponse Imprimir(LocalRequest request, string id)
        {
            if (!pedidos.TryGetValue(id, out var pedido)) return Mensagem(404, "Order not found");
            var habilitada = contas.Values.Any(c => c.Configuracoes != null && (bool?)c.Configuracoes["is_enabled"] == true
                                                    && (bool?)c.Configuracoes["tms_integration_settings"]?["printer_integration_enabled"] == true);
            if (!habilitada) return Mensagem(412, "Printer integration is not enabled for this account.");

            var corpo = JObject.Parse(request.Body);
            var impressao = new JObject
            {
                ["id"] = NovoId("print"),
                ["order_id"] = id,
                ["type"] = corpo["type"],
                ["format"] = corpo["format"],
                ["status"] = "pending",
                ["created_at"] = Agora()
            };
            ((JArray)pedido["prints"]).Add(impressao);
            return Json(200, impressao);
        }
    }
}
