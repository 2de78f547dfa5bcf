// Stand-in of the product catalogue API that 012_MivorioCatalogoProdutoEan calls (GET Produto?codigoBarra=...
// or GET Produto?description=..., Bearer token required). It answers from the products registered in it:
// by exact barcode, or by every product whose name holds the description (case-insensitive).
using System;
using System.Collections.Generic;
using System.Linq;
using LocalApi;
using Newtonsoft.Json.Linq;

namespace CatalogoEanApi
{
    public class CatalogoEanApiServer : LocalApiServer
    {
        readonly List<JObject> produtos = new List<JObject>();

        /// <summary>Registers a product in the catalogue.</summary>
        public void Cadastrar(string codigoBarra, string nome, string ncm, string cest, string marca, string classificacao, string sessao, string unidade)
        {
            lock (produtos)
                produtos.Add(new JObject
                {
                    ["codigoBarra"] = codigoBarra,
                    ["nomeMaterial"] = nome,
                    ["numeroNcm"] = ncm,
                    ["numeroCest"] = cest,
                    ["brands"] = new JObject { ["nomeMarca"] = marca },
                    ["classifications"] = new JObject { ["nomeClassificacao"] = classificacao, ["sessions"] = new JObject { ["nomeSessao"] = sessao } },
                    ["grammages"] = new JObject { ["measurementUnits"] = unidade }
                });
        }

        protected override LocalResponse Handle(LocalRequest request)
        {
            if (request.Method != "GET" || !request.Path.Trim('/').Equals("Produto", StringComparison.OrdinalIgnoreCase))
                return LocalResponse.Text(404, new JObject { ["message"] = "rota não encontrada" }.ToString());
            var autorizacao = request.Header("Authorization") ?? "";
            if (!autorizacao.StartsWith("Bearer ") || autorizacao.Length <= "Bearer ".Length)
                return LocalResponse.Text(401, new JObject { ["message"] = "token ausente" }.ToString());

            var codigoBarra = request.QueryValue("codigoBarra");
            var descricao = request.QueryValue("description");
            List<JObject> achados;
            lock (produtos)
            {
                if (!string.IsNullOrEmpty(codigoBarra))
                    achados = produtos.Where(p => (string)p["codigoBarra"] == codigoBarra).ToList();
                else if (!string.IsNullOrEmpty(descricao))
                    achados = produtos.Where(p => ((string)p["nomeMaterial"]).IndexOf(descricao, StringComparison.OrdinalIgnoreCase) >= 0).ToList();
                else
                    return LocalResponse.Text(400, new JObject { ["message"] = "informe codigoBarra ou description" }.ToString());
            }
            return LocalResponse.Text(200, new JObject
            {
                ["results"] = new JObject { ["total"] = achados.Count, ["registros"] = new JArray(achados.Select(p => p.DeepClone())) }
            }.ToString());
        }
    }
}
