// Stand-in for the government (SERPRO) gateway of the duty-free sales API that 023
// (Mivorio.Empresarial.IntegracaoTalroLix.ApiSerPro) calls on gateway.apiserpro.serpro.gov.br /
// apigateway.serpro.gov.br: the OAuth client-credentials token (POST /token/) and the API that takes
// a Base64 CMS message holding {"servico", "dados"} (POST /talrolix-hom/api for homologation,
// /api-talrolix/api for production, each with its own records). Called services only: dollar rate,
// traveller quota, sale (with its DARF tax slip when the sale goes beyond the quota), delivery,
// cancellation, partial and full return. Errors come back as {"erros":[{"codigo","mensagem"}]}.
// The travellers' registry (CPF, birth date, name) and the dollar rates are the gateway's own data,
// given to the stand-in by its user; everything else is computed from the requests.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text;
using LocalApi;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using Org.BouncyCastle.Cms;

namespace SerproTalroLixApi
{
    public class SerproTalroLixApiServer : LocalApiServer
    {
        /// <summary>Quota of a traveller: value in US$ and quantity per controlled product type.</summary>
        public const decimal CotaValor = 1000m;
        public static readonly IReadOnlyDictionary<int, decimal> CotaProdutos = new Dictionary<int, decimal>
        {
            { 1, 24m },   // bebida alcoólica (litros)
            { 5, 20m },   // cigarro (maços)
            { 6, 25m },   // charuto ou cigarrilha (unidades)
            { 7, 250m }   // fumo (gramas)
        };

        /// <summary>Tax on the value beyond the quota, paid by the DARF, and the DARF's revenue code.</summary>
        public const decimal AliquotaExcedente = 0.5m;
        public const int CodigoReceitaDarf = 5068;

        private class Viajante { public string Nome; public string DataNascimento; }

        private class Venda
        {
            public string Id;
            public string Viajante;
            public DateTime Data;
            public decimal Valor;
            public Dictionary<int, decimal> Produtos = new Dictionary<int, decimal>();
            public DateTime? Entrega, Cancelamento, DevolucaoTotal;
        }

        private class Ambiente
        {
            public readonly Dictionary<string, Venda> Vendas = new Dictionary<string, Venda>();
        }

        private readonly object _trava = new object();
        private readonly string _consumerKey, _consumerSecret;
        private readonly HashSet<string> _tokens = new HashSet<string>();
        private readonly Dictionary<string, Viajante> _viajantes = new Dictionary<string, Viajante>();
        private readonly Dictionary<string, decimal> _cotacoes = new Dictionary<string, decimal>();
        private readonly Dictionary<string, Ambiente> _ambientes = new Dictionary<string, Ambiente>
        {
            { "/talrolix-hom/api", new Ambiente() },
            { "/api-talrolix/api", new Ambiente() }
        };
        private int _sequencia;

        /// <summary>The gateway answers the shop holding these credentials.</summary>
        public SerproTalroLixApiServer(string consumerKey, string consumerSecret)
        {
            _consumerKey = consumerKey;
            _consumerSecret = consumerSecret;
        }

        /// <summary>A traveller of the registry: key is the CPF (digits) or "pais/tipo/numero" of a document.</summary>
        public void RegistrarViajante(string chave, string nome, DateTime dataNascimento)
        {
            lock (_trava)
                _viajantes[chave] = new Viajante { Nome = nome, DataNascimento = dataNascimento.ToString("yyyy-MM-dd") };
        }

        public void RegistrarCotacaoDolar(DateTime data, decimal valor)
        {
            lock (_trava)
                _cotacoes[data.ToString("yyyy-MM-dd")] = valor;
        }

        protected override LocalResponse Handle(LocalRequest request)
        {
            lock (_trava)
            {
                if (request.Method != "POST")
                    return LocalResponse.Text(405, "");
                if (request.Path == "/token/")
                    return Token(request);
                if (_ambientes.TryGetValue(request.Path, out var ambiente))
                    return Api(request, ambiente);
                return LocalResponse.Text(404, "");
            }
        }

        private LocalResponse Token(LocalRequest request)
        {
            var autorizacao = request.Header("Authorization") ?? "";
            var credenciais = autorizacao.Contains(" ") ? autorizacao.Substring(autorizacao.IndexOf(' ') + 1) : "";
            string texto;
            try { texto = Encoding.UTF8.GetString(Convert.FromBase64String(credenciais)); }
            catch (FormatException) { texto = ""; }

            if (request.FormValue("grant_type") != "client_credentials")
                return ErroToken("unsupported_grant_type", "grant_type deve ser client_credentials");
            if (texto != _consumerKey + ":" + _consumerSecret)
                return ErroToken("invalid_client", "Consumer key ou consumer secret inválidos");

            var token = Guid.NewGuid().ToString("N");
            _tokens.Add(token);
            // Tokens are never taken out of this set, so each one issued stays accepted for as
            // long as this server runs, even though the reply gives it a lifetime of 3600 seconds;
            // under OAuth 2.0 a bearer token is refused once that lifetime has passed.
            return Json(200, new JObject { ["access_token"] = token, ["expires_in"] = 3600, ["token_type"] = "Bearer" });
        }

