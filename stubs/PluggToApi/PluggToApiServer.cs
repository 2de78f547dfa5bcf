// Stand-in for the remote marketplace-hub REST API that 006_IntegradorPluggTo calls: token, product
// skus, orders, stock per branch, and the invoice XML upload of the second host (one server plays
// both hosts). Only the routes the client calls; every answer is computed from the request and what
// earlier requests stored.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using LocalApi;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace PluggToApi
{
    public class PluggToApiServer : LocalApiServer
    {
        readonly object sync = new object();
        readonly List<string[]> accounts = new List<string[]>();
        readonly HashSet<string> tokens = new HashSet<string>();

        /// <summary>Users to whom a token was issued, in order.</summary>
        public readonly List<string> Logins = new List<string>();
        public readonly Dictionary<string, JObject> Products = new Dictionary<string, JObject>();
        /// <summary>Orders in the order they arrived; the list is paged in that order.</summary>
        public readonly List<JObject> Orders = new List<JObject>();
        /// <summary>Stock by "sku/branch".</summary>
        public readonly Dictionary<string, JObject> Stock = new Dictionary<string, JObject>();
        /// <summary>Invoice XML files by "order/shipment": file name and bytes.</summary>
        public readonly Dictionary<string, KeyValuePair<string, byte[]>> InvoiceXmls = new Dictionary<string, KeyValuePair<string, byte[]>>();

        public void AddAccount(string clientId, string clientSecret, string user, string password)
        {
            lock (sync) accounts.Add(new[] { clientId, clientSecret, user, password });
        }

        public void AddOrder(JObject order) { lock (sync) Orders.Add(order); }

        protected override LocalResponse Handle(LocalRequest request)
        {
            lock (sync)
            {
                var parts = request.Path.Trim('/').Split('/');
                if (request.Method == "POST" && request.Path.Trim('/') == "oauth/token") return Token(request);

                var auth = request.Header("Authorization") ?? "";
                if (!auth.StartsWith("Bearer ") || !tokens.Contains(auth.Substring(7)))
                    return Error(401, "invalid_token");

                if (parts[0] == "skus" && parts.Length == 2)
                {
                    if (request.Method == "DELETE")
                    {
                        if (!Products.TryGetValue(parts[1], out var old)) return Error(404, "sku not found");
                        Products.Remove(parts[1]);
                        return Json(200, new JObject { ["Product"] = old });
                    }
                    if (request.Method == "PUT")
                    {
                        var product = JObject.Parse(request.Body);
                        product["sku"] = parts[1];
                        bool created = !Products.ContainsKey(parts[1]);
                        Products[parts[1]] = product;
                        return Json(created ? 201 : 200, new JObject { ["Product"] = product });
                    }
                }
                if (parts[0] == "orders" && parts.Length == 1 && request.Method == "GET") return OrderPage(request);
                if (parts[0] == "orders" && parts.Length == 2 && request.Method == "PUT")
                {
                    var order = Orders.FirstOrDefault(o => (string)o["id"] == parts[1]);
                    if (order == null) return Error(404, "order not found");
                    order.Merge(JObject.Parse(request.Body), new JsonMergeSettings { MergeArrayHandling = MergeArrayHandling.Merge });
                    return Json(200, new JObject { ["Order"] = order });
                }
                if (parts[0] == "places" && parts.Length == 3 && request.Method == "PUT")
                {
                    if (!Products.ContainsKey(parts[1])) return Error(404, "sku not found");
                    var stock = JObject.Parse(request.Body);
                    stock["sku"] = parts[1];
                    stock["place"] = parts[2];
                    Stock[parts[1] + "/" + parts[2]] = stock;
                    return Json(200, stock);
                }
                if (parts[0] == "orders" && parts.Length == 5 && parts[2] == "shipments" && parts[4] == "invoice-xml" && request.Method == "POST")
                {
                    var order = Orders.FirstOrDefault(o => (string)o["id"] == parts[1]);
                    if (order == null || !(order["shipments"] is JArray shipments) || !shipments.Any(s => (string)s["id"] == parts[3]))
                        return Error(404, "shipment not found");
                    var file = request.Partes().FirstOrDefault(p => p.Key == "file");
                    if (file.Key == null) return Error(400, "file required");
                    InvoiceXmls[parts[1] + "/" + parts[3]] = file.Value;
                    return Json(200, new JObject { ["Order"] = order });
                }
                return Error(404, "route not found");
            }
        }

        /// <summary>
        /// Tokens issued here never expire and are kept for the life of the server, although the
        /// answer announces expires_in of 3600 seconds; under OAuth 2.0 a client has to expect the
        /// real token to stop working after that many seconds and to ask for a new one.
        /// </summary>
        LocalResponse Token(LocalRequest request)
        {
            bool known = request.FormValue("grant_type") == "password"
                         && accounts.Any(a => a[0] == request.FormValue("client_id") && a[1] == request.FormValue("client_secret") && a[2] == request.FormValue("username") && a[3] == request.FormValue("password"));
            if (!known) return Error(401, "invalid_client");
            var token = Guid.NewGuid().ToString("N");
            tokens.Add(token);
            Logins.Add(request.FormValue("username"));
            return Json(200, new JObject { ["access_token"] = token, ["token_type"] = "bearer", ["expires_in"] = 3600 });
        }

        LocalResponse OrderPage(LocalRequest request)
        {
            var next = request.QueryValue("next");
            int limit = int.TryParse(request.QueryValue("limit"), out var l) && l > 0 ? l : 100;
            int start = next == null ? 0 : Orders.FindIndex(o => (string)o["id"] == next) + 1;
            if (next != null && start == 0) return Error(404, "order not found");
            var page = Orders.Skip(start).Take(limit).ToList();
            return Json(200, new JObject
            {
                ["total"] = Orders.Count,
                ["showing"] = page.Count,
                ["limit"] = limit,
                ["result"] = new JArray(page.Select(o => new JObject { ["Order"] = o }))
            });
        }

        static LocalResponse Json(int status, JToken body) => LocalResponse.Text(status, body.ToString(Formatting.None));

        static LocalResponse Error(int status, string error) => Json(status, new JObject { ["error"] = error });
    }
}
