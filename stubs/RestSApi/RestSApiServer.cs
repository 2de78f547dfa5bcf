// Stand-in of a remote JSON REST API for the tests of 022_MivorioEmpresarialComunicaoRestS (the RestSharp
// wrapper): a "posts" resource (GET list/one, POST, PUT, DELETE with an optional JSON body), a session
// (POST sessao) whose answer carries the base URL of a region that keeps its own posts, and a path that
// answers after the delay the request asks for. Posts created with a Bearer token can only be deleted
// with that same token.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using LocalApi;
using Newtonsoft.Json.Linq;

namespace RestSApi
{
    public class RestSApiServer : LocalApiServer
    {
        readonly object sync = new object();
        readonly Dictionary<string, SortedDictionary<int, JObject>> regioes = new Dictionary<string, SortedDictionary<int, JObject>>();
        readonly Dictionary<string, string> donos = new Dictionary<string, string>();
        int proximoId = 1;

        protected override LocalResponse Handle(LocalRequest request)
        {
            var partes = request.Path.Trim('/').Split(new[] { '/' }, StringSplitOptions.RemoveEmptyEntries).ToList();
            string regiao = "";
            if (partes.Count >= 2 && partes[0] == "regioes")
            {
                regiao = partes[1];
                partes.RemoveRange(0, 2);
            }
            if (partes.Count == 0) return Erro(404, "recurso não encontrado");

            switch (partes[0])
            {
                case "lento":
                    Thread.Sleep(int.Parse(request.QueryValue("ms") ?? "0"));
                    return LocalResponse.Text(200, new JObject { ["atrasoMs"] = int.Parse(request.QueryValue("ms") ?? "0") }.ToString());
                case "sessao":
                    if (request.Method != "POST") return Erro(405, "método não permitido");
                    var pedido = JObject.Parse(request.Body);
                    var nova = (string)pedido["regiao"];
                    if (string.IsNullOrEmpty(nova)) return Erro(400, "regiao obrigatória");
                    lock (sync) if (!regioes.ContainsKey(nova)) regioes[nova] = new SortedDictionary<int, JObject>();
                    return LocalResponse.Text(201, new JObject
                    {
                        ["regiao"] = nova,
                        ["resilientUrl"] = BaseUrl + "regioes/" + nova + "/",
                        ["links"] = new JObject { ["api"] = BaseUrl + "regioes/" + nova + "/" }
                    }.ToString());
                case "posts":
                    lock (sync) return Posts(request, regiao, partes.Count > 1 ? partes[1] : null);
            }
            return Erro(404, "recurso não encontrado");
        }

        LocalResponse Posts(LocalRequest request, string regiao, string idTexto)
        {
            if (!regioes.TryGetValue(regiao, out var posts))
            {
                if (regiao != "") return Erro(404, "região desconhecida");
                posts = regioes[""] = new SortedDictionary<int, JObject>();
            }
            int id = 0;
            if (idTexto != null && !int.TryParse(idTexto, out id)) return Erro(400, "id inválido");
            string token = request.Header("Authorization");

            if (idTexto == null)
            {
                if (request.Method == "GET")
                {
                    var userId = request.QueryValue("userId");
                    var lista = posts.Values.Where(p => userId == null || (string)p["userId"] == userId);
                    return LocalResponse.Text(200, new JArray(lista).ToString());
                }
                if (request.Method == "POST")
                {
                    var novo = Corpo(request);
                    novo["id"] = proximoId++;
                    posts[(int)novo["id"]] = novo;
                    if (!string.IsNullOrEmpty(token)) donos[regiao + "/" + novo["id"]] = token;
                    return LocalResponse.Text(201, novo.ToString());
                }
                return Erro(405, "método não permitido");
            }

            if (!posts.TryGetValue(id, out var post)) return Erro(404, "post " + id + " não encontrado");
            switch (request.Method)
            {
                case "GET":
                    return LocalResponse.Text(200, post.ToString());
                case "PUT":
                    var alterado = Corpo(request);
                    alterado["id"] = id;
                    posts[id] = alterado;
                    return LocalResponse.Text(200, alterado.ToString());
                case "DELETE":
                    if (donos.TryGetValue(regiao + "/" + id, out var dono) && dono != token)
                        return Erro(403, "post de outro autor");
                    posts.Remove(id);
                    var resposta = new JObject { ["removido"] = id };
                    if (!string.IsNullOrEmpty(request.Body)) resposta["motivo"] = JObject.Parse(request.Body)["motivo"];
                    return LocalResponse.Text(200, resposta.ToString());
            }
            return Erro(405, "método não permitido");
        }

        // Property names are kept in camelCase, whatever case the client sent them in.
        static JObject Corpo(LocalRequest request)
        {
            var corpo = new JObject();
            foreach (var p in JObject.Parse(request.Body).Properties())
                corpo[char.ToLowerInvariant(p.Name[0]) + p.Name.Substring(1)] = p.Value;
            return corpo;
        }

        static LocalResponse Erro(int status, string mensagem) =>
            LocalResponse.Text(status, new JObject { ["erro"] = mensagem }.ToString());
    }
}
