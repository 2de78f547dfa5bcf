using System.Collections.Generic;
using System.Linq;
using Mivorio.Empresarial.Common.Http;
using Mivorio.Empresarial.IntegracaoBigData.Entidades.RetornosPessoa;
using Newtonsoft.Json.Linq;

namespace Mivorio.Empresarial.Negocios.Integracoes.BigData
{
    /// <summary>The answer of a CNPJ/CPF lookup: whether it was found, and the person.</summary>
    public class RetornoPessoaBigData
    {
        public bool Sucesso { get; set; }
        public Pessoa Pessoa { get; set; }
    }

    /// <summary>One value of a generic BigData dataset.</summary>
    public class DadoGenericoBigData
    {
        public string Valor { get; set; }
    }

    /// <summary>The answer of a generic dataset query: its values.</summary>
    public class RetornoDadoGenericoBigData
    {
        public List<DadoGenericoBigData> Dados { get; set; } = new List<DadoGenericoBigData>();
    }

    /// <summary>
    /// The BigData API, at the "UrlApiBigData" entry of the program's appSettings: the registry data of a CNPJ/CPF
    /// (pessoas/{documento}) and a generic dataset by name (dados/{nome}).
    /// </summary>
    public class BigDataServico
    {
        private const string ChaveUrl = "UrlApiBigData";

        public RetornoPessoaBigData BuscarPessoaRequisicao(string documento)
        {
            var numero = new string((documento ?? "").Where(char.IsDigit).ToArray());
            var retorno = ClienteApiJson.Get(ChaveUrl, $"pessoas/{numero}");
            var pessoa = retorno?.Type == JTokenType.Object ? retorno.ToObject<Pessoa>() : null;
            return new RetornoPessoaBigData { Sucesso = pessoa != null && !string.IsNullOrWhiteSpace(pessoa.Nome), Pessoa = pessoa };
        }

        public RetornoDadoGenericoBigData BuscarDadoGenerico(string nomeDado)
        {
            var retorno = ClienteApiJson.Get(ChaveUrl, $"dados/{nomeDado}");
            var valores = retorno?.Type == JTokenType.Array ? retorno.Select(v => v.Type == JTokenType.Object ? (string)v["valor"] : (string)v) : Enumerable.Empty<string>();
            return new RetornoDadoGenericoBigData { Dados = valores.Select(v => new DadoGenericoBigData { Valor = v }).ToList() };
        }
    }
}
