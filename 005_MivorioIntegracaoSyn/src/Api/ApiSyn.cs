/*
 * Client for two endpoints of the service: token generation and data insertion. Both POST through
 * ApiBase and deserialize the JSON reply into an entity type. Inserir first reads its input by
 * reflection and saves a local copy, then sends the request.
 */
using Newtonsoft.Json;
using RestSharp;
using System;

namespace Mivorio.IntegracaoSyn.Api
{
    public class ApiSyn : ApiBase, IApiSyn
    {
        /// <summary>
        /// Base address of the service; a run may point it at another host.
        /// </summary>
        public static string UrlBase { get; set; } = "https://syn.example/api/v2";

        /// <summary>
        /// UrlBase is read at construction, so changing it later affects only new instances.
        /// </summary>
        public ApiSyn() : base(UrlBase)
        {
        }

        public Entidades.RetornoGeracaoToken RetornarTokenEscritorio(object dados)
        {
            var retorno = ExecutarRequisicao(Method.POST, "/erp/gerartoken", dados);

            return JsonConvert.DeserializeObject<Entidades.RetornoGeracaoToken>(retorno);
        }

        public Entidades.RetornoInsercaoDadosSyn Inserir(object dados, string token)
        {
            // The input object must expose DataDocumentos and Dados properties. If either is
            // missing, GetProperty returns null and the call throws before anything is sent.
            var dataDocumentos = Convert.ToDateTime(dados.GetType().GetProperty("DataDocumentos").GetValue(dados, null));
            var random = new Random();
            // The Dados value becomes a string with its backslashes removed, then is serialized as
            // a quoted JSON string, which GravarArquivo unescapes again.
            var dadosSerializados = JsonConvert.SerializeObject(dados.GetType().GetProperty("Dados").GetValue(dados, null).ToString().Replace(@"\", ""));

            // There is no zero padding: day 5, month 3, year Y and random 42 give
            // IntegracaoSyn_5-3-Y_42. With only 1000 suffixes, a name can repeat and the earlier
            // copy is replaced.
            GravarArquivo(dadosSerializados, $"IntegracaoSyn_{dataDocumentos.Day}-{dataDocumentos.Month}-{dataDocumentos.Year}_{random.Next(0, 1000)}");

            var retorno = ExecutarRequisicao(Method.POST, "/dados/inserir", dados, token);

            return JsonConvert.DeserializeObject<Entidades.RetornoInsercaoDadosSyn>(retorno);
        }
    }
}
