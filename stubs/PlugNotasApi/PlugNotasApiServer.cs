// Stand-in for the third-party NFS-e REST API (api.plugnotas.com.br) that 015_IntegradorTerceiroDocFiscal
// calls. Endpoints: POST /nfse (emit a batch), GET /nfse/{id} (consult), GET /nfse/pdf/{id} (PDF of the
// note), GET /nfse/xml/{id} (XML of the note), POST /nfse/cancelar/{id} (cancel), GET /nfse/cancelar/status/{protocol},
// POST /nfse/tomador and PATCH /nfse/tomador/{cpfCnpj} (register and update a service taker), POST /nfse/servico and
// GET /nfse/servico/{id} (register a service record and read it back by the id handed out). Every call needs the
// x-api-key header given to the constructor (401 otherwise). Errors use the body {error:{message,data}}:
// 400 for a batch that lacks required fields or a note that can no longer be cancelled, 404 for an unknown
// id or protocol, 409 for an idIntegracao already emitted for the same provider CNPJ or a taker already
// registered. Notes are authorised
// as they are stored; there is no city hall behind this stand-in.
using LocalApi;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text;

namespace PlugNotasApi
{
    public class PlugNotasApiServer : LocalApiServer
    {
        class Nota
        {
            public string Id, IdIntegracao, Cnpj, Protocolo, Numero, CodigoVerificacao, Status, ProtocoloCancelamento, MotivoCancelamento;
            public DateTime Autorizacao, Cancelamento;
            public JObject Enviada;
        }

        readonly string apiKey;
        readonly List<Nota> notas = new List<Nota>();
        readonly Dictionary<string, JObject> tomadores = new Dictionary<string, JObject>();
        readonly Dictionary<string, JObject> servicos = new Dictionary<string, JObject>();

        /// <summary>The service takers registered so far, by CPF/CNPJ.</summary>
        public JObject Tomador(string cpfCnpj) { lock (notas) return tomadores.TryGetValue(cpfCnpj, out var t) ? t : null; }

        public PlugNotasApiServer(string apiKey)
        {
            this.apiKey = apiKey;
        }

        static LocalResponse Json(int status, object corpo) => LocalResponse.Text(status, JsonConvert.SerializeObject(corpo));

        static LocalResponse Erro(int status, string mensagem, object dados = null) =>
            Json(status, new { error = new { message = mensagem, data = dados } });

        static string Data(DateTime d) => d.ToString("yyyy-MM-ddTHH:mm:ss.fffzzz", CultureInfo.InvariantCulture);

        protected override LocalResponse Handle(LocalRequest request)
        {
            if (string.IsNullOrEmpty(apiKey) || request.Header("x-api-key") != apiKey)
                return Erro(401, "Token de acesso inválido.");

            var partes = request.Path.Trim('/').Split('/');
            if (partes[0] != "nfse")
                return Erro(404, "Rota não encontrada.");

            lock (notas)
            {
                if (request.Method == "POST" && partes.Length == 1)
                    return Emitir(request.Body);
                if (request.Method == "POST" && partes.Length == 2 && partes[1] == "tomador")
                    return CadastrarTomador(request.Body);
                if (request.Method == "PATCH" && partes.Length == 3 && partes[1] == "tomador")
                    return AlterarTomador(partes[2], request.Body);
                if (request.Method == "POST" && partes.Length == 2 && partes[1] == "servico")
                    return CadastrarServico(request.Body);
                if (request.Method == "GET" && partes.Length == 3 && partes[1] == "servico")
                    return servicos.TryGetValue(partes[2], out var servico) ? Json(200, servico)
                        : Erro(404, "Nenhum serviço encontrado para o id informado.", new { id = partes[2] });
                if (request.Method == "GET" && partes.Length == 3 && partes[1] == "xml")
                    return Xml(partes[2]);
                if (request.Method == "GET" && partes.Length == 2)
                    return Consultar(partes[1]);
                if (request.Method == "GET" && partes.Length == 3 && partes[1] == "pdf")
                    return Pdf(partes[2]);
                if (request.Method == "POST" && partes.Length == 3 && partes[1] == "cancelar")
                    return Cancelar(partes[2], request.Body);
                if (request.Method == "GET" && partes.Length == 4 && partes[1] == "cancelar" && partes[2] == "status")
                    return StatusCancelamento(partes[3]);
            }
            return Erro(404, "Rota não encontrada.");
        }

