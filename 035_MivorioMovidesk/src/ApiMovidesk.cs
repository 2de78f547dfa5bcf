/*
 * Wraps the helpdesk API's person and login endpoints. Each method builds its own RestClient, with
 * the token placed in the query string, and sends one request. On a status other than 200 most
 * methods throw ResponseErroException with the text ResponseErro extracts from the body, but
 * BuscarTodosUsuarios returns null and ExcluirPessoa returns false. AlterarPessoa calls
 * BuscarPessoaPorId, changes the fetched person and sends the whole object back with PATCH. The
 * only shared state is the three values set in the constructor.
 */
using Newtonsoft.Json;
using Mivorio.Movidesk.Entidades;
using Mivorio.Movidesk.Entidades.Enumeradores;
using Mivorio.Movidesk.Exceptions;
using Mivorio.Movidesk.Response;
using RestSharp;
using System.Collections.Generic;
using System.Linq;
using System.Net;

namespace Mivorio.Movidesk
{
    public class ApiMovidesk
    {
        private readonly string _idMivorio;
        /// <summary>
        /// Appended as the token query parameter of every URL, so it travels in the request line.
        /// </summary>
        private readonly string _token;
        private readonly string _url;

        /// <summary>
        /// Stores the ids as given; idMivorio must hold an integer text, because registering a
        /// user parses it with int.Parse. url is the helpdesk API's address.
        /// </summary>
        public ApiMovidesk(string idMivorio, string token, string url = "https://api.movidesk.com/public/v1")
        {
            _idMivorio = idMivorio;
            _token = token;
            _url = url;
        }

        /// <summary>
        /// Registers an active client person whose display name and sole default email are the
        /// given address, related to the organisation in idMivorio, and returns the new person's
        /// id.
        /// </summary>
        public string CadastrarUsuario(string email, string perfilAcesso)
        {
            // No null-handling setting is passed to SerializeObject, so properties left unset
            // here, such as Id or Senha, are still written as null or their default values.
            var pessoa = new Pessoa()
            {
                Ativo = true,
                TipoPerfil = TipoPerfil.Cliente,
                TipoPessoa = TipoPessoa.Pessoa,
                NomeFantasia = email,
                PerfilAcesso = perfilAcesso,
                Emails = new List<Email>()
                {
                    new Email
                    {
                        // Registration marks this email Pessoal, while AlterarPessoa writes
                        // Profissional.
                        Padrao = true,
                        Descricao = email,
                        TipoEmail = TipoEmail.Pessoal
                    }
                },
                Relacionamentos = new List<Relacionamento>()
                {
                    new Relacionamento
                    {
                        // The round trip through int normalises the text, so " 007 " becomes "7",
                        // and non-integer text throws FormatException before any request is sent.
                        Id = int.Parse(_idMivorio).ToString(),
                        HaveContratoSLA = false
                    }
                }

            };

            RestClient restClient = new RestClient($"{_url}/persons?token={_token}");
            RestRequest restRequest = new RestRequest(Method.POST) { RequestFormat = DataFormat.Json };

            // The serialized person is sent as the raw JSON body instead of letting RestSharp
            // serialize it.
            restRequest.AddParameter("application/json", JsonConvert.SerializeObject(pessoa), ParameterType.RequestBody);

            var resultado = restClient.Execute(restRequest);

            if (resultado.StatusCode != HttpStatusCode.OK)
                throw new ResponseErroException(new ResponseErro(resultado.Content).Mensagem);

            // Only the id is read from the success body.
            return JsonConvert.DeserializeObject<ResponsePessoaCadastrada>(resultado.Content).Id;
        }

