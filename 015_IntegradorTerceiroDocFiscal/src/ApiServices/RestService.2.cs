/*
 * Sends HTTP requests to a fixed base address with RestSharp and hands each raw response to the
 * inherited TratarRetornoApi, which turns it into a RetornoDTo. Every public verb method builds
 * its request through ConfigurarRequisicao, so all calls share the same header and body rules. The
 * API key given to the constructor is stored once and sent with every request. A request carries
 * either a JSON body or, when a byte array is supplied, a file upload plus a password field.
 */
using IntegradorTerceiroDocFiscal.DTos;
using IntegradorTerceiroDocFiscal.Entidades.DTos;
using IntegradorTerceiroDocFiscal.Entidades.Enums;
using IntegradorTerceiroDocFiscal.Enums;
using Newtonsoft.Json;
using RestSharp;
using System;

namespace IntegradorTerceiroDocFiscal.ApiServices
{
    public class RestService : RestServiceBase
    {
        private readonly RestClient _client;
        /// <summary>
        /// Sent as the x-api-key header on every request built by ConfigurarRequisicao.
        /// </summary>
        private readonly string _apiKey;
        public RestService(AmbienteEnum ambiente, string apiKey)
        {
            this._apiKey = apiKey;
            _client = new RestClient("https://api.plugnotas.com.br/");
        }

        public RetornoDTo Post(string rota, object obj, string tipoConteudo = "application/json", byte[] arquivo = null)
        {
            return TratarRetornoApi(
                    _client.Execute(ConfigurarRequisicao(Method.POST, rota, obj, tipoConteudo, arquivo))
                );
        }
        public RetornoDTo Patch(string rota, object obj, string tipoConteudo = "application/json", byte[] arquivo = null)
        {
            return TratarRetornoApi(
                    _client.Execute(ConfigurarRequisicao(Method.PATCH, rota, obj, tipoConteudo, arquivo))
                );
        }
        public RetornoDTo Put(string rota, object obj, string tipoConteudo = "application/json", byte[] arquivo = null)
        {
            return TratarRetornoApi(
                _client.Execute(ConfigurarRequisicao(Method.PUT, rota, obj, tipoConteudo, arquivo))
                );
        }
        /// <summary>
        /// Only this verb forwards retornarBytes, so only a 200 GET can return RawBytes in Dados;
        /// the other verbs always return the body as text.
        /// </summary>
        public RetornoDTo Get(string rota, object obj, string tipoConteudo = "application/json", byte[] arquivo = null, bool retornarBytes = false)
        {
            return TratarRetornoApi(
                    _client.Execute(ConfigurarRequisicao(Method.GET, rota, obj, tipoConteudo, arquivo)),
                    retornarBytes
                );
        }
        public RetornoDTo Delete(string rota, object obj, string tipoConteudo = "application/json", byte[] arquivo = null)
        {
            return TratarRetornoApi(
                    _client.Execute(ConfigurarRequisicao(Method.DELETE, rota, obj, tipoConteudo, arquivo))
                );
        }

        /// <summary>
        /// Builds a request for one call; the body or file comes from the arguments, and the key
        /// from the instance.
        /// </summary>
        private RestRequest ConfigurarRequisicao(Method metodo, string urlMetodo,
            object dados, string tipoConteudo, byte[] arquivo)
        {
            RestRequest rest = new RestRequest()
            {
                RequestFormat = DataFormat.Json,
                Method = metodo,

                Resource = urlMetodo,
            };
            rest.AddHeader("x-api-key", _apiKey);
            rest.AddHeader("Content-Type", tipoConteudo);
            // With no file, the object is serialized with Newtonsoft and sent as the raw body
            // under the given content type; a null dados with no file sends no body at all.
            if (arquivo == null && dados != null)
            {
                rest.AddParameter(tipoConteudo,
                            JsonConvert.SerializeObject(dados), ParameterType.RequestBody);
            }
            // With a file, dados must be a CadastroCertificadoDTo, because its senha is sent
            // alongside the upload; any other type makes the as cast yield null and reading senha
            // throws before the request is sent.
            if (arquivo != null)
            {
                rest.AddFile("arquivo", arquivo, "Certificado.PFX");
                rest.AddParameter("senha", (dados as Entidades.DTos.Certificado.CadastroCertificadoDTo).senha);
            }
            return rest;
        }
    }
}