        LocalResponse Emitir(string corpo)
        {
            JArray lote;
            try { lote = JArray.Parse(corpo); }
            catch (JsonException) { return Erro(400, "O corpo deve ser uma lista de notas.", new { fields = new { body = "lista de notas" } }); }

            // Each note is checked before any is stored, so a rejected batch leaves nothing behind.
            var campos = new JObject();
            for (int i = 0; i < lote.Count; i++)
            {
                var nota = lote[i] as JObject ?? new JObject();
                if (string.IsNullOrWhiteSpace((string)nota["idIntegracao"]))
                    campos[$"[{i}].idIntegracao"] = "obrigatório";
                if (string.IsNullOrWhiteSpace((string)nota.SelectToken("prestador.cpfCnpj")))
                    campos[$"[{i}].prestador.cpfCnpj"] = "obrigatório";
                if (string.IsNullOrWhiteSpace((string)nota.SelectToken("tomador.cpfCnpj")))
                    campos[$"[{i}].tomador.cpfCnpj"] = "obrigatório";
                if (!(nota["servico"] is JArray servicos) || servicos.Count == 0)
                    campos[$"[{i}].servico"] = "informe ao menos um serviço";
            }
            if (lote.Count == 0 || campos.Count > 0)
                return Erro(400, "Falha na validação do JSON de NFSe.", new { fields = campos });

            foreach (JObject nota in lote)
            {
                var existente = notas.FirstOrDefault(n => n.IdIntegracao == (string)nota["idIntegracao"] && n.Cnpj == (string)nota.SelectToken("prestador.cpfCnpj"));
                if (existente != null)
                    return Erro(409, "Já existe uma NFSe com o idIntegracao informado para este prestador.", new
                    {
                        @new = new { cnpj = existente.Cnpj, idIntegracao = existente.IdIntegracao },
                        current = Resumo(existente)
                    });
            }

            string protocolo = Guid.NewGuid().ToString();
            var documentos = new List<object>();
            foreach (JObject enviada in lote)
            {
                var nota = new Nota
                {
                    Id = Guid.NewGuid().ToString("N").Substring(0, 24),
                    IdIntegracao = (string)enviada["idIntegracao"],
                    Cnpj = (string)enviada.SelectToken("prestador.cpfCnpj"),
                    Protocolo = protocolo,
                    Status = "CONCLUIDO",
                    Autorizacao = DateTime.Now,
                    Enviada = SemNulos(enviada)
                };
                nota.Numero = (notas.Count(n => n.Cnpj == nota.Cnpj) + 1).ToString(CultureInfo.InvariantCulture);
                nota.CodigoVerificacao = nota.Id.Substring(0, 8).ToUpperInvariant();
                notas.Add(nota);
                documentos.Add(new { idIntegracao = nota.IdIntegracao, prestador = nota.Cnpj, id = nota.Id });
            }
            return Json(200, new { documents = documentos, message = "Nota(s) recebida(s) com sucesso.", protocol = protocolo });
        }

        // Fields sent as null are stored as absent, as the service keeps only what was informed.
        static JObject SemNulos(JObject objeto)
        {
            var copia = (JObject)objeto.DeepClone();
            foreach (var valor in copia.Descendants().OfType<JValue>().Where(v => v.Type == JTokenType.Null).ToList())
                (valor.Parent as JProperty)?.Remove();
            return copia;
        }

        static decimal ValorServico(Nota nota) =>
            ((nota.Enviada["servico"] as JArray) ?? new JArray()).Sum(s => (decimal?)s.SelectToken("valor.servico") ?? 0m);

        static object Resumo(Nota nota) => new
        {
            id = nota.Id,
            idIntegracao = nota.IdIntegracao,
            cnpj = nota.Cnpj,
            emissao = Data(nota.Autorizacao),
            situacao = nota.Status,
            status = nota.Status,
            prestador = nota.Cnpj,
            tomador = (string)nota.Enviada.SelectToken("tomador.cpfCnpj"),
            numeroNfse = nota.Numero,
            numero = long.Parse(nota.Numero, CultureInfo.InvariantCulture),
            codigoVerificacao = nota.CodigoVerificacao,
            protocolo = nota.Protocolo
        };

