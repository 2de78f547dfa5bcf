// Stand-in for the login of the Florianópolis NFPS-e portal (033's NfseFlorianopolis):
// POST /autenticacao/oauth/token, OAuth2 password grant with client credentials in Basic auth.
// The portal keeps each user's password as the uppercase hex MD5 digest, which is what the login
// sends. Users are registered with CadastrarUsuario.
using LocalApi;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography;
using System.Text;

namespace TalsaRoApi
{
    public class NfseFlorianopolisServer : LocalApiServer
    {
        readonly Dictionary<string, string> senhas = new Dictionary<string, string>();

        public void CadastrarUsuario(string usuario, string senha)
        {
            using (var md5 = MD5.Create())
            {
                var digest = string.Concat(md5.ComputeHash(Encoding.ASCII.GetBytes(senha)).Select(b => b.ToString("X2")));
                lock (senhas) senhas[usuario] = digest;
            }
        }

        static LocalResponse Erro(int status, string erro, string descricao) =>
            LocalResponse.Text(status, new JObject { ["error"] = erro, ["error_description"] = descricao }.ToString());

        protected override LocalResponse Handle(LocalRequest request)
        {
            if (request.Method != "POST" || request.Path.TrimEnd('/') != "/autenticacao/oauth/token")
                return Erro(404, "not_found", "No handler for " + request.Path);

            var auth = request.Header("Authorization") ?? "";
            var cliente = auth.StartsWith("Basic ") ? Encoding.UTF8.GetString(Convert.FromBase64String(auth.Substring(6))) : null;
            if (cliente == null || cliente != request.FormValue("client_id") + ":" + request.FormValue("client_secret"))
                return Erro(401, "invalid_client", "Bad client credentials");
            if (request.FormValue("grant_type") != "password")
                return Erro(400, "unsupported_grant_type", "Unsupported grant type: " + request.FormValue("grant_type"));

            string senha;
            lock (senhas) senhas.TryGetValue(request.FormValue("username") ?? "", out senha);
            if (senha == null || senha != request.FormValue("password"))
                return Erro(400, "invalid_grant", "Bad credentials");

            return LocalResponse.Text(200, new JObject
            {
                ["access_token"] = Guid.NewGuid().ToString(),
                ["token_type"] = "bearer",
                ["refresh_token"] = Guid.NewGuid().ToString(),
                ["expires_in"] = 3600,
                ["scope"] = "read write"
            }.ToString());
        }
    }
}
