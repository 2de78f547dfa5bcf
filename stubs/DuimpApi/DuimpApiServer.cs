// Stand-in of the DUIMP API of the Portal Unico Siscomex that 008_MivorioEmpresarialIntegracaoDUIM calls:
// login by certificate (POST portal/api/autenticar; over plain HTTP the certificate itself can't be seen, so
// any caller with Role-Type is let in) or by access key (POST portal/api/autenticar/chave-acesso, Client-Id
// and Client-Secret checked against the keys registered here); then, with the Authorization and X-CSRF-Token
// it issued, DUIMP keys by importer (POST with ni-importador, or GET by importer and period), one DUIMP
// (GET duimp-api/api/ext/duimp/{numero}/1), one item by its link, a catalogue product
// (GET catp/api/ext/produto/{raiz}/{codigo}/{versao}) and foreign operators (GET catp/api/ext/operador-estrangeiro).
// Answers come from the DUIMPs, items, products and operators registered in it: item links, additions (one per
// NCM), the total at the place of shipment and the taxes to pay (base x rate) are computed here.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using LocalApi;
using Newtonsoft.Json.Linq;

namespace DuimpApi
{
    public class DuimpApiServer : LocalApiServer
    {
        class Duimp { public string Numero, NiImportador, InformacaoComplementar; public DateTime DataRegistro; public List<Item> Itens = new List<Item>(); }
        class Item
        {
            public int NumeroItem; public string NiResponsavel, NiOperador, CodigoOperador, Descricao, Unidade;
            public long CodigoProduto, VersaoProduto; public decimal Quantidade, PesoLiquido, Valor, Frete, Seguro;
            public (string Tipo, decimal Aliquota)[] Tributos;
        }
        class Produto { public string Raiz, Ncm, Denominacao; public long Codigo, Versao; }

        readonly object trava = new object();
        readonly Dictionary<string, string> chaves = new Dictionary<string, string>();
        readonly HashSet<(string Autorizacao, string Csrf)> sessoes = new HashSet<(string, string)>();
        readonly Dictionary<string, Duimp> duimps = new Dictionary<string, Duimp>();
        readonly List<Produto> produtos = new List<Produto>();
        readonly List<JObject> operadores = new List<JObject>();

        /// <summary>Registers an access key (Client-Id and Client-Secret) of an importer.</summary>
        public void CadastrarChaveAcesso(string clientId, string clientSecret)
        {
            lock (trava) chaves[clientId] = clientSecret;
        }

        public void CadastrarDuimp(string numero, string niImportador, DateTime dataRegistro, string informacaoComplementar)
        {
            lock (trava) duimps[numero] = new Duimp { Numero = numero, NiImportador = niImportador, DataRegistro = dataRegistro, InformacaoComplementar = informacaoComplementar };
        }

        /// <summary>Adds an item to a registered DUIMP; each tax is given by its type (II, IPI, PIS, COFINS) and rate.</summary>
        public void CadastrarItem(string numeroDuimp, string niResponsavel, long codigoProduto, long versaoProduto, string niOperador, string codigoOperador,
                                  string descricao, string unidade, decimal quantidade, decimal pesoLiquido, decimal valor, decimal frete, decimal seguro,
                                  params (string Tipo, decimal Aliquota)[] tributos)
        {
            lock (trava)
            {
                var duimp = duimps[numeroDuimp];
                duimp.Itens.Add(new Item
                {
                    NumeroItem = duimp.Itens.Count + 1, NiResponsavel = niResponsavel, CodigoProduto = codigoProduto, VersaoProduto = versaoProduto,
                    NiOperador = niOperador, CodigoOperador = codigoOperador, Descricao = descricao, Unidade = unidade, Quantidade = quantidade,
                    PesoLiquido = pesoLiquido, Valor = valor, Frete = frete, Seguro = seguro, Tributos = tributos
                });
            }
        }

        public void CadastrarProduto(string cpfCnpjRaiz, long codigo, long versao, string ncm, string denominacao)
        {
            lock (trava) produtos.Add(new Produto { Raiz = cpfCnpjRaiz, Codigo = codigo, Versao = versao, Ncm = ncm, Denominacao = denominacao });
        }

        public void CadastrarOperadorEstrangeiro(string cpfCnpjRaiz, string codigo, string nome, string logradouro, string nomeCidade, string codigoPais)
        {
            lock (trava)
                operadores.Add(new JObject
                {
                    ["seq"] = operadores.Count + 1, ["cpfCnpjRaiz"] = cpfCnpjRaiz, ["codigo"] = codigo, ["versao"] = "1", ["nome"] = nome,
                    ["situacao"] = "ATIVADO", ["logradouro"] = logradouro, ["nomeCidade"] = nomeCidade, ["codigoPais"] = codigoPais
                });
        }