        LocalResponse Consultar(string id)
        {
            var nota = notas.FirstOrDefault(n => n.Id == id);
            if (nota == null)
                return Erro(404, "Nenhuma NFSe encontrada para o id informado.", new { id });

            // The note comes back as it was sent, plus what the service added to it.
            var registro = (JObject)nota.Enviada.DeepClone();
            registro["id"] = nota.Id;
            registro["protocol"] = nota.Protocolo;
            registro["status"] = nota.Status;
            registro["numeroNfse"] = nota.Numero;
            registro["servicos"] = registro["servico"];
            registro.Remove("servico");
            registro["pdf"] = JObject.FromObject(new { filename = "nfse/pdf/" + nota.Id });
            registro["xml"] = JObject.FromObject(new { filename = "nfse/xml/" + nota.Id });
            registro["retorno"] = JObject.FromObject(new
            {
                protocoloPrefeitura = nota.Protocolo,
                situacao = nota.Status,
                codigoVerificacao = nota.CodigoVerificacao,
                dataAutorizacao = Data(nota.Autorizacao),
                mensagemRetorno = nota.Status == "CANCELADO" ? "NFSe cancelada: " + nota.MotivoCancelamento : "NFSe autorizada.",
                numeroNfse = nota.Numero
            });
            return Json(200, new JArray(registro));
        }

        LocalResponse Pdf(string id)
        {
            var nota = notas.FirstOrDefault(n => n.Id == id);
            if (nota == null)
                return Erro(404, "Nenhuma NFSe encontrada para o id informado.", new { id });

            var linhas = new List<string>
            {
                "NFS-e " + nota.Numero + " - " + nota.Status,
                "Prestador: " + nota.Cnpj,
                "Tomador: " + (string)nota.Enviada.SelectToken("tomador.cpfCnpj") + " " + (string)nota.Enviada.SelectToken("tomador.razaoSocial"),
                "Valor dos servicos: " + ValorServico(nota).ToString("0.00", CultureInfo.InvariantCulture),
                "Codigo de verificacao: " + nota.CodigoVerificacao
            };
            return new LocalResponse { Status = 200, ContentType = "application/pdf", Body = PdfSimples(linhas) };
        }

        LocalResponse Xml(string id)
        {
            var nota = notas.FirstOrDefault(n => n.Id == id);
            if (nota == null)
                return Erro(404, "Nenhuma NFSe encontrada para o id informado.", new { id });

            var xml = new System.Xml.Linq.XElement("Nfse",
                new System.Xml.Linq.XElement("Numero", nota.Numero),
                new System.Xml.Linq.XElement("CodigoVerificacao", nota.CodigoVerificacao),
                new System.Xml.Linq.XElement("Situacao", nota.Status),
                new System.Xml.Linq.XElement("Prestador", nota.Cnpj),
                new System.Xml.Linq.XElement("Tomador", (string)nota.Enviada.SelectToken("tomador.cpfCnpj")),
                new System.Xml.Linq.XElement("ValorServicos", ValorServico(nota).ToString("0.00", CultureInfo.InvariantCulture)));
            return LocalResponse.Text(200, xml.ToString(), "application/xml");
        }

        LocalResponse CadastrarTomador(string corpo)
        {
            JObject tomador;
            try { tomador = JObject.Parse(corpo); }
            catch (JsonException) { return Erro(400, "O corpo deve ser um tomador.", new { fields = new { body = "tomador" } }); }

            var cpfCnpj = (string)tomador["cpfCnpj"];
            if (string.IsNullOrWhiteSpace(cpfCnpj) || string.IsNullOrWhiteSpace((string)tomador["razaoSocial"]))
                return Erro(400, "Falha na validação do JSON de tomador.", new { fields = new { cpfCnpj = "obrigatório", razaoSocial = "obrigatório" } });
            if (tomadores.ContainsKey(cpfCnpj))
                return Erro(409, "Já existe um tomador com o CPF/CNPJ informado.", new { current = new { cnpj = cpfCnpj, razaoSocial = (string)tomadores[cpfCnpj]["razaoSocial"] } });

            tomadores[cpfCnpj] = SemNulos(tomador);
            return Json(201, new { message = "Tomador cadastrado com sucesso.", data = new { cpfCnpj } });
        }

