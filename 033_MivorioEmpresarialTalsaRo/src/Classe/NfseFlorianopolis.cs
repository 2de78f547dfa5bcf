/*
 * Requests an OAuth password-grant token from the Florianópolis NFS-e service, picking production
 * or homologation from the ambiente number. The client credentials are sent both in a Basic
 * Authorization header and as form fields. The password is sent as the uppercase hexadecimal MD5
 * digest of its ASCII bytes. The return type is Object: a TokenDTo on HTTP 200, or otherwise an
 * InvalidTokenDTo read from the error body, so callers must check the runtime type.
 */
using System;
using System.Linq;
using System.Text;
using RestSharp;
using Mivorio.Empresarial.TalsaRo.Api;
using Newtonsoft.Json;
using Mivorio.Empresarial.TalsaRo.Entidades.Municipio.Florianopolis;
using RestSharp.Deserializers;
using RestSharp.Serialization.Json;
using Mivorio.Empresarial.TalsaRo.Properties;
using System.Net;
using System.Security.Cryptography;

namespace Mivorio.Empresarial.TalsaRo.Classe
{
    public class NfseFlorianopolis
    {
        private const string CLIENT_ID_MIVORIO = "<CLIENT_ID>";
        private const string CLIENT_SECRET_MIVORIO = "<CLIENT_SECRET>";

        public Object GetToken(string usuario, string senha, int ambiente)
        {
            SecurityProtocolType securityProtocol;
            // Sets the process-wide protocol to TLS 1.2 only, which affects every later connection
            // in the process.
            Enum.TryParse("Tls12", out securityProtocol);
            System.Net.ServicePointManager.SecurityProtocol = securityProtocol;
            // The Basic credential is the Base64 of "id:secret" encoded as UTF-8.
            var autenticacao = Convert.ToBase64String(Encoding.UTF8.GetBytes($"{CLIENT_ID_MIVORIO}:{CLIENT_SECRET_MIVORIO}"));
            var client = new RestClient(GetUrl(ambiente) + "/autenticacao/oauth/token");
            var request = new RestRequest(Method.POST);

            request.AddHeader("Content-Type", "application/x-www-form-urlencoded");
            request.AddHeader("Authorization", "Basic " + autenticacao);
            request.AddParameter("grant_type", "password");
            request.AddParameter("username", usuario);
            // Criptografar returns lowercase hex, which is uppercased here; for example, digest
            // bytes 0xAB, 0x01 become "ab01" and then "AB01".
            request.AddParameter("password", Criptografar(senha).ToUpper());
            request.AddParameter("client_id", CLIENT_ID_MIVORIO);
            request.AddParameter("client_secret", CLIENT_SECRET_MIVORIO);

            IRestResponse response = client.Execute(request);

            if (response.StatusCode == HttpStatusCode.OK)
            {
                return new JsonDeserializer().Deserialize<TokenDTo>(response);
            }
            else
            {
                return new JsonDeserializer().Deserialize<InvalidTokenDTo>(response);
            }
        }

        private string GetUrl(int ambiente)
        {
            // Only 1 selects production; any other value, including 0, selects homologation.
            if (ambiente == 1)
            {
                return Settings.Default.UrlNfseFlorianopolisProducao;
            }
            else
            {
                return Settings.Default.UrlNfseFlorianopolisHomologacao;
            }
        }

        private string Criptografar(string texto)
        {
            MD5CryptoServiceProvider md5 = new MD5CryptoServiceProvider();

            // ASCII encoding turns each non-ASCII character into '?' before hashing, so such
            // passwords are hashed as if those characters were question marks.
            md5.ComputeHash(ASCIIEncoding.ASCII.GetBytes(texto));
            byte[] result = md5.Hash;

            StringBuilder strBuilder = new StringBuilder();
            for (int i = 0; i < result.Length; i++)
            {
                strBuilder.Append(result[i].ToString("x2"));
            }

            return strBuilder.ToString();
        }
    }
}
