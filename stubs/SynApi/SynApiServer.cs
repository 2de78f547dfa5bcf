// Stand-in of the Syn fiscal/accounting platform's REST API that 005_MivorioIntegracaoSyn's ApiSyn calls:
//   POST <base>/erp/gerartoken  {cnpj, email, senha}  -> {success, data: token}; 401 when a credential is missing.
//   POST <base>/dados/inserir   Bearer token, {cnpjCliente, versao, grupoLayout, dataDocumentos, dado, cnpjContabilidade}
//        -> {success, data: {dadosId}, message}; 401 for a token it did not issue, 400 for an incomplete body.
// It keeps every accepted submission (its lines split from "dado") so that a caller can read what was posted.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using LocalApi;
using Newtonsoft.Json.Linq;

namespace SynApi
{
    /// <summary>One accepted submission.</summary>
    public class DadosRecebidos
    {
        public int DadosId;
        public string Token;
        public string CnpjCliente;
        public string Versao;
        public int GrupoLayout;
        public DateTime DataDocumentos;
        public string[] Linhas;
        public string[] CnpjsContabilidade;
    }

    public class SynApiServer : LocalApiServer
    {
        readonly Dictionary<string, string> tokens = new Dictionary<string, string>();
        readonly List<DadosRecebidos> recebidos = new List<DadosRecebidos>();

        /// <summary>Submissions accepted so far, in arrival order.</summary>
        public List<DadosRecebidos> Recebidos
        {
            get { lock (recebidos) return recebidos.ToList(); }
        }

        protected override LocalResponse Handle(LocalRequest request)
        {
            var caminho = request.Path.TrimEnd('/');
            if (request.Method == "POST" && caminho.EndsWith("/erp/gerartoken", StringComparison.OrdinalIgnoreCase))
                return GerarToken(request);
            if (request.Method == "POST" && caminho.EndsWith("/dados/inserir", StringComparison.OrdinalIgnoreCase))
                return Inserir(request);
            return Resposta(404, false, null, "rota não encontrada");
        }

        LocalResponse GerarToken(LocalRequest request)
        {
            var corpo = Ler(request.Body);
            var cnpj = (string)corpo?["cnpj"];
            if (string.IsNullOrWhiteSpace(cnpj) || string.IsNullOrWhiteSpace((string)corpo["email"]) || string.IsNullOrWhiteSpace((string)corpo["senha"]))
                return Resposta(401, false, null, "cnpj, email e senha são obrigatórios");

            var token = Guid.NewGuid().ToString("N");
            lock (tokens) tokens[token] = cnpj;
            return Resposta(200, true, token);
        }

        LocalResponse Inserir(LocalRequest request)
        {
            var autorizacao = request.Header("Authorization") ?? "";
            var token = autorizacao.StartsWith("Bearer ") ? autorizacao.Substring("Bearer ".Length) : "";
            bool conhecido;
            lock (tokens) conhecido = tokens.ContainsKey(token);
            if (!conhecido)
                return Resposta(401, false, null, "token inválido");

            var corpo = Ler(request.Body);
            if (corpo == null)
                return Resposta(400, false, null, "corpo inválido");

            var erros = new List<string>();
            var cnpjCliente = (string)corpo["cnpjCliente"];
            var versao = (string)corpo["versao"];
            var grupo = corpo["grupoLayout"];
            var dado = (string)corpo["dado"];
            var contabilidade = (corpo["cnpjContabilidade"] as JArray)?.Select(x => (string)x).Where(x => !string.IsNullOrWhiteSpace(x)).ToArray() ?? new string[0];
            if (string.IsNullOrWhiteSpace(cnpjCliente)) erros.Add("cnpjCliente não informado");
            if (string.IsNullOrWhiteSpace(versao)) erros.Add("versao não informada");
            if (grupo == null || grupo.Type != JTokenType.Integer || (int)grupo <= 0) erros.Add("grupoLayout inválido");
            if (!DateTime.TryParseExact((string)corpo["dataDocumentos"] ?? "", "dd/MM/yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, out var data))
                erros.Add("dataDocumentos inválida");
            if (contabilidade.Length == 0) erros.Add("cnpjContabilidade não informado");

            var linhas = (dado ?? "").Split(new[] { "\r\n", "\n" }, StringSplitOptions.RemoveEmptyEntries);
            if (linhas.Length == 0) erros.Add("nenhum dado informado");
            for (var i = 0; i < linhas.Length; i++)
                if (linhas[i].Split(';')[0].Trim().Length == 0)
                    erros.Add($"linha {i + 1} sem identificador de registro");

            if (erros.Count > 0)
                return Resposta(400, false, null, erros.ToArray());

            DadosRecebidos recebido;
            lock (recebidos)
            {
                recebido = new DadosRecebidos
                {
                    DadosId = recebidos.Count + 1,
                    Token = token,
                    CnpjCliente = cnpjCliente,
                    Versao = versao,
                    GrupoLayout = (int)grupo,
                    DataDocumentos = data,
                    Linhas = linhas,
                    CnpjsContabilidade = contabilidade
                };
                recebidos.Add(recebido);
            }
            return Resposta(200, true, new JObject { ["dadosId"] = recebido.DadosId }, $"{linhas.Length} linha(s) recebida(s)");
        }

        static JObject Ler(string corpo)
        {
            try { return JObject.Parse(corpo ?? ""); }
            catch (Exception) { return null; }
        }

        static LocalResponse Resposta(int status, bool sucesso, JToken dados, params string[] mensagens)
        {
            return LocalResponse.Text(status, new JObject
            {
                ["success"] = sucesso,
                ["data"] = dados,
                ["message"] = new JArray(mensagens.Cast<object>().ToArray())
            }.ToString());
        }
    }
}
