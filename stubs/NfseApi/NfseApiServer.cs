// Stand-in for the generic NFS-e REST API that 030_MivorioEmpresarialIntegracaoNfse (ApiNfse) calls.
// Endpoints: GET /conta/acesso (a new token in "data"), then, each with "Authorization: Bearer <token>",
// POST /nfse/emitir (a batch of RPS of one provider, one protocol a batch), POST /nfse/consultar (by protocol, or by the RPS
// number and series) and POST /nfse/cancelar (by the provider and the invoice number). Success answers
// are {success, data:{tipo, ultimoLote, requisicaoId, rps:[...], mensagens:[...]}}; failures are
// {success:false, errors:[...]} with 401 (token), 400 (content) or 404 (nothing found). Each RPS is
// given the provider's next invoice number as it is received (status 1, processed); there is no city
// hall behind this stand-in.
using LocalApi;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography;
using System.Text;

namespace NfseApi
{
    public class NfseApiServer : LocalApiServer
    {
        const int Processado = 1;

        class NotaEmitida
        {
            public string Prestador, NumeroRps, Serie, NumeroLote, Protocolo, CodigoVerificador;
            public long NumeroNota;
            public bool Cancelado;
        }

        readonly HashSet<string> tokens = new HashSet<string>();
        readonly List<NotaEmitida> notas = new List<NotaEmitida>();
        long requisicoes;

        static LocalResponse Json(int status, object corpo) => LocalResponse.Text(status, JsonConvert.SerializeObject(corpo));

        static LocalResponse Erros(int status, IEnumerable<string> erros) =>
            Json(status, new { success = false, errors = erros.ToList() });

        static object Rps(NotaEmitida n) => new
        {
            numeroNota = n.NumeroNota,
            protocolo = n.Protocolo,
            numeroRps = n.NumeroRps,
            numeroLote = n.NumeroLote,
            codigoVerificador = n.CodigoVerificador,
            cancelado = n.Cancelado,
            status = Processado
        };

        LocalResponse Retorno(int tipo, string lote, IEnumerable<NotaEmitida> rps, params object[] mensagens) =>
            Json(200, new
            {
                success = true,
                data = new { tipo, ultimoLote = lote, requisicaoId = ++requisicoes, rps = rps.Select(Rps).ToList(), mensagens }
            });

        protected override LocalResponse Handle(LocalRequest request)
        {
            lock (notas)
            {
                if (request.Method == "GET" && request.Path == "/conta/acesso")
                {
                    var token = Guid.NewGuid().ToString("N");
                    tokens.Add(token);
                    return Json(200, new { success = true, data = token });
                }

                var autorizacao = request.Header("Authorization") ?? "";
                if (!autorizacao.StartsWith("Bearer ") || !tokens.Contains(autorizacao.Substring(7)))
                    return Erros(401, new[] { "Token de acesso inválido." });
                if (request.Method != "POST")
                    return Erros(404, new[] { "Rota não encontrada." });

                var corpo = string.IsNullOrWhiteSpace(request.Body) ? new JObject() : JObject.Parse(request.Body);
                switch (request.Path)
                {
                    case "/nfse/emitir": return Emitir(corpo);
                    case "/nfse/consultar": return Consultar(corpo);
                    case "/nfse/cancelar": return Cancelar(corpo);
                    default: return Erros(404, new[] { "Rota não encontrada." });
                }
            }
        }

        LocalResponse Emitir(JObject corpo)
        {
            var prestador = (string)corpo["prestador"]?["cpfcnpj"];
            var lote = (string)corpo["numeroLote"];
            var erros = new List<string>();
            if (string.IsNullOrWhiteSpace(prestador))
                erros.Add("Prestador sem CPF/CNPJ.");
            if (string.IsNullOrWhiteSpace((string)corpo["certificado"]))
                erros.Add("Certificado não informado.");
            var lista = corpo["notas"] as JArray ?? new JArray();
            if (lista.Count == 0)
                erros.Add("Nenhuma nota informada.");
            foreach (JObject nota in lista)
            {
                var rps = (string)nota["numeroRps"];
                var serie = (string)nota["serie"];
                if (string.IsNullOrWhiteSpace(rps))
                    erros.Add("Nota sem número de RPS.");
                else if (!((nota["servicos"] as JArray)?.Count > 0))
                    erros.Add($"RPS {rps}: nenhum serviço informado.");
                else if (notas.Any(n => n.Prestador == prestador && n.NumeroRps == rps && n.Serie == serie))
                    erros.Add($"RPS {rps} série {serie} já emitido.");
            }
            if (erros.Count > 0)
                return Erros(400, erros);

            var emitidas = new List<NotaEmitida>();
            var protocoloLote = Guid.NewGuid().ToString("N").Substring(0, 16);
            foreach (JObject nota in lista)
            {
                var emitida = new NotaEmitida
                {
                    Prestador = prestador,
                    NumeroRps = (string)nota["numeroRps"],
                    Serie = (string)nota["serie"],
                    NumeroLote = lote,
                    Protocolo = protocoloLote,
                    NumeroNota = notas.Count(n => n.Prestador == prestador) + 1,
                };
                emitida.CodigoVerificador = Verificador(prestador + "|" + emitida.NumeroNota + "|" + nota.ToString(Formatting.None));
                notas.Add(emitida);
                emitidas.Add(emitida);
            }
            return Retorno(1, lote, emitidas);
        }

        static string Verificador(string texto)
        {
            using (var sha = SHA1.Create())
                return BitConverter.ToString(sha.ComputeHash(Encoding.UTF8.GetBytes(texto))).Replace("-", "").Substring(0, 8);
        }

        LocalResponse Consultar(JObject corpo)
        {
            var prestador = (string)corpo["Prestador"]?["cpfcnpj"];
            var protocolo = (string)corpo["Protocolo"];
            var identificacao = corpo["IdentificacaoRps"] as JObject;
            var achadas = notas.Where(n => n.Prestador == prestador
                && (!string.IsNullOrEmpty(protocolo)
                    ? n.Protocolo == protocolo
                    : identificacao != null && n.NumeroRps == (string)identificacao["Numero"] && n.Serie == (string)identificacao["Serie"]))
                .ToList();
            if (achadas.Count == 0)
                return Erros(404, new[] { "Nenhum RPS encontrado para a consulta." });
            return Retorno(2, achadas.Last().NumeroLote, achadas);
        }

        LocalResponse Cancelar(JObject corpo)
        {
            var prestador = (string)corpo["prestador"]?["cpfcnpj"];
            var numero = (string)corpo["numeroNota"];
            var nota = notas.FirstOrDefault(n => n.Prestador == prestador && n.NumeroNota.ToString() == numero);
            if (nota == null)
                return Erros(404, new[] { $"Nota {numero} não encontrada para o prestador." });
            var erros = new List<string>();
            var codigo = (string)corpo["codigoVerificacao"];
            if (!string.IsNullOrEmpty(codigo) && codigo != nota.CodigoVerificador)
                erros.Add("Código de verificação não confere.");
            if (string.IsNullOrWhiteSpace((string)corpo["motivoCancelamento"]))
                erros.Add("Informe o motivo do cancelamento.");
            if (nota.Cancelado)
                erros.Add($"Nota {numero} já cancelada.");
            if (erros.Count > 0)
                return Erros(400, erros);
            nota.Cancelado = true;
            return Retorno(3, nota.NumeroLote, new[] { nota },
                new { codigo = "C000", mensagem = $"Nota {numero} cancelada.", numeroLote = nota.NumeroLote, numeroRps = nota.NumeroRps });
        }
    }
}