        public bool AlterarPessoa(string id, string email)
        {
            // An empty email skips the lookup and ends in the same exception as a missing person.
            // BuscarPessoaPorId already throws on non-200, so the null check catches only the
            // empty email or a 200 body that deserializes to null.
            var pessoa = email == string.Empty ? null : BuscarPessoaPorId(id);

            if (pessoa == null)
                throw new ResponseErroException("Nenhuma pessoa cadastrada com o id informado.");

            // The email also becomes the person's user name.
            pessoa.NomeUsuario = email;
            // Replaces the whole email list, so any other addresses on the fetched record are left
            // out of the PATCH body.
            pessoa.Emails = new List<Email>()
                {
                    new Email
                    {
                        Padrao = true,
                        Descricao = email,
                        TipoEmail = TipoEmail.Profissional
                    }
                };

            // The complete fetched object is sent, including read fields such as createdDate, and
            // the id goes in the query string.
            RestClient restClient = new RestClient($"{_url}/persons?token={_token}&id={id}");
            RestRequest restRequest = new RestRequest(Method.PATCH) { RequestFormat = DataFormat.Json };

            restRequest.AddParameter("application/json", JsonConvert.SerializeObject(pessoa), ParameterType.RequestBody);

            var resultado = restClient.Execute(restRequest);

            if (resultado.StatusCode != HttpStatusCode.OK)
                throw new ResponseErroException(new ResponseErro(resultado.Content).Mensagem);

            // Failures throw above, so this method never returns false.
            return true;
        }

        public List<Pessoa> BuscarTodosUsuarios()
        {
            RestClient restClient = new RestClient($"{_url}/persons?token={_token}");
            RestRequest restRequest = new RestRequest(Method.GET) { RequestFormat = DataFormat.Json };

            var resultado = restClient.Execute(restRequest);

            // Unlike the other lookups, a failed status returns null instead of throwing.
            return resultado.StatusCode != HttpStatusCode.OK ? null : JsonConvert.DeserializeObject<List<Pessoa>>(resultado.Content);
        }

        public Pessoa BuscarPessoaPorId(string id)
        {
            RestClient restClient = new RestClient($"{_url}/persons?token={_token}&id={id}");
            RestRequest restRequest = new RestRequest(Method.GET) { RequestFormat = DataFormat.Json };

            var resultado = restClient.Execute(restRequest);

            if (resultado.StatusCode != HttpStatusCode.OK)
                throw new ResponseErroException(new ResponseErro(resultado.Content).Mensagem);

            return JsonConvert.DeserializeObject<Pessoa>(resultado.Content);
        }

        public Pessoa BuscarUsuario(string email)
        {
            RestClient restClient = new RestClient($"{_url}/persons?token={_token}&$filter=Emails/any(e: e/email eq '{email?.Replace("'", "''")}')");
            RestRequest restRequest = new RestRequest(Method.GET) { RequestFormat = DataFormat.Json };

            var resultado = restClient.Execute(restRequest);

            if (resultado.StatusCode != HttpStatusCode.OK)
                throw new ResponseErroException(new ResponseErro(resultado.Content).Mensagem);

            // The filter returns a list; the first match is returned, or null when nothing
            // matched.
            return JsonConvert.DeserializeObject<List<Pessoa>>(resultado.Content).FirstOrDefault();
        }

        public bool ExcluirPessoa(string id)
        {
            RestClient restClient = new RestClient($"{_url}/persons?token={_token}&id={id}");
            RestRequest restRequest = new RestRequest(Method.DELETE) { RequestFormat = DataFormat.Json };

            var resultado = restClient.Execute(restRequest);

            // The response body is not read; any status other than 200 simply gives false.
            return resultado.StatusCode == HttpStatusCode.OK;
        }

        public TokenLoginExterno GerarTokenAcessoExterno(string email)
        {
            // The email goes in the username query parameter and the POST carries no body; the
            // response supplies the token and its expiry.
            RestClient restClient = new RestClient($"{_url}/login/generateToken?token={_token}&username={email}");
            RestRequest restRequest = new RestRequest(Method.POST) { RequestFormat = DataFormat.Json };

            var resultado = restClient.Execute(restRequest);

            if (resultado.StatusCode != HttpStatusCode.OK)
                throw new ResponseErroException(new ResponseErro(resultado.Content).Mensagem);

            return JsonConvert.DeserializeObject<TokenLoginExterno>(resultado.Content);
        }
    }
}
