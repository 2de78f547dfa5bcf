/*
 * Typed calls to the NPS form endpoints. Each sends a request through the base class and
 * deserializes the body into a RetornoRequisicao envelope.
 */
using Newtonsoft.Json;
using Mivorio.Empresarial.IntegracaoNps.Entidades;
using RestSharp;
using System.Collections.Generic;

namespace Mivorio.Empresarial.IntegracaoNps.Api
{
    public class ApiRequisicoes : ApiNpsBase
    {
        public ApiRequisicoes(string url) : base(url)
        {
        }

        public RetornoRequisicao<List<FormularioRetorno>> BuscarFormularioDisponiveis(int codigoProduto, string codigoUsuario)
        {
            // Product and user codes go straight into the route path.
            string retorno = ExecutarRequisicao(Method.GET, $"/api/Formulario/disponiveis/{codigoProduto}/{codigoUsuario}");
            // Bodies from error statuses other than 404 and 503 are deserialized too, so callers
            // must check Sucesso and Mensagens.
            return JsonConvert.DeserializeObject<RetornoRequisicao<List<FormularioRetorno>>>(retorno);
        }

        public RetornoRequisicao<string> BuscarUrlFormulario(FormularioEnvio formularioEnvio)
        {
            string retorno = ExecutarRequisicao(Method.POST, "/api/Formulario/urlformulario", formularioEnvio);
            return JsonConvert.DeserializeObject<RetornoRequisicao<string>>(retorno);
        }
    }
}