        private LocalResponse Api(LocalRequest request, Ambiente ambiente)
        {
            var autorizacao = request.Header("Authorization") ?? "";
            if (!autorizacao.StartsWith("Bearer ") || !_tokens.Contains(autorizacao.Substring(7)))
                return Erro(401, 900, "Token de acesso inválido ou expirado");

            JObject mensagem;
            try
            {
                var cms = new CmsSignedData(Convert.FromBase64String(request.Body.Trim()));
                if (cms.GetCertificates("Collection").GetMatches(null).Count == 0)
                    return Erro(400, 901, "Mensagem sem o certificado digital do estabelecimento");
                mensagem = JObject.Parse(Encoding.UTF8.GetString((byte[])cms.SignedContent.GetContent()));
            }
            catch (Exception ex) when (ex is FormatException || ex is CmsException || ex is JsonException || ex is ArgumentException || ex is InvalidCastException)
            {
                return Erro(400, 902, "Mensagem assinada inválida");
            }

            var servico = (string)mensagem["servico"] ?? "";
            var caminho = servico.Split('?')[0];
            var consulta = servico.Contains("?") ? servico.Substring(servico.IndexOf('?') + 1) : "";
            var dados = mensagem["dados"] as JObject;

            switch (caminho)
            {
                case "/cotacaoDolar": return CotacaoDolar(LocalRequest.Parametro(consulta, "dataCotacao"));
                case "/viajante/cota": return Cota(ambiente, dados);
                case "/venda": return Vender(ambiente, dados);
                case "/venda/entrega": return Entregar(ambiente, LocalRequest.Parametro(consulta, "idVenda"));
                case "/venda/cancelamento": return Cancelar(ambiente, LocalRequest.Parametro(consulta, "idVenda"));
                case "/venda/devolucaoParcial": return DevolverParcial(ambiente, dados);
                case "/venda/devolucaoTotal": return DevolverTotal(ambiente, LocalRequest.Parametro(consulta, "idVenda"));
                default: return Erro(404, 903, "Serviço não encontrado: " + caminho);
            }
        }

        private LocalResponse CotacaoDolar(string data)
        {
            if (data == null || !_cotacoes.TryGetValue(data, out var valor))
                return Erro(404, 910, "Cotação do dólar não disponível para a data " + data);
            return Json(200, new JObject { ["data"] = data, ["valorOficial"] = valor });
        }

        /// <summary>
        /// The traveller's key, after checking the identification against the registry; null and the
        /// error when it fails.
        /// </summary>
        private string IdentificarViajante(JToken cpf, JToken documento, JToken dataNascimento, out LocalResponse erro)
        {
            erro = null;
            string chave;
            if (cpf != null && cpf.Type != JTokenType.Null)
            {
                chave = (string)cpf;
                if (!CpfValido(chave))
                {
                    erro = Erro(400, 920, "CPF inválido");
                    return null;
                }
                if (!_viajantes.ContainsKey(chave))
                {
                    erro = Erro(404, 921, "CPF não encontrado na base da Receita Federal");
                    return null;
                }
            }
            else if (documento is JObject doc && !string.IsNullOrWhiteSpace((string)doc["numero"]) && (int?)doc["codigoTipo"] > 0 && (int?)doc["codigoPaisOrigem"] > 0)
            {
                chave = $"{(int)doc["codigoPaisOrigem"]}/{(int)doc["codigoTipo"]}/{(string)doc["numero"]}";
                dataNascimento = dataNascimento ?? doc["dataNascimento"];
                if (!_viajantes.ContainsKey(chave))
                    _viajantes[chave] = new Viajante { Nome = (string)doc["nomeNoDocumento"], DataNascimento = (string)doc["dataNascimento"] };
            }
            else
            {
                erro = Erro(400, 922, "Documento inválido: informe tipo, país de origem e número do documento");
                return null;
            }

            if (dataNascimento != null && dataNascimento.Type != JTokenType.Null && (string)dataNascimento != _viajantes[chave].DataNascimento)
            {
                erro = Erro(422, 923, "Data de nascimento diferente do Documento informado");
                return null;
            }
            return chave;
        }

        private IEnumerable<Venda> VendasAtivas(Ambiente ambiente, string viajante) =>
            ambiente.Vendas.Values.Where(v => v.Viajante == viajante && v.Cancelamento == null && v.DevolucaoTotal == null);

