/*
 * Sends authenticated HTTP calls to the service and turns each response into a RetornoDTo. Each
 * verb method builds a request with ConfigurarRequisicao, runs it synchronously on the instance's
 * RestClient, and hands the response to the inherited TratarRetornoApi. A request carries either a
 * JSON body, or a file plus a password form field for certificate uploads.
 */
using IntegradorTerceiroDocFiscal.DTos;
using IntegradorTerceiroDocFiscal.Entidades.DTos.Certificado;
using IntegradorTerceiroDocFiscal.Enums;
using Newtonsoft.Json;
using RestSharp;

namespace IntegradorTerceiroDocFiscal.ApiServices
{
    public class RestService : RestServiceBase
    {
        private readonly RestClient _client;
        private readonly string _apiKey;

        /// <summary>
        /// Base address of the service; a run may point it at another host.
        /// </summary>
        public static string UrlBase { get; set; } = "https://api.plugnotas.com.br/";

        /// <summary>
        /// UrlBase is read only here, when the client is created. Changing it later affects only
        /// instances built afterward.
        /// </summary>
        public RestService(AmbienteEnum ambiente, string apiKey)
        {
            _apiKey = apiKey;
            // Every route passed to the verbs is relative to the base address.
            _client = new RestClient(UrlBase);
        }

        public RetornoDTo Post(string rota, object dados, string tipoConteudo = "application/json", byte[] arquivo = null)
        {
            return TratarRetornoApi(_client.Execute(ConfigurarRequisicao(Method.POST, rota, dados, tipoConteudo, arquivo)));
        }

        public RetornoDTo Patch(string rota, object dados, string tipoConteudo = "application/json", byte[] arquivo = null)
        {
            return TratarRetornoApi(_client.Execute(ConfigurarRequisicao(Method.PATCH, rota, dados, tipoConteudo, arquivo)));
        }

        public RetornoDTo Put(string rota, object dados, string tipoConteudo = "application/json", byte[] arquivo = null)
        {
            return TratarRetornoApi(_client.Execute(ConfigurarRequisicao(Method.PUT, rota, dados, tipoConteudo, arquivo)));
        }

        /// <summary>
        /// Only Get exposes retornarBytes. With it set, the body's raw bytes come back instead of
        /// its text.
        /// </summary>
        public RetornoDTo Get(string rota, object dados = null, string tipoConteudo = "application/json", byte[] arquivo = null, bool retornarBytes = false)
        {
            return TratarRetornoApi(_client.Execute(ConfigurarRequisicao(Method.GET, rota, dados, tipoConteudo, arquivo)), retornarBytes);
        }

        public RetornoDTo Delete(string rota, object dados = null, string tipoConteudo = "application/json", byte[] arquivo = null)
        {
            return TratarRetornoApi(_client.Execute(ConfigurarRequisicao(Method.DELETE, rota, dados, tipoConteudo, arquivo)));
        }

        /// <summary>
        /// Builds the request used by every verb. Get and Delete default dados to null, so they
        /// send no body unless one is given.
        /// </summary>
        private RestRequest ConfigurarRequisicao(Method metodo, string urlMetodo, object dados, string tipoConteudo, byte[] arquivo)
        {
            var request = new RestRequest
            {
                RequestFormat = DataFormat.Json,
                Method = metodo,
                Resource = urlMetodo
            };

            // Each request carries the API key given to the constructor, so the key is fixed for
            // the life of the instance.
            request.AddHeader("x-api-key", _apiKey);
            request.AddHeader("Content-Type", tipoConteudo);

            // The JSON body is added only when no file is sent. RestSharp takes the body
            // parameter's name, here tipoConteudo, as the body's content type.
            if (arquivo == null && dados != null)
                request.AddParameter(tipoConteudo, JsonConvert.SerializeObject(dados), ParameterType.RequestBody);

            if (arquivo != null)
            {
                // The bytes go as a multipart part named arquivo, always with the file name
                // Certificado.PFX.
                request.AddFile("arquivo", arquivo, "Certificado.PFX");
                // Precondition: when a file is given, dados must be a CadastroCertificadoDTo. With
                // any other type the as-cast yields null and reading senha throws.
                request.AddParameter("senha", (dados as CadastroCertificadoDTo).senha);
            }
            return request;
        }
    }
}