        LocalResponse AlterarTomador(string cpfCnpj, string corpo)
        {
            if (!tomadores.TryGetValue(cpfCnpj, out var atual))
                return Erro(404, "Nenhum tomador encontrado para o CPF/CNPJ informado.", new { id = cpfCnpj });

            atual.Merge(SemNulos(JObject.Parse(corpo)), new JsonMergeSettings { MergeArrayHandling = MergeArrayHandling.Replace });
            atual["cpfCnpj"] = cpfCnpj;
            return Json(200, new { message = "Tomador alterado com sucesso.", data = new { cpfCnpj } });
        }

        LocalResponse CadastrarServico(string corpo)
        {
            JObject servico;
            try { servico = JObject.Parse(corpo); }
            catch (JsonException) { return Erro(400, "O corpo deve ser um serviço.", new { fields = new { body = "servico" } }); }

            var id = Guid.NewGuid().ToString("N").Substring(0, 24);
            servico = SemNulos(servico);
            servico["id"] = id;
            servicos[id] = servico;
            return Json(201, new { message = "Serviço cadastrado com sucesso.", data = new { id } });
        }

        // A one-page PDF with the given lines in Helvetica.
        static byte[] PdfSimples(IList<string> linhas)
        {
            var texto = new StringBuilder("BT /F1 11 Tf 50 800 Td 14 TL");
            foreach (var linha in linhas)
                texto.Append(" (").Append(linha.Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)")).Append(") '");
            texto.Append(" ET");
            var objetos = new[]
            {
                "<< /Type /Catalog /Pages 2 0 R >>",
                "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
                "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 5 0 R >> >> /Contents 4 0 R >>",
                "<< /Length " + Encoding.ASCII.GetByteCount(texto.ToString()) + " >>\nstream\n" + texto + "\nendstream",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica >>"
            };
            var pdf = new StringBuilder("%PDF-1.4\n");
            var posicoes = new List<int>();
            for (int i = 0; i < objetos.Length; i++)
            {
                posicoes.Add(Encoding.ASCII.GetByteCount(pdf.ToString()));
                pdf.Append(i + 1).Append(" 0 obj\n").Append(objetos[i]).Append("\nendobj\n");
            }
            int xref = Encoding.ASCII.GetByteCount(pdf.ToString());
            pdf.Append("xref\n0 ").Append(objetos.Length + 1).Append("\n0000000000 65535 f \n");
            foreach (var p in posicoes)
                pdf.Append(p.ToString("D10")).Append(" 00000 n \n");
            pdf.Append("trailer\n<< /Size ").Append(objetos.Length + 1).Append(" /Root 1 0 R >>\nstartxref\n").Append(xref).Append("\n%%EOF\n");
            return Encoding.ASCII.GetBytes(pdf.ToString());
        }

        LocalResponse Cancelar(string id, string corpo)
        {
            var nota = notas.FirstOrDefault(n => n.Id == id);
            if (nota == null)
                return Erro(404, "Nenhuma NFSe encontrada para o id informado.", new { id });
            if (nota.Status != "CONCLUIDO")
                return Erro(400, "A NFSe não pode ser cancelada na situação atual.", new { id = nota.Id, idIntegracao = nota.IdIntegracao, status = nota.Status });

            var dados = string.IsNullOrWhiteSpace(corpo) || corpo.Trim() == "null" ? new JObject() : JObject.Parse(corpo);
            // The cancellation takes effect at once in this stub. PlugNotas sends it on to the
            // city hall and reports the outcome through the cancelar/status route. So here that
            // route only ever finds the final CANCELADO state.
            nota.Status = "CANCELADO";
            nota.Cancelamento = DateTime.Now;
            nota.MotivoCancelamento = (string)dados["motivo"] ?? "";
            nota.ProtocoloCancelamento = Guid.NewGuid().ToString();
            return Json(200, new { mensagem = "Cancelamento da NFSe registrado.", data = DadosCancelamento(nota) });
        }

        static object DadosCancelamento(Nota nota) => new
        {
            response = nota.MotivoCancelamento,
            date = Data(nota.Cancelamento),
            protocol = nota.ProtocoloCancelamento,
            status = nota.Status
        };

        LocalResponse StatusCancelamento(string protocolo)
        {
            var nota = notas.FirstOrDefault(n => n.ProtocoloCancelamento == protocolo);
            if (nota == null)
                return Erro(404, "Nenhum cancelamento encontrado para o protocolo informado.", new { id = protocolo });
            return Json(200, new { mensagem = "NFSe " + nota.Numero + " " + nota.Status.ToLowerInvariant() + ".", data = DadosCancelamento(nota) });
        }
    }
}
