/*
 * Keeps client JSON objects in memory and serves list, read, create, replace and delete on
 * /clientes and /clientes/{id}. Handle passes each request through the token check, the path
 * parsing and a switch on the method. Any request that the switch does not take falls through to a
 * 404.
 */
using LocalApi;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System.Collections.Generic;
using System.Linq;

namespace MivorioEmpresarial.Tests
{
    // Test fixture: a REST resource store on 127.0.0.1 answering in the envelope
    // {sucesso, dados, mensagens} that ResponseBase reads. Every request must carry the header
    // "token" with the value it was built with; a missing or other token is answered 401.
    class ServidorRecursos : LocalApiServer
    {
        readonly string token;
        /// <summary>
        /// Keyed by the Codigo of each object as a string; shared by all requests and guarded by
        /// the lock in Handle.
        /// </summary>
        readonly Dictionary<string, JObject> itens = new Dictionary<string, JObject>();

        public ServidorRecursos(string token) { this.token = token; }

        static LocalResponse Json(int status, object corpo) => LocalResponse.Text(status, JsonConvert.SerializeObject(corpo));

        protected override LocalResponse Handle(LocalRequest request)
        {
            // Checked before the path, so even unknown paths answer 401 without the right token.
            if (request.Header("token") != token)
                return Json(401, new { sucesso = false, mensagens = new[] { "Token inválido." } });

            var partes = request.Path.Trim('/').Split('/');
            // Only 'clientes' with at most one segment after it is accepted: '/clientes/7/x'
            // splits into three parts and gets 404.
            if (partes[0] != "clientes" || partes.Length > 2)
                return Json(404, new { sucesso = false, mensagens = new[] { "Recurso inexistente." } });
            string id = partes.Length == 2 ? partes[1] : null;

            lock (itens)
            {
                switch (request.Method)
                {
                    case "GET" when id == null:
                        // The list is an array of envelopes, one per client, not one envelope
                        // holding an array.
                        return Json(200, itens.Values.Select(i => new { sucesso = true, dados = i }));
                    case "GET":
                        return itens.TryGetValue(id, out var item)
                            ? Json(200, new { sucesso = true, dados = item })
                            : Json(404, new { sucesso = false, mensagens = new[] { "Cliente " + id + " não encontrado." } });
                    case "POST" when id == null:
                        var novo = JObject.Parse(request.Body);
                        // POST stores the object under the Codigo of its body, replacing any
                        // client with the same code.
                        itens[(string)novo["Codigo"]] = novo;
                        return Json(200, new { sucesso = true, dados = true });
                    // PUT needs an existing id; an unknown id falls through to the 404 below.
                    case "PUT" when id != null && itens.ContainsKey(id):
                        itens[id] = JObject.Parse(request.Body);
                        return Json(200, new { sucesso = true, dados = true });
                    case "DELETE" when id != null:
                        // Answers 200 either way; sucesso is false when no client had that id.
                        return Json(200, new { sucesso = itens.Remove(id), dados = true });
                }
            }
            // Reached by PUT on an unknown id, POST with an id, DELETE without one and any other
            // method; id is null for collection requests, so the message then carries no code.
            return Json(404, new { sucesso = false, mensagens = new[] { "Cliente " + id + " não encontrado." } });
        }
    }
}