        static LocalResponse Erro(int status, string codigo, string mensagem) =>
            LocalResponse.Text(status, new JObject { ["code"] = codigo, ["message"] = mensagem }.ToString());

        static string Texto(decimal valor) => valor.ToString(CultureInfo.InvariantCulture);

        protected override LocalResponse Handle(LocalRequest request)
        {
            var caminho = request.Path.Trim('/');
            lock (trava)
            {
                if (request.Method == "POST" && caminho == "portal/api/autenticar")
                    return request.Header("Role-Type") == "IMPEXP" ? Sessao(0) : Erro(401, "PUCX-ER0001", "Perfil não informado.");
                if (request.Method == "POST" && caminho == "portal/api/autenticar/chave-acesso")
                {
                    var clientId = request.Header("Client-Id");
                    if (request.Header("Role-Type") != "IMPEXP" || clientId == null || !chaves.TryGetValue(clientId, out var segredo) || segredo != request.Header("Client-Secret"))
                        return Erro(401, "PUCX-ER0002", "Chave de acesso inválida.");
                    return Sessao(2);
                }

                if (!sessoes.Contains((request.Header("Authorization"), request.Header("X-CSRF-Token"))))
                    return Erro(401, "PUCX-ER0003", "Usuário não autenticado.");

                var partes = caminho.Split('/');
                if (caminho == "duimp-api/api/ext/duimp/chaves-acesso/importadores" && request.Method == "POST")
                {
                    var ni = request.FormValue("ni-importador") ?? request.QueryValue("ni-importador");
                    if (string.IsNullOrWhiteSpace(ni)) return Erro(422, "DUIMP-ER0001", "Informe o ni-importador.");
                    return Chaves(duimps.Values.Where(d => d.NiImportador == ni));
                }
                const string porImportador = "duimp-api/api/ext/duimp/chaves-acesso/importadores/";
                if (caminho.StartsWith(porImportador) && request.Method == "GET")
                {
                    var ni = caminho.Substring(porImportador.Length);
                    if (!DateTime.TryParseExact(request.QueryValue("data-inicio"), "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, out var inicio) ||
                        !DateTime.TryParseExact(request.QueryValue("data-termino"), "yyyy-MM-dd", CultureInfo.InvariantCulture, DateTimeStyles.None, out var termino))
                        return Erro(422, "DUIMP-ER0002", "Informe data-inicio e data-termino no formato aaaa-mm-dd.");
                    return Chaves(duimps.Values.Where(d => d.NiImportador == ni && d.DataRegistro.Date >= inicio && d.DataRegistro.Date <= termino));
                }
                if (caminho.StartsWith("duimp-api/api/ext/duimp/") && request.Method == "GET" && (partes.Length == 6 || partes.Length == 8 && partes[6] == "itens"))
                {
                    if (!duimps.TryGetValue(partes[4], out var duimp) || partes[5] != "1")
                        return Erro(404, "DUIMP-ER0404", $"DUIMP {partes[4]} versão {partes[5]} não encontrada.");
                    if (partes.Length == 6)
                        return LocalResponse.Text(200, DuimpJson(duimp).ToString());
                    var item = duimp.Itens.FirstOrDefault(i => i.NumeroItem.ToString() == partes[7]);
                    return item == null ? Erro(404, "DUIMP-ER0405", $"Item {partes[7]} não encontrado.") : LocalResponse.Text(200, ItemJson(item).ToString());
                }
                if (caminho.StartsWith("catp/api/ext/produto/") && request.Method == "GET" && partes.Length == 7)
                {
                    var produto = produtos.FirstOrDefault(p => p.Raiz == partes[4] && p.Codigo.ToString() == partes[5] && p.Versao.ToString() == partes[6]);
                    if (produto == null) return Erro(404, "CATP-ER0404", "Produto não encontrado.");
                    return LocalResponse.Text(200, new JObject
                    {
                        ["codigo"] = produto.Codigo, ["versao"] = produto.Versao.ToString(), ["cpfCnpjRaiz"] = produto.Raiz,
                        ["ncm"] = produto.Ncm, ["denominacao"] = produto.Denominacao
                    }.ToString());
                }
                if (caminho == "catp/api/ext/operador-estrangeiro" && request.Method == "GET")
                {
                    var raiz = request.QueryValue("cpfCnpjRaiz");
                    var codigo = request.QueryValue("codigo");
                    if (raiz == null && codigo == null) return Erro(422, "CATP-ER0001", "Informe cpfCnpjRaiz ou codigo.");
                    return LocalResponse.Text(200, new JArray(operadores.Where(o => (raiz == null || (string)o["cpfCnpjRaiz"] == raiz) && (codigo == null || (string)o["codigo"] == codigo))
                                                                        .Select(o => o.DeepClone())).ToString());
                }
                return Erro(404, "PUCX-ER0404", "Recurso não encontrado.");
            }
        }

        /// <summary>
        /// Opens a session. The portal sends its tokens as response headers; with the access key two
        /// other headers come first.
        /// </summary>
        LocalResponse Sessao(int cabecalhosAntes)
        {
            var sessao = ("Bearer " + Guid.NewGuid().ToString("N"), Guid.NewGuid().ToString("N"));
            // The token pair is kept for as long as this server runs and is never taken out of the
            // set. It therefore stays valid past the hour that X-Session-Expiration announces,
            // while the portal's own sessions lapse.
            sessoes.Add(sessao);
            var resposta = LocalResponse.Text(200, "");
            if (cabecalhosAntes > 0)
            {
                resposta.Headers.Add("Role-Type", "IMPEXP");
                resposta.Headers.Add("X-Session-Expiration", DateTime.UtcNow.AddHours(1).ToString("o"));
            }
            resposta.Headers.Add("Set-Token", sessao.Item1);
            resposta.Headers.Add("X-CSRF-Token", sessao.Item2);
            return resposta;
        }

        static LocalResponse Chaves(IEnumerable<Duimp> achadas) =>
            LocalResponse.Text(200, new JArray(achadas.Select(d => new JObject { ["numero"] = d.Numero, ["versao"] = "1", ["dataRegistro"] = d.DataRegistro })).ToString());

        JObject DuimpJson(Duimp duimp) => new JObject
        {
            ["identificacao"] = new JObject
            {
                ["numeroDI"] = duimp.Numero, ["dataRegistro"] = duimp.DataRegistro, ["informacaoComplementar"] = duimp.InformacaoComplementar,
                ["importador"] = new JObject { ["ni"] = duimp.NiImportador }
            },
            ["itens"] = new JArray(duimp.Itens.Select(i => new JObject { ["numero"] = i.NumeroItem, ["link"] = $"ext/duimp/{duimp.Numero}/1/itens/{i.NumeroItem}" })),
            ["adicoes"] = new JArray(duimp.Itens.GroupBy(Ncm).Select((g, n) => new JObject { ["numero"] = n + 1, ["ncm"] = g.Key, ["itens"] = new JArray(g.Select(i => i.NumeroItem)) })),
            ["tributos"] = new JObject { ["mercadoria"] = new JObject { ["valorTotalLocalEmbarqueBRL"] = duimp.Itens.Sum(i => i.Valor) } }
        };

        string Ncm(Item item) =>
            produtos.FirstOrDefault(p => p.Raiz == item.NiResponsavel && p.Codigo == item.CodigoProduto && p.Versao == item.VersaoProduto)?.Ncm;

        JObject ItemJson(Item item)
        {
            // Customs value: goods plus freight and insurance, the base of every tax here.
            var baseCalculo = item.Valor + item.Frete + item.Seguro;
            // Here every tax, the IPI included, is its rate times the same base (goods plus
            // freight and insurance), rounded to cents. On a real import, the IPI is charged on
            // the customs value plus the import duty (II).
            return new JObject
            {
                ["identificacao"] = new JObject { ["numeroItem"] = item.NumeroItem },
                ["produto"] = new JObject { ["niResponsavel"] = item.NiResponsavel, ["codigo"] = item.CodigoProduto, ["versao"] = item.VersaoProduto, ["ncm"] = Ncm(item) },
                ["exportador"] = new JObject { ["niOperador"] = item.NiOperador, ["codigo"] = item.CodigoOperador },
                ["mercadoria"] = new JObject
                {
                    ["descricao"] = item.Descricao, ["unidadeComercial"] = item.Unidade,
                    ["quantidadeComercial"] = Texto(item.Quantidade), ["pesoLiquido"] = Texto(item.PesoLiquido)
                },
                ["condicaoVenda"] = new JObject
                {
                    ["valorBRL"] = Texto(item.Valor),
                    ["frete"] = new JObject { ["valorBRL"] = Texto(item.Frete) },
                    ["seguro"] = new JObject { ["valorBRL"] = Texto(item.Seguro) }
                },
                ["tributos"] = new JObject
                {
                    ["tributosCalculados"] = new JArray(item.Tributos.Select(t => new JObject
                    {
                        ["tipo"] = t.Tipo,
                        ["memoriaCalculo"] = new JObject { ["baseCalculoBRL"] = baseCalculo, ["valorAliquota"] = t.Aliquota },
                        ["valoresBRL"] = new JObject { ["aRecolher"] = Math.Round(baseCalculo * t.Aliquota / 100m, 2) }
                    }))
                }
            };
        }
    }
}