        private decimal SaldoValor(Ambiente ambiente, string viajante) =>
            Math.Max(0, CotaValor - VendasAtivas(ambiente, viajante).Sum(v => v.Valor));

        private decimal SaldoProduto(Ambiente ambiente, string viajante, int produto) =>
            CotaProdutos[produto] - VendasAtivas(ambiente, viajante).Sum(v => v.Produtos.TryGetValue(produto, out var q) ? q : 0);

        private LocalResponse Cota(Ambiente ambiente, JObject dados)
        {
            var chave = IdentificarViajante(dados?["cpf"], dados?["documento"], dados?["dataNascimento"], out var erro);
            if (chave == null)
                return erro;

            var ultima = VendasAtivas(ambiente, chave).OrderByDescending(v => v.Data).FirstOrDefault();
            return Json(200, new JObject
            {
                ["dataUltimaVenda"] = ultima == null ? null : (JToken)ultima.Data.ToString("s"),
                ["nomeViajante"] = _viajantes[chave].Nome,
                ["valorSaldoCota"] = SaldoValor(ambiente, chave),
                ["saldoCotaProduto"] = new JArray(CotaProdutos.Keys.Select(p => new JObject { ["codigoProduto"] = p, ["quantidade"] = SaldoProduto(ambiente, chave, p) }))
            });
        }

        private static Dictionary<int, decimal> LerProdutos(JToken produtos) =>
            (produtos as JArray ?? new JArray()).GroupBy(p => (int)p["codigoProduto"]).ToDictionary(g => g.Key, g => g.Sum(p => (decimal)p["quantidade"]));

        private LocalResponse Vender(Ambiente ambiente, JObject dados)
        {
            var viajante = dados?["viajanteParametro"];
            var chave = IdentificarViajante(viajante?["cpf"], viajante?["documento"], null, out var erro);
            if (chave == null)
                return erro;

            var produtos = LerProdutos(dados["produtosControleQuantitativo"]);
            foreach (var produto in produtos)
            {
                if (!CotaProdutos.ContainsKey(produto.Key))
                    return Erro(400, 930, "Código de produto inválido: " + produto.Key);
                var saldo = SaldoProduto(ambiente, chave, produto.Key);
                if (produto.Value > saldo)
                    return Erro(422, 931, $"Cota excedida para o produto {produto.Key}: <saldoProduto>{saldo.ToString(CultureInfo.InvariantCulture)}</saldoProduto>");
            }

            var cotacao = (decimal?)dados["valorCotacaoLoja"] ?? 0;
            if (cotacao <= 0)
                return Erro(400, 932, "Valor da cotação da loja inválido");

            var valor = ((decimal?)dados["valorTotalItensNacionais"] ?? 0) + ((decimal?)dados["valorTotalItensImportados"] ?? 0);
            var excedente = valor - SaldoValor(ambiente, chave);
            var venda = new Venda { Id = $"TLX{++_sequencia:D8}", Viajante = chave, Data = DateTime.Now, Valor = valor, Produtos = produtos };
            ambiente.Vendas[venda.Id] = venda;

            JToken darf = null;
            if (excedente > 0)
            {
                var valorDarf = Math.Round(excedente * cotacao * AliquotaExcedente, 2);
                var numero = $"07{venda.Data:yyMMdd}{_sequencia:D9}";
                var vencimento = venda.Data.Date.AddDays(1);
                darf = new JObject
                {
                    ["codigoReceita"] = CodigoReceitaDarf,
                    ["dataVencimento"] = vencimento.ToString("s"),
                    ["numero"] = numero,
                    ["valor"] = valorDarf,
                    ["pdf"] = Convert.ToBase64String(GerarPdfDarf(numero, vencimento, valorDarf, venda.Id))
                };
            }

            return Json(200, new JObject { ["idVenda"] = venda.Id, ["dataHoraVenda"] = venda.Data.ToString("s"), ["darf"] = darf });
        }

        private LocalResponse BuscarVenda(Ambiente ambiente, string id, out Venda venda)
        {
            if (id == null || !ambiente.Vendas.TryGetValue(id, out venda))
            {
                venda = null;
                return Erro(404, 940, "Venda não encontrada: " + id);
            }
            if (venda.Cancelamento != null)
                return Erro(422, 941, "Venda cancelada");
            if (venda.DevolucaoTotal != null)
                return Erro(422, 942, "Venda devolvida integralmente");
            return null;
        }

        private LocalResponse Entregar(Ambiente ambiente, string id)
        {
            var erro = BuscarVenda(ambiente, id, out var venda);
            if (erro != null)
                return erro;
            venda.Entrega = venda.Entrega ?? DateTime.Now;
            return Json(200, new JObject { ["dataHoraEntrega"] = venda.Entrega.Value.ToString("s") });
        }

