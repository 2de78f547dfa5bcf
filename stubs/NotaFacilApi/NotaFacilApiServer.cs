// Stand-in for the NotaFacil NFS-e REST API that 020_MivorioEmpresarialIntegracaoNfse (ApiNotaFacil) calls.
// Endpoints: POST /auth/login (header secret-key, optional consumer-id; answers a token bound to that
// consumer), POST /nfse/salvar, POST /nfse/emitir, GET /nfse/id/{id} and POST /nfse/cancelar, each with
// "Authorization: Bearer <token>" and the token's consumer-id. Answers use the envelope
// {mensagem, status, data, success}: 401 for a wrong key or token, 400 for an invoice that lacks its
// fields or is in the wrong state for the call, 404 for an unknown id. Invoice status numbers follow
// 020's StatusRetorno (0 saved, 1 issued, 2 cancelled). Invoices are issued as they are asked for; there
// is no city hall behind this stand-in.
using LocalApi;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Linq;

namespace NotaFacilApi
{
    public class NotaFacilApiServer : LocalApiServer
    {
        const int Cadastrada = 0, Emitido = 1, Cancelado = 2;

        class Nota
        {
            public int Id, Status;
            public string Consumidor, NumeroRps, NumeroNfse;
            public decimal Valor;
        }

        readonly string chaveSecreta;
        readonly Dictionary<string, string> tokens = new Dictionary<string, string>();
        readonly List<Nota> notas = new List<Nota>();

        public NotaFacilApiServer(string chaveSecreta)
        {
            this.chaveSecreta = chaveSecreta;
        }

        static LocalResponse Resposta(int status, string mensagem, object dados = null) =>
            LocalResponse.Text(status, JsonConvert.SerializeObject(new
            {
                mensagem,
                status = status == 200 ? "ok" : "erro",
                data = dados,
                success = status == 200
            }));

        static object Dados(Nota n) => new
        {
            id = n.Id,
            numero_rps = n.NumeroRps,
            valor_servicos = n.Valor,
            status = n.Status,
            numero_nfse = n.NumeroNfse
        };

        protected override LocalResponse Handle(LocalRequest request)
        {
            var consumidor = request.Header("consumer-id");
            lock (notas)
            {
                if (request.Method == "POST" && request.Path == "/auth/login")
                {
                    if (string.IsNullOrEmpty(chaveSecreta) || request.Header("secret-key") != chaveSecreta)
                        return Resposta(401, "Chave secreta inválida.");
                    var token = Guid.NewGuid().ToString("N");
                    tokens[token] = consumidor ?? "";
                    return Resposta(200, "Login efetuado.", new { token });
                }

                var autorizacao = request.Header("Authorization") ?? "";
                if (!autorizacao.StartsWith("Bearer ") || !tokens.TryGetValue(autorizacao.Substring(7), out var dono)
                    || string.IsNullOrEmpty(consumidor) || dono != consumidor)
                    return Resposta(401, "Token de acesso inválido para esta empresa.");

                var corpo = string.IsNullOrWhiteSpace(request.Body) ? new JObject() : JObject.Parse(request.Body);
                var partes = request.Path.Trim('/').Split('/');
                if (request.Method == "POST" && request.Path == "/nfse/salvar")
                    return Salvar(consumidor, corpo);
                if (request.Method == "POST" && request.Path == "/nfse/emitir")
                    return Emitir(consumidor, (int?)corpo["id"] ?? 0);
                if (request.Method == "GET" && partes.Length == 3 && partes[0] == "nfse" && partes[1] == "id")
                {
                    var nota = Buscar(consumidor, int.TryParse(partes[2], out var id) ? id : 0);
                    return nota == null ? Resposta(404, "Nota não encontrada.") : Resposta(200, "Nota encontrada.", Dados(nota));
                }
                if (request.Method == "POST" && request.Path == "/nfse/cancelar")
                    return Cancelar(consumidor, (int?)corpo["id"] ?? 0, (string)corpo["motivo"]);
                return Resposta(404, "Rota não encontrada.");
            }
        }

        Nota Buscar(string consumidor, int id) => notas.FirstOrDefault(n => n.Id == id && n.Consumidor == consumidor);

        LocalResponse Salvar(string consumidor, JObject corpo)
        {
            var rps = (string)corpo["numero_rps"];
            var valor = (decimal?)corpo["valor_servicos"] ?? 0;
            if (string.IsNullOrWhiteSpace(rps) || valor <= 0)
                return Resposta(400, "Informe o número do RPS e o valor dos serviços.");
            if (notas.Any(n => n.Consumidor == consumidor && n.NumeroRps == rps))
                return Resposta(400, $"O RPS {rps} já foi cadastrado.");
            var nota = new Nota { Id = notas.Count + 1, Consumidor = consumidor, NumeroRps = rps, Valor = valor, Status = Cadastrada };
            notas.Add(nota);
            return Resposta(200, "Nota cadastrada.", Dados(nota));
        }

        LocalResponse Emitir(string consumidor, int id)
        {
            var nota = Buscar(consumidor, id);
            if (nota == null)
                return Resposta(404, "Nota não encontrada.");
            if (nota.Status != Cadastrada)
                return Resposta(400, "A nota já foi emitida.");
            nota.Status = Emitido;
            nota.NumeroNfse = (notas.Count(n => n.Consumidor == consumidor && n.NumeroNfse != null) + 1).ToString();
            return Resposta(200, "Nota emitida.", Dados(nota));
        }

        LocalResponse Cancelar(string consumidor, int id, string motivo)
        {
            var nota = Buscar(consumidor, id);
            if (nota == null)
                return Resposta(404, "Nota não encontrada.");
            if (nota.Status != Emitido)
                return Resposta(400, "Só uma nota emitida pode ser cancelada.");
            if (string.IsNullOrWhiteSpace(motivo))
                return Resposta(400, "Informe o motivo do cancelamento.");
            nota.Status = Cancelado;
            return Resposta(200, "Nota cancelada.", Dados(nota));
        }
    }
}
