// Stand-in for the Mercos sales-force REST API (https://app.mercos.com/api/v1|v2/...) that
// 034_MivorioMercosMobile calls: one company's records per resource (categories, products, price lists,
// ICMS-ST settings, images, stock, order types, orders, order statuses, invoicing, customers, ...), kept in
// memory (JSON names are read whatever their case). Requests must carry the ApplicationToken/CompanyToken headers of the company; POST creates a
// record and answers its id in the MeusPedidosID header, PUT changes it, GET lists the records changed
// after alterado_apos (strictly), DELETE removes. Requests beyond the rate limit of the window get 429 with Retry-After.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using LocalApi;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace MercosApi
{
    public class MercosApiServer : LocalApiServer
    {
        private const string FormatoData = "yyyy-MM-dd HH:mm:ss";

        private readonly object _trava = new object();
        private readonly string _aplicacaoToken;
        private readonly string _empresaToken;
        private readonly int _limiteRequisicoes;
        private readonly TimeSpan _janela;
        private readonly Dictionary<string, SortedDictionary<long, JObject>> _recursos = new Dictionary<string, SortedDictionary<long, JObject>>();
        private long _proximoId = 1;
        private DateTime _inicioJanela = DateTime.MinValue;
        private int _requisicoesJanela;

        /// <summary>Rate limit: at most limiteRequisicoes requests per window of janelaSegundos.</summary>
        public MercosApiServer(string aplicacaoToken, string empresaToken, int limiteRequisicoes = int.MaxValue, int janelaSegundos = 1)
        {
            _aplicacaoToken = aplicacaoToken;
            _empresaToken = empresaToken;
            _limiteRequisicoes = limiteRequisicoes;
            _janela = TimeSpan.FromSeconds(janelaSegundos);
        }

        /// <summary>Base address to give the client (before the API version).</summary>
        public string UrlApi => BaseUrl + "api/";

        /// <summary>Requests answered 429 so far.</summary>
        public int Respostas429 { get; private set; }

        /// <summary>The records of a resource (path without version, e.g. "produtos", "pedidos/tipo").</summary>
        public List<JObject> Registros(string recurso)
        {
            lock (_trava)
                return Colecao(recurso).Values.Select(x => (JObject)x.DeepClone()).ToList();
        }

        protected override LocalResponse Handle(LocalRequest request)
        {
            lock (_trava)
            {
                if (request.Header("ApplicationToken") != _aplicacaoToken || request.Header("CompanyToken") != _empresaToken)
                    return LocalResponse.Text(401, "Sem permissao para acessar recurso", "text/plain");

                var limite = Limitar();
                if (limite != null)
                    return limite;

                var partes = request.Path.Trim('/').Split('/').ToList();
                if (partes.Count < 3 || partes[0] != "api")
                    return Erro(404, null, "Recurso não encontrado.");
                partes.RemoveRange(0, 2);
                return Rotear(request, partes);
            }
        }

        private LocalResponse Limitar()
        {
            var agora = DateTime.UtcNow;
            if (agora - _inicioJanela >= _janela)
            {
                _inicioJanela = agora;
                _requisicoesJanela = 0;
            }
            if (_requisicoesJanela >= _limiteRequisicoes)
            {
                Respostas429++;
                var resposta = Erro(429, null, "Limite de requisições excedido.");
                resposta.Headers["Retry-After"] = Math.Max(1, (int)Math.Ceiling((_inicioJanela + _janela - agora).TotalSeconds)).ToString(CultureInfo.InvariantCulture);
                return resposta;
            }
            _requisicoesJanela++;
            return null;
        }

        private LocalResponse Rotear(LocalRequest request, List<string> partes)
        {
            var metodo = request.Method.ToUpperInvariant();
            var caminho = string.Join("/", partes);

            if (metodo == "POST" && caminho == "ajustar_estoque_em_lote")
                return AjustarEstoque(JArray.Parse(request.Body));
            if (metodo == "PUT" && caminho == "ajustar_estoque")
                return AjustarEstoque(new JArray(JObject.Parse(request.Body)));
            if (metodo == "POST" && partes.Count == 3 && partes[0] == "pedidos" && partes[2] == "status")
                return AlterarStatusPedido(Id(partes[1]), JObject.Parse(request.Body));
            if (metodo == "POST" && partes.Count == 3 && partes[0] == "pedidos" && partes[1] == "cancelar")
                return AlterarPedido(Id(partes[2]), new JObject { ["status"] = "0" });
            if (metodo == "POST" && caminho == "faturamento")
                return Faturar(JObject.Parse(request.Body));

            // pedidos/tipo and pedidos/status are resources of their own; a last numeric segment is the id.
            long? id = null;
            if (partes.Count > 1 && long.TryParse(partes.Last(), out var numero))
            {
                id = numero;
                partes.RemoveAt(partes.Count - 1);
            }
            var recurso = string.Join("/", partes);

            switch (metodo)
            {
                case "GET":
                    return id.HasValue ? BuscarPorId(recurso, id.Value) : Listar(recurso, request.QueryValue("alterado_apos"));
                case "POST":
                    return Inserir(recurso, request.Body);
                case "PUT":
                    return id.HasValue ? Alterar(recurso, id.Value, JObject.Parse(request.Body)) : Erro(405, null, "Método não permitido.");
                case "DELETE":
                    return id.HasValue && Colecao(recurso).Remove(id.Value) ? Ok(null) : Erro(404, null, "Registro não encontrado.");
                default:
                    return Erro(405, null, "Método não permitido.");
            }
        }

        private LocalResponse Inserir(string recurso, string corpo)
        {
            var token = JToken.Parse(corpo);
            // A list posts one record per item (e.g. usuarios_clientes); the last id is answered.
            var registros = token is JArray lista ? lista.OfType<JObject>().ToList() : new List<JObject> { (JObject)token };
            long ultimoId = 0;
            foreach (var registro in registros)
            {
                var erro = Validar(recurso, registro, null);
                if (erro != null)
                    return erro;
                ultimoId = _proximoId++;
                registro["id"] = ultimoId;
                registro["ultima_alteracao"] = DateTime.Now.ToString(FormatoData, CultureInfo.InvariantCulture);
                if (registro["excluido"] == null || registro["excluido"].Type == JTokenType.Null)
                    registro["excluido"] = false;
                Colecao(recurso)[ultimoId] = registro;
            }
            var resposta = LocalResponse.Text(201, "");
            resposta.Headers["MeusPedidosID"] = ultimoId.ToString(CultureInfo.InvariantCulture);
            return resposta;
        }

        private LocalResponse Alterar(string recurso, long id, JObject alteracao)
        {
            if (!Colecao(recurso).TryGetValue(id, out var registro))
                return Erro(404, null, "Registro não encontrado.");
            if (recurso == "produtos" && registro.Value<bool?>("excluido") == true)
                return Erro(400, null, "Não é permitido alterar um produto excluído.");
            var erro = Validar(recurso, alteracao, id);
            if (erro != null)
                return erro;
            foreach (var propriedade in alteracao.Properties().Where(p => p.Name != "id"))
                registro[propriedade.Name] = propriedade.Value.DeepClone();
            registro["ultima_alteracao"] = DateTime.Now.ToString(FormatoData, CultureInfo.InvariantCulture);
            return Ok(null);
        }

        /// <summary>Required names, and product codes unique among the products not deleted.</summary>
        private LocalResponse Validar(string recurso, JObject registro, long? id)
        {
            var comNome = new[] { "categorias", "produtos", "tabelas_preco", "condicoes_pagamento", "segmentos", "pedidos/tipo", "pedidos/status" };
            var nome = registro.GetValue("nome", StringComparison.OrdinalIgnoreCase);
            if (comNome.Contains(recurso) && (id == null || nome != null) && string.IsNullOrWhiteSpace(nome?.Value<string>()))
                return Erro(400, "nome", "Este campo é obrigatório.");
            if (recurso == "produtos" && registro["codigo"] != null)
            {
                var codigo = registro.Value<string>("codigo");
                if (Colecao(recurso).Values.Any(x => x.Value<long>("id") != id && x.Value<bool?>("excluido") != true && x.Value<string>("codigo") == codigo))
                    return Erro(400, "codigo", $"Já existe um produto com o código {codigo}.");
            }
            return null;
        }

        private LocalResponse BuscarPorId(string recurso, long id)
        {
            return Colecao(recurso).TryGetValue(id, out var registro) ? Ok(registro) : Erro(404, null, "Registro não encontrado.");
        }

        private LocalResponse Listar(string recurso, string alteradoApos)
        {
            var registros = Colecao(recurso).Values.AsEnumerable();
            if (!string.IsNullOrEmpty(alteradoApos))
            {
                // The clients send the date as their culture writes it (Brazilian: dd/MM/yyyy HH:mm:ss).
                if (!DateTime.TryParse(alteradoApos, CultureInfo.InvariantCulture, DateTimeStyles.None, out var data) &&
                    !DateTime.TryParse(alteradoApos, CultureInfo.GetCultureInfo("pt-BR"), DateTimeStyles.None, out data))
                    return Erro(400, "alterado_apos", "Data inválida.");
                registros = registros.Where(x => DataAlteracao(x) > data);
            }
            return Ok(new JArray(registros.OrderBy(DataAlteracao).ThenBy(x => x.Value<long>("id"))));
        }

        /// <summary>Sets the products' stock; a product the company does not have fails the whole batch.</summary>
        private LocalResponse AjustarEstoque(JArray itens)
        {
            var produtos = Colecao("produtos");
            var erros = itens.OfType<JObject>()
                             .Where(x => !produtos.ContainsKey(x.Value<long>("produto_id")))
                             .Select(x => new JArray("produto_id", $"Não foi encontrado o produto {x.Value<long>("produto_id")}."))
                             .ToList();
            if (erros.Count > 0)
                return LocalResponse.Text(422, new JObject { ["mensagem"] = "Ocorreram erros de validação", ["erros"] = new JArray(erros) }.ToString(Formatting.None));

            foreach (var item in itens.OfType<JObject>())
            {
                var produto = produtos[item.Value<long>("produto_id")];
                produto["saldo_estoque"] = item["novo_saldo"];
                produto["ultima_alteracao"] = DateTime.Now.ToString(FormatoData, CultureInfo.InvariantCulture);
            }
            return Ok(null);
        }

        private LocalResponse AlterarStatusPedido(long id, JObject corpo)
        {
            return AlterarPedido(id, new JObject { ["status_custom_id"] = corpo.GetValue("reservar_estoque", StringComparison.OrdinalIgnoreCase) ?? corpo.GetValue("ReservarEstoque", StringComparison.OrdinalIgnoreCase) });
        }

        private LocalResponse AlterarPedido(long id, JObject alteracao)
        {
            if (!Colecao("pedidos").TryGetValue(id, out var pedido))
                return Erro(404, null, "Pedido não encontrado.");
            foreach (var propriedade in alteracao.Properties())
                pedido[propriedade.Name] = propriedade.Value.DeepClone();
            pedido["ultima_alteracao"] = DateTime.Now.ToString(FormatoData, CultureInfo.InvariantCulture);
            return Ok(null);
        }

        private LocalResponse Faturar(JObject faturamento)
        {
            var id = faturamento.Value<long>("pedido_id");
            if (!Colecao("pedidos").ContainsKey(id))
                return Erro(400, "pedido_id", "Pedido não encontrado.");
            return Inserir("faturamento", faturamento.ToString(Formatting.None));
        }

        private SortedDictionary<long, JObject> Colecao(string recurso)
        {
            if (!_recursos.TryGetValue(recurso, out var colecao))
                _recursos[recurso] = colecao = new SortedDictionary<long, JObject>();
            return colecao;
        }

        private static DateTime DataAlteracao(JObject registro)
        {
            return DateTime.ParseExact(registro.Value<string>("ultima_alteracao"), FormatoData, CultureInfo.InvariantCulture);
        }

        private static long Id(string texto) => long.Parse(texto, CultureInfo.InvariantCulture);

        private static LocalResponse Ok(JToken corpo) => LocalResponse.Text(200, corpo?.ToString(Formatting.None) ?? "");

        private static LocalResponse Erro(int status, string campo, string mensagem)
        {
            var erro = new JObject { ["campo"] = campo, ["mensagem"] = mensagem };
            return LocalResponse.Text(status, new JObject { ["erros"] = new JArray(erro) }.ToString(Formatting.None));
        }
    }
}