        private LocalResponse Cancelar(Ambiente ambiente, string id)
        {
            var erro = BuscarVenda(ambiente, id, out var venda);
            if (erro != null)
                return erro;
            if (venda.Entrega != null)
                return Erro(422, 943, "Venda já entregue ao viajante não pode ser cancelada");
            venda.Cancelamento = DateTime.Now;
            return Json(200, new JObject { ["dataHoraCancelamento"] = venda.Cancelamento.Value.ToString("s") });
        }

        private LocalResponse DevolverParcial(Ambiente ambiente, JObject dados)
        {
            var erro = BuscarVenda(ambiente, (string)dados?["venda"]?["id"], out var venda);
            if (erro != null)
                return erro;

            var devolvidos = LerProdutos(dados["produtosControleQuantitativo"]);
            foreach (var produto in devolvidos)
                if (!venda.Produtos.TryGetValue(produto.Key, out var vendida) || produto.Value > vendida)
                    return Erro(422, 950, $"Quantidade devolvida do produto {produto.Key} maior que a vendida");

            var valor = ((decimal?)dados["valorTotalItensNacionais"] ?? 0) + ((decimal?)dados["valorTotalItensImportados"] ?? 0);
            if (valor > venda.Valor)
                return Erro(422, 951, "Valor devolvido maior que o valor da venda");

            foreach (var produto in devolvidos)
                venda.Produtos[produto.Key] -= produto.Value;
            venda.Valor -= valor;
            return Json(200, new JObject { ["dataHoraDevolucaoParcial"] = DateTime.Now.ToString("s") });
        }

        private LocalResponse DevolverTotal(Ambiente ambiente, string id)
        {
            var erro = BuscarVenda(ambiente, id, out var venda);
            if (erro != null)
                return erro;
            venda.DevolucaoTotal = DateTime.Now;
            return Json(200, new JObject { ["dataHoraDevolucaoTotal"] = venda.DevolucaoTotal.Value.ToString("s") });
        }

        private static bool CpfValido(string cpf)
        {
            if (cpf == null || cpf.Length != 11 || !cpf.All(char.IsDigit) || cpf.Distinct().Count() == 1)
                return false;
            for (int tamanho = 9; tamanho <= 10; tamanho++)
            {
                int soma = 0;
                for (int i = 0; i < tamanho; i++)
                    soma += (cpf[i] - '0') * (tamanho + 1 - i);
                int digito = soma * 10 % 11 % 10;
                if (cpf[tamanho] - '0' != digito)
                    return false;
            }
            return true;
        }

        /// <summary>A one-page PDF holding the slip's data.</summary>
        private static byte[] GerarPdfDarf(string numero, DateTime vencimento, decimal valor, string idVenda)
        {
            var texto = $"BT /F1 12 Tf 50 780 Td (DARF {numero}) Tj 0 -20 Td (Receita {CodigoReceitaDarf}) Tj 0 -20 Td (Vencimento {vencimento:dd/MM/yyyy}) Tj 0 -20 Td (Valor {valor.ToString("0.00", CultureInfo.InvariantCulture)}) Tj 0 -20 Td (Venda {idVenda}) Tj ET";
            var objetos = new[]
            {
                "<< /Type /Catalog /Pages 2 0 R >>",
                "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
                "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Contents 4 0 R /Resources << /Font << /F1 5 0 R >> >> >>",
                $"<< /Length {texto.Length} >>\nstream\n{texto}\nendstream",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica >>"
            };
            var pdf = new StringBuilder("%PDF-1.4\n");
            var posicoes = new List<int>();
            for (int i = 0; i < objetos.Length; i++)
            {
                posicoes.Add(pdf.Length);
                pdf.Append($"{i + 1} 0 obj\n{objetos[i]}\nendobj\n");
            }
            var xref = pdf.Length;
            pdf.Append($"xref\n0 {objetos.Length + 1}\n0000000000 65535 f \n");
            foreach (var posicao in posicoes)
                pdf.Append($"{posicao:D10} 00000 n \n");
            pdf.Append($"trailer\n<< /Size {objetos.Length + 1} /Root 1 0 R >>\nstartxref\n{xref}\n%%EOF\n");
            return Encoding.ASCII.GetBytes(pdf.ToString());
        }

        private static LocalResponse Erro(int status, int codigo, string mensagem) =>
            Json(status, new JObject { ["erros"] = new JArray(new JObject { ["codigo"] = codigo, ["mensagem"] = mensagem }) });

        private static LocalResponse ErroToken(string erro, string descricao) =>
            Json(401, new JObject { ["error"] = erro, ["error_description"] = descricao });

        private static LocalResponse Json(int status, JToken corpo) => LocalResponse.Text(status, corpo.ToString(Formatting.None));
    }
}
