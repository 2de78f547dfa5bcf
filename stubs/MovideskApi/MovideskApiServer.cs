// Stand-in for the Movidesk helpdesk public API, version 1, at /public/v1 (api.movidesk.com).
// Only what 035_MivorioMovidesk calls: /persons (POST, GET all, by id or by an email $filter, PATCH, DELETE)
// and /login/generateToken. The API token travels in the query string; persons live in memory.
using LocalApi;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;

namespace MovideskApi
{
    public class MovideskApiServer : LocalApiServer
    {
        readonly string token;
        readonly Dictionary<string, JObject> pessoas = new Dictionary<string, JObject>();
        int ultimoId;

        public MovideskApiServer(string token) { this.token = token; }

        static LocalResponse Json(int status, object corpo) => LocalResponse.Text(status, JsonConvert.SerializeObject(corpo));
        static LocalResponse Mensagem(int status, string mensagem) => Json(status, new { message = mensagem });

        static IEnumerable<string> EmailsDe(JObject p) =>
            (p["emails"] as JArray ?? new JArray()).Select(e => (string)e["email"]).Where(e => e != null);

        protected override LocalResponse Handle(LocalRequest request)
        {
            if (!request.Path.StartsWith("/public/v1/"))
                return LocalResponse.Text(404, "");
            if (request.QueryValue("token") != token)
                return Mensagem(401, "The token is invalid.");

            string recurso = request.Path.Substring("/public/v1/".Length).TrimEnd('/');
            string id = request.QueryValue("id");
            lock (pessoas)
            {
                if (recurso == "login/generateToken" && request.Method == "POST")
                {
                    string usuario = request.QueryValue("username");
                    bool existe = pessoas.Values.Any(p => (string)p["userName"] == usuario || EmailsDe(p).Contains(usuario));
                    return existe
                        ? Json(200, new { token = Guid.NewGuid().ToString(), expirationDate = DateTime.Now.AddHours(1) })
                        : Mensagem(400, "User not found: " + usuario);
                }
                if (recurso != "persons")
                    return LocalResponse.Text(404, "");

                switch (request.Method)
                {
                    case "POST":
                        {
                            var pessoa = JObject.Parse(request.Body);
                            var erros = Validar(pessoa);
                            if (erros.Count > 0)
                                return Json(400, erros);
                            pessoa["id"] = (++ultimoId).ToString();
                            pessoa["createdDate"] = DateTime.Now;
                            pessoas[(string)pessoa["id"]] = pessoa;
                            return Json(200, new { id = (string)pessoa["id"] });
                        }
                    case "GET" when id != null:
                        return pessoas.TryGetValue(id, out var achada) ? Json(200, achada) : Mensagem(404, "Person not found.");
                    case "GET":
                        {
                            string filtro = request.QueryValue("$filter");
                            if (filtro == null)
                                return Json(200, pessoas.Values);
                            // Only one $filter shape is understood here: an exact,
                            // case-insensitive email match written as Emails/any(e: e/email eq
                            // '...'), with doubled quotes standing for one quote. Other OData
                            // filters, which the Movidesk API accepts, get 400 in this stub, and
                            // other query options such as $select or $top are ignored.
                            var m = Regex.Match(filtro, @"^Emails/any\(\s*e\s*:\s*e/email\s+eq\s+'((?:[^']|'')*)'\s*\)$");
                            if (!m.Success)
                                return Mensagem(400, "Invalid $filter.");
                            string email = m.Groups[1].Value.Replace("''", "'");
                            return Json(200, pessoas.Values.Where(p => EmailsDe(p).Contains(email, StringComparer.OrdinalIgnoreCase)));
                        }
                    case "PATCH" when id != null:
                        {
                            if (!pessoas.TryGetValue(id, out var atual))
                                return Mensagem(404, "Person not found.");
                            var mudancas = JObject.Parse(request.Body);
                            var erros = Validar(mudancas);
                            if (erros.Count > 0)
                                return Json(400, erros);
                            foreach (var campo in mudancas.Properties().Where(c => c.Value.Type != JTokenType.Null && c.Name != "id"))
                                atual[campo.Name] = campo.Value;
                            atual["changedDate"] = DateTime.Now;
                            return LocalResponse.Text(200, "");
                        }
                    case "DELETE" when id != null:
                        return pessoas.Remove(id) ? LocalResponse.Text(200, "") : Mensagem(404, "Person not found.");
                }
            }
            return LocalResponse.Text(405, "");
        }

        static List<object> Validar(JObject pessoa)
        {
            var erros = new List<object>();
            if (string.IsNullOrWhiteSpace((string)pessoa["businessName"]))
                erros.Add(new { propertyName = "businessName", errorMessage = "The business name is required." });
            if (EmailsDe(pessoa).Any(e => !Regex.IsMatch(e, @"^[^@\s]+@[^@\s]+\.[^@\s]+$")))
                erros.Add(new { propertyName = "emails", errorMessage = "Invalid email address." });
            return erros;
        }
    }
}
