// Stand-in for the vendor's tax-document REST service (033's ApiTalsaRo). Endpoints:
// POST /Cliente and GET /Cliente/{inscricaoFederal} (register and look up a company, which gets its
// secret and consumer keys), GET /Versao/{ibge} and GET /Municipio/{ibge} (a municipality's issuing
// setup), POST /Autenticacao/token (a bearer token for a company's keys) and POST /Fila (queue NFS-e
// work: Emitir, Consultar, Cancelar). Every call needs the x-api-key header; /Fila needs the token.
// Replies use the envelope {sucesso, dados, mensagens}. Municipalities are set up with CadastrarMunicipio.
using LocalApi;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Linq;

namespace TalsaRoApi
{
    public class TalsaRoApiServer : LocalApiServer
    {
        class Municipio
        {
            public int Id, CodigoIbge, EstadoId;
            public string Descricao;
            public bool EmLote;
            public List<JObject> Versoes = new List<JObject>();
        }

        class Nota
        {
            public long Id;
            public string Prestador, Serie, Rps, NumeroNota, NumeroLote, Protocolo, CodigoVerificador, DataEmissao;
            public int Status;
        }

        readonly string chaveApi;
        readonly object trava = new object();
        readonly Dictionary<string, JObject> clientes = new Dictionary<string, JObject>();
        readonly Dictionary<int, Municipio> municipios = new Dictionary<int, Municipio>();
        readonly Dictionary<string, DateTime> tokens = new Dictionary<string, DateTime>();
        readonly List<Nota> notas = new List<Nota>();

        /// <summary>Number of tokens handed out so far.</summary>
        public int TokensEmitidos { get { lock (trava) return tokens.Count; } }

        public TalsaRoApiServer(string chaveApi)
        {
            this.chaveApi = chaveApi;
        }

        /// <summary>Sets up a municipality that issues NFS-e, with the layout versions it accepts.</summary>
        public void CadastrarMunicipio(int codigoIbge, string descricao, int estadoId, bool emLote, params string[] versoes)
        {
            lock (trava)
            {
                var municipio = new Municipio { Id = municipios.Count + 1, CodigoIbge = codigoIbge, Descricao = descricao, EstadoId = estadoId, EmLote = emLote };
                foreach (var versao in versoes)
                    municipio.Versoes.Add(new JObject { ["id"] = municipio.Id * 100 + municipio.Versoes.Count + 1, ["descricao"] = versao });
                municipios[codigoIbge] = municipio;
            }
        }

        static LocalResponse Sucesso(JToken dados) =>
            LocalResponse.Text(200, new JObject { ["sucesso"] = true, ["dados"] = dados, ["mensagens"] = new JArray() }.ToString(Formatting.None));

        static LocalResponse Falha(int status, string mensagem) =>
            LocalResponse.Text(status, new JObject { ["sucesso"] = false, ["dados"] = null, ["mensagens"] = new JArray(mensagem) }.ToString(Formatting.None));

        protected override LocalResponse Handle(LocalRequest request)
        {
            if (request.Header("x-api-key") != chaveApi) return Falha(401, "Chave de API inválida.");

            var partes = request.Path.Trim('/').Split('/');
            lock (trava)
            {
                switch (partes[0])
                {
                    case "Cliente" when request.Method == "POST" && partes.Length == 1:
                        return InserirCliente(JObject.Parse(request.Body));
                    case "Cliente" when request.Method == "GET" && partes.Length == 2:
                        return clientes.TryGetValue(partes[1], out var cliente) ? Sucesso(cliente) : Falha(404, "Cliente não encontrado.");
                    case "Versao" when request.Method == "GET" && partes.Length == 2:
                        return municipios.TryGetValue(int.Parse(partes[1]), out var comVersoes)
                            ? Sucesso(new JArray(comVersoes.Versoes)) : Falha(404, "Município não atendido.");
                    case "Municipio" when request.Method == "GET" && partes.Length == 2:
                        return municipios.TryGetValue(int.Parse(partes[1]), out var municipio)
                            ? Sucesso(new JObject { ["id"] = municipio.Id, ["codigoIbge"] = municipio.CodigoIbge, ["descricao"] = municipio.Descricao, ["estadoId"] = municipio.EstadoId, ["emLote"] = municipio.EmLote })
                            : Falha(404, "Município não atendido.");
                    case "Autenticacao" when request.Method == "POST" && partes.Length == 2 && partes[1] == "token":
                        return Token(JObject.Parse(request.Body));
                    case "Fila" when request.Method == "POST" && partes.Length == 1:
                        return Fila(request);
                }
            }
            return Falha(404, "Recurso não encontrado.");
        }

