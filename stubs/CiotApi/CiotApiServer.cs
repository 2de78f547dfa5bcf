// Stand-in of the CIOT generator API that 014_GeradorCIOTShared calls: POST {base}/token with the header
// "chave" hands out a token, POST {base}/gerar with that token as Bearer and {"Documentacao": cpf/cnpj}
// generates a CIOT code for the document, POST {base}/validar with the same token and body answers the CIOT
// last generated for the document (404 when there is none). It knows no real key: it refuses every key while RecusarChaves
// is set, and refuses the tokens it handed out once they are revoked.
using System;
using System.Collections.Generic;
using System.Linq;
using LocalApi;
using Newtonsoft.Json.Linq;

namespace CiotApi
{
    public class CiotApiServer : LocalApiServer
    {
        readonly object sync = new object();
        readonly HashSet<string> tokens = new HashSet<string>();
        readonly List<KeyValuePair<string, string>> gerados = new List<KeyValuePair<string, string>>();

        /// <summary>Answers 401 to every token request (a cancelled or unknown key).</summary>
        public bool RecusarChaves { get; set; }

        /// <summary>Number of tokens handed out so far.</summary>
        public int TokensEmitidos { get; private set; }

        /// <summary>CIOT codes generated so far, as (document, CIOT).</summary>
        public IList<KeyValuePair<string, string>> Gerados { get { lock (sync) return gerados.ToList(); } }

        /// <summary>Makes every token handed out so far invalid.</summary>
        public void RevogarTokens() { lock (sync) tokens.Clear(); }

        protected override LocalResponse Handle(LocalRequest request)
        {
            if (request.Method != "POST") return Erro(405, "método não permitido");
            var rota = request.Path.TrimEnd('/');
            lock (sync)
            {
                if (rota.EndsWith("/token"))
                {
                    if (RecusarChaves || string.IsNullOrEmpty(request.Header("chave")))
                        return Erro(401, "chave inválida");
                    var token = Guid.NewGuid().ToString("N");
                    tokens.Add(token);
                    TokensEmitidos++;
                    return LocalResponse.Text(200, new JObject { ["token"] = token, ["expiraEm"] = 3600 }.ToString());
                }
                if (rota.EndsWith("/gerar") || rota.EndsWith("/validar"))
                {
                    var autorizacao = request.Header("Authorization") ?? "";
                    if (!autorizacao.StartsWith("Bearer ") || !tokens.Contains(autorizacao.Substring(7)))
                        return Erro(401, "token inválido ou expirado");
                    var documento = new string(((string)JObject.Parse(request.Body)["Documentacao"] ?? "").Where(char.IsDigit).ToArray());
                    if (documento.Length != 11 && documento.Length != 14)
                        return Erro(400, "documento deve ser CPF ou CNPJ");
                    var ciot = rota.EndsWith("/validar") ? gerados.LastOrDefault(g => g.Key == documento).Value : (gerados.Count + 1).ToString("D12");
                    if (ciot == null) return Erro(404, "nenhum CIOT para o documento");
                    if (rota.EndsWith("/gerar")) gerados.Add(new KeyValuePair<string, string>(documento, ciot));
                    return LocalResponse.Text(200, new JObject { ["sucesso"] = true, ["dados"] = new JObject { ["ciot"] = ciot, ["documentacao"] = documento } }.ToString());
                }
            }
            return Erro(404, "rota não encontrada");
        }

        static LocalResponse Erro(int status, string mensagem) =>
            LocalResponse.Text(status, new JObject { ["sucesso"] = false, ["mensagem"] = mensagem }.ToString());
    }
}
