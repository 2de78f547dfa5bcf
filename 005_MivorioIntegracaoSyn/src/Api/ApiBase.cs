/*
 * Sends JSON requests to a REST service through RestSharp and turns every non-OK response into an
 * exception, and also writes a local text copy of a submitted payload. Subclasses call the
 * protected ExecutarRequisicao, which builds a request in ConfigurarRequisicao and then runs and
 * checks it in the private overload. GravarArquivo sets the shared _caminhoArquivo, deletes any
 * file already at that path, unescapes the text and writes it through LeitorArquivo. Any failure
 * while saving the copy is caught and dropped, so it never reaches the caller.
 */
using Mivorio.Empresarial.Utilitarios.Recursos;
using Mivorio.IntegracaoSyn.Excecoes;
using Newtonsoft.Json;
using RestSharp;
using System.Net;
using System;

namespace Mivorio.IntegracaoSyn.Api
{
    public class ApiBase
    {
        /// <summary>
        /// All file access goes through this property, so assigning another ILeitorArquivo changes
        /// where and how copies are checked, deleted and written.
        /// </summary>
        public ILeitorArquivo LeitorArquivo { get; set; } = new LeitorArquivoTexto();
        private readonly RestClient _api;
        /// <summary>
        /// Folder used for the local copies of submissions; a run may point it elsewhere.
        /// </summary>
        public static string LocalArquivo { get; set; } = @"C:\nMivorioEmp\Syn";
        /// <summary>
        /// Copied from the static LocalArquivo when the instance is created, so changing
        /// LocalArquivo later affects only instances built afterwards.
        /// </summary>
        private readonly string _localArquivo = LocalArquivo;
        /// <summary>
        /// Instance state shared by the file helpers: GravarArquivo sets it first, then
        /// VerificarExistenciaArquivo and GerarNovoArquivo read it.
        /// </summary>
        private string _caminhoArquivo = "";
        public ApiBase(string urlBase)
        {
            _api = new RestClient(urlBase);
        }

        private string ExecutarRequisicao(RestRequest requisicao)
        {           
            var retorno = _api.Execute(requisicao);

            // A status of 0 means no HTTP response came back at all, so this is reported as the
            // service being unreachable rather than as a request error.
            if (retorno.StatusCode == 0)
            {
                throw new ApiIndisponivelExcecao("Não foi possível realizar a conexão com a Api.");
            }

            if (retorno.StatusCode == HttpStatusCode.InternalServerError)
            {
                throw new ApiIndisponivelExcecao($"Erro interno do servidor: {retorno.Server}");
            }

            if (retorno.StatusCode == HttpStatusCode.Unauthorized)
            {
                throw new ApiRequisicaoExcecao("Falha na autorização com a Api.");
            }

            // The specific codes are checked first. Any other status that is not 200, such as 404
            // or even 201, raises ApiRequisicaoExcecao with the response body as its message.
            if (retorno.StatusCode != HttpStatusCode.OK)
            {
                throw new ApiRequisicaoExcecao(retorno.Content);
            }

            return retorno.Content;
        }

        private RestRequest ConfigurarRequisicao(
            Method metodo, string urlMetodo, object dados, string token)
        {          
            var requisicao = new RestRequest
            {
                RequestFormat = DataFormat.Json,
                Method = metodo,
                Resource = urlMetodo
            };

            // The default empty token means no Authorization header is sent, which is how the
            // token request itself is made.
            if (token != "")
            {
                requisicao.AddHeader("Authorization", $"Bearer {token}");
            }

            if (dados != null)
            {
                // Serialized with Newtonsoft as the raw JSON body. With null data, the request
                // goes out with no body.
                requisicao.AddParameter("application/json", JsonConvert.SerializeObject(dados), ParameterType.RequestBody);
            }

            return requisicao;
        }

        private void GerarNovoArquivo(string retorno)
        {
            // The text must be at least as long as Environment.NewLine, or Remove throws;
            // GravarArquivo catches that. The writer is disposed when the using block ends.
            using (var gravador = LeitorArquivo.CriarArquivo(_caminhoArquivo))
            {
                // Drops the final line break before writing, since GravarLinha adds one.
                gravador.GravarLinha(retorno.Remove(retorno.Length - Environment.NewLine.Length));
            }
        }

        protected void GravarArquivo(string retorno, string nomeArquivo)
        {
            // Building the path, deleting and writing all sit inside this try, so an exception
            // from any of them is discarded.
            try
            {
                // The backslash separator is hard-coded. For example, a name "abc" gives the
                // configured folder, then "\abc.txt".
                _caminhoArquivo = _localArquivo + "\\" + nomeArquivo + ".txt";

                // Any file already at the path is removed, so the new copy replaces it instead of
                // adding to it.
                VerificarExistenciaArquivo();

                // Turns escaped line breaks (\r\n, or \n where that is the platform's) into real
                // ones, removes backslashes and strips the opening quote of the serialized JSON
                // string.
                var linhaArquivo = retorno
                    .Replace(@"\r\n", Environment.NewLine)
                    .Replace(@"\n", Environment.NewLine)
                    .Replace(@"\", "")
                    .Remove(0, 1);

                // Drops the closing quote. For example, the JSON string "a\r\n" becomes a, CRLF,
                // then the quote, and finally a followed by CRLF; GerarNovoArquivo then removes
                // that line break on Windows.
                GerarNovoArquivo(linhaArquivo.Remove(linhaArquivo.Length - 1));
            }
            catch (Exception)
            {
            }
        }

        private void VerificarExistenciaArquivo()
        {
            if (LeitorArquivo.VerificarExistencia(_caminhoArquivo))
            {
                LeitorArquivo.Excluir(_caminhoArquivo);
            }
        }

        /// <summary>
        /// The only request entry point for subclasses. Data and token are optional, so a call with
        /// neither sends a bare request.
        /// </summary>
        protected string ExecutarRequisicao(
            Method metodo, string urlMetodo, object dados = null, string token = "")
        {
            return ExecutarRequisicao(ConfigurarRequisicao(metodo, urlMetodo, dados, token));
        }
    }
}