        LocalResponse InserirCliente(JObject corpo)
        {
            var inscricao = (string)corpo["inscricaoFederal"];
            if (string.IsNullOrEmpty(inscricao) || string.IsNullOrEmpty((string)corpo["nome"]))
                return Falha(400, "Nome e inscrição federal são obrigatórios.");
            if (clientes.ContainsKey(inscricao)) return Falha(409, "Cliente já cadastrado.");

            var cliente = new JObject
            {
                ["id"] = clientes.Count + 1,
                ["inscricaoFederal"] = inscricao,
                ["nome"] = corpo["nome"],
                ["chaveSecreta"] = Guid.NewGuid().ToString("N"),
                ["chaveConsumidor"] = Guid.NewGuid().ToString("N"),
                ["ativo"] = true,
                ["habilitadoNFSe"] = true
            };
            clientes[inscricao] = cliente;
            return Sucesso(cliente);
        }

        LocalResponse Token(JObject corpo)
        {
            if (!clientes.TryGetValue((string)corpo["inscricaoFederal"] ?? "", out var cliente)
                || (string)cliente["chaveSecreta"] != (string)corpo["chaveSecreta"]
                || (string)cliente["chaveConsumidor"] != (string)corpo["chaveConsumidor"])
                return Falha(401, "Credenciais inválidas.");

            var token = Guid.NewGuid().ToString("N");
            var expira = DateTime.Now.AddHours(1);
            tokens[token] = expira;
            return Sucesso(new JObject { ["acessToken"] = token, ["expiresIn"] = expira });
        }

        LocalResponse Fila(LocalRequest request)
        {
            var auth = request.Header("Authorization") ?? "";
            if (!auth.StartsWith("Bearer ") || !tokens.TryGetValue(auth.Substring(7), out var expira) || expira < DateTime.Now)
                return Falha(401, "Token inválido ou expirado.");

            var fila = JObject.Parse(request.Body);
            if ((int?)fila["Sistema"] != 1) return Falha(400, "Sistema não atendido pela fila de NFS-e.");

            var resultados = new JArray();
            foreach (JObject lote in (JArray)fila["Nfse"] ?? new JArray())
            {
                if (!municipios.TryGetValue((int?)lote["CodigoIbgeCidade"] ?? 0, out var municipio))
                    return Falha(400, $"Município {lote["CodigoIbgeCidade"]} não atendido.");
                if (!municipio.Versoes.Any(v => (int)v["id"] == (decimal)fila["VersaoId"]))
                    return Falha(400, $"Versão {fila["VersaoId"]} não disponível para o município {municipio.Descricao}.");

                var prestador = (string)lote["Prestador"]?["CpfCnpj"];
                foreach (JObject dadosNota in (JArray)lote["Notas"] ?? new JArray())
                {
                    var serie = (string)dadosNota["Serie"];
                    var rps = (string)dadosNota["NumeroRps"];
                    var nota = notas.FirstOrDefault(n => n.Prestador == prestador && n.Serie == serie && n.Rps == rps);

                    switch ((int)fila["Servico"])
                    {
                        case 1:
                            if (nota != null && nota.Status != 7)
                                return Falha(400, $"RPS {rps} série {serie} já enviado (nota {nota.NumeroNota}).");
                            var numero = notas.Count(n => n.Prestador == prestador) + 1;
                            nota = new Nota
                            {
                                Id = notas.Count + 1,
                                Prestador = prestador,
                                Serie = serie,
                                Rps = rps,
                                NumeroNota = numero.ToString(),
                                NumeroLote = (string)lote["NumeroLote"],
                                Protocolo = Guid.NewGuid().ToString("N").Substring(0, 15),
                                CodigoVerificador = Guid.NewGuid().ToString("N").Substring(0, 8).ToUpperInvariant(),
                                DataEmissao = DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss"),
                                Status = 1
                            };
                            notas.Add(nota);
                            break;
                        case 2:
                            if (nota == null) return Falha(404, $"RPS {rps} série {serie} não encontrado.");
                            break;
                        case 3:
                            if (nota == null) return Falha(404, $"RPS {rps} série {serie} não encontrado.");
                            if (nota.Status != 1) return Falha(400, $"Nota {nota.NumeroNota} não está emitida.");
                            nota.Status = 2;
                            break;
                        default:
                            return Falha(400, "Serviço desconhecido.");
                    }
                    resultados.Add(Resultado(nota));
                }
            }
            return Sucesso(resultados);
        }

        static JObject Resultado(Nota nota) => new JObject
        {
            ["StatusCode"] = 200,
            ["numeroNota"] = nota.NumeroNota,
            ["numeroLote"] = nota.NumeroLote,
            ["protocolo"] = nota.Protocolo,
            ["status"] = nota.Status,
            ["codigoVerificador"] = nota.CodigoVerificador,
            ["dataEmissao"] = nota.DataEmissao,
            ["descricao"] = nota.Status == 2 ? "Cancelada" : "Emitida",
            ["EmissaoNfseId"] = nota.Id,
            ["Id"] = nota.Id
        };
    }
}
