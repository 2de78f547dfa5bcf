// Stand-in for the remote document-portal REST API (sign-in, Q-Drive XML registers, e-Doc folders,
// attachments and documents) that the VelmeZa library calls under {url}/api. Only the routes the
// library calls; every answer is computed from the request and what earlier requests stored.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using LocalApi;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace VelmeZaApi
{
    public class VelmeZaApiServer : LocalApiServer
    {
        readonly object sync = new object();
        readonly HashSet<string> offices = new HashSet<string>();
        readonly Dictionary<string, string> tokens = new Dictionary<string, string>();
        readonly List<JObject> records = new List<JObject>();
        readonly List<JObject> folders = new List<JObject>();

        /// <summary>Attachments by id: each upload of one or more files gets one id.</summary>
        public readonly Dictionary<string, List<KeyValuePair<string, byte[]>>> Attachments = new Dictionary<string, List<KeyValuePair<string, byte[]>>>();
        /// <summary>Registered documents, as received, with the client user id added.</summary>
        public readonly List<JObject> Documents = new List<JObject>();
        /// <summary>Sign-ins accepted, by office id.</summary>
        public readonly List<string> Logins = new List<string>();

        public int PageSize { get; set; } = 50;

        public void AddOffice(string mivorioId) { lock (sync) offices.Add(mivorioId); }

        /// <summary>Stores one fiscal-document record (type "Nfe", "Nfse" or "Cte") of a company.</summary>
        public void AddRecord(string type, string companyCnpj, DateTime issued, string key, string xml)
        {
            lock (sync)
                records.Add(new JObject
                {
                    ["tipo"] = type,
                    ["id"] = records.Count + 1,
                    ["movimento"] = "0",
                    ["inscricaoFederalEmpresa"] = companyCnpj,
                    ["chave"] = key,
                    ["dataEmissao"] = issued.ToString("yyyy-MM-ddTHH:mm:ss"),
                    ["tipoXML"] = type,
                    ["xml"] = xml
                });
        }

        /// <summary>Stores one folder with its subfolders (id and name).</summary>
        public void AddFolder(string module, string name, params KeyValuePair<int, string>[] subfolders)
        {
            lock (sync)
                folders.Add(new JObject
                {
                    ["ativo"] = true,
                    ["modulo"] = module,
                    ["pasta"] = name,
                    ["subpastas"] = new JArray(subfolders.Select(s => new JObject
                    {
                        ["id"] = s.Key, ["subpasta"] = s.Value, ["ativo"] = true,
                        ["dataCompetencia"] = true, ["dataVencimento"] = true, ["valor"] = true
                    }))
                });
        }

        protected override LocalResponse Handle(LocalRequest request)
        {
            lock (sync)
            {
                var path = request.Path.TrimEnd('/');
                if (!path.StartsWith("/api/")) return Fail(404, "Rota não encontrada.");
                path = path.Substring(5);

                if (request.Method == "POST" && path == "v2/Autenticacao/login") return Login(request);

                var auth = request.Header("Authorization") ?? "";
                if (!auth.StartsWith("Bearer ") || !tokens.ContainsKey(auth.Substring(7)))
                    return Fail(401, "Token inválido.");

                if (request.Method == "POST" && path == "v1/ConsultaNfeRegistroseXMLs") return Records(request, "Nfe");
                if (request.Method == "GET" && path == "v2/QDrive/Nfse/registros-com-xmls") return Records(request, "Nfse");
                if (request.Method == "GET" && path == "v2/QDrive/CTe/registros-com-xmls") return Records(request, "Cte");
                if (request.Method == "GET" && path == "v2/EDoc/Pastas") return Ok(new JArray(folders));
                if (request.Method == "POST" && path == "v1/Arquivos/InserirAnexoDocumento") return Upload(request);
                if (request.Method == "POST" && path == "v2/EDoc/Usuarios") return Register(request, First(request, "UsuarioId"));
                var parts = path.Split('/');
                if (request.Method == "POST" && parts.Length == 5 && path.StartsWith("v2/EDoc/Usuarios/") && parts[4] == "Documentos")
                    return Register(request, parts[3]);
                return Fail(404, "Rota não encontrada.");
            }
        }

        LocalResponse Login(LocalRequest request)
        {
            var body = JObject.Parse(request.Body);
            var token = (string)body["Token"];
            var office = (string)body["MivorioId"];
            if (string.IsNullOrWhiteSpace(token) || office == null || !offices.Contains(office))
                return Fail(401, "Escritório não autorizado.");
            var access = Guid.NewGuid().ToString("N");
            tokens[access] = office;
            Logins.Add(office);
            return Ok(new JObject { ["accessToken"] = access, ["expiresIn"] = DateTime.Now.AddHours(1) });
        }

        LocalResponse Records(LocalRequest request, string type)
        {
            DateTime from = DateTime.Parse(First(request, "DataEmissaoInicial"));
            DateTime to = DateTime.Parse(First(request, "DataEmissaoFinal"));
            var cnpjs = (First(request, "InscricoesFederais") ?? "").Split(',');
            int page = int.TryParse(First(request, "Pagina"), out var p) && p > 0 ? p : 1;

            var found = records.Where(r => (string)r["tipo"] == type
                                           && cnpjs.Contains((string)r["inscricaoFederalEmpresa"])
                                           && DateTime.Parse((string)r["dataEmissao"]).Date >= from.Date
                                           && DateTime.Parse((string)r["dataEmissao"]).Date <= to.Date).ToList();
            int pages = (found.Count + PageSize - 1) / PageSize;
            var slice = found.Skip((page - 1) * PageSize).Take(PageSize).ToList();
            return Ok(new JObject
            {
                ["paginaAtual"] = page,
                ["totalDePaginas"] = pages,
                ["registrosPorPagina"] = PageSize,
                ["totalDeRegistros"] = found.Count,
                ["primeiroRegistro"] = slice.Count == 0 ? 0 : (page - 1) * PageSize + 1,
                ["ultimoRegistro"] = (page - 1) * PageSize + slice.Count,
                ["registros"] = new JArray(slice)
            });
        }

        LocalResponse Upload(LocalRequest request)
        {
            var files = request.Partes().Where(f => f.Key == "Arquivos").Select(f => f.Value).ToList();
            if (files.Count == 0) return Fail(400, "Nenhum arquivo enviado.");
            var id = Guid.NewGuid().ToString();
            Attachments[id] = files;
            return Ok(new JObject { ["id"] = id });
        }

        LocalResponse Register(LocalRequest request, string clientUser)
        {
            var doc = JObject.Parse(request.Body);
            var anexo = (string)doc["anexoId"];
            int subfolder = (int?)doc["subPastaId"] ?? 0;
            if (string.IsNullOrWhiteSpace((string)doc["assunto"])) return Fail(400, "Assunto é obrigatório.");
            if (anexo == null || !Attachments.ContainsKey(anexo)) return Fail(400, "Anexo não encontrado.");
            if (!folders.SelectMany(f => f["subpastas"]).Any(s => (int)s["id"] == subfolder))
                return Fail(400, "Subpasta não encontrada.");
            if (!(doc["empresas"] is JArray companies) || companies.Count == 0) return Fail(400, "Empresas obrigatórias.");
            doc["usuarioId"] = clientUser;
            doc["id"] = Documents.Count + 1;
            Documents.Add(doc);
            return Ok(new JObject { ["id"] = Documents.Count }, 201);
        }

        /// <summary>The first value of a query key, as a web framework binds a single value.</summary>
        static string First(LocalRequest request, string key)
        {
            foreach (var pair in (request.Query ?? "").Split('&'))
            {
                int eq = pair.IndexOf('=');
                if (eq > 0 && Uri.UnescapeDataString(pair.Substring(0, eq)) == key)
                    return Uri.UnescapeDataString(pair.Substring(eq + 1).Replace('+', ' '));
            }
            return null;
        }

        static LocalResponse Ok(JToken data, int status = 200) =>
            LocalResponse.Text(status, new JObject { ["sucesso"] = true, ["mensagens"] = null, ["dados"] = data }.ToString(Formatting.None));

        static LocalResponse Fail(int status, string message) =>
            LocalResponse.Text(status, new JObject { ["sucesso"] = false, ["mensagens"] = message, ["dados"] = null }.ToString(Formatting.None));
    }
}
