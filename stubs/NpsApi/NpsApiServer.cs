// Stand-in for the vendor's NPS survey API. Endpoints: GET /api/Formulario/disponiveis/{produto}/{usuario}
// (the surveys of a product open today) and
// POST /api/Formulario/urlformulario {email, tokenInicial} (the link for a user to answer a survey).
// Replies use the envelope {dados, sucesso, mensagens}. Surveys are opened with AbrirFormulario.
using LocalApi;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;

namespace NpsApi
{
    public class NpsApiServer : LocalApiServer
    {
        class Formulario
        {
            public int Id, Produto;
            public string Token, Titulo;
            public DateTime Inicio, Fim;
        }

        readonly List<Formulario> formularios = new List<Formulario>();

        /// <summary>Opens a survey for a product between two dates and returns its initial token.</summary>
        public string AbrirFormulario(int produto, string titulo, DateTime inicio, DateTime fim)
        {
            lock (formularios)
            {
                var f = new Formulario { Id = formularios.Count + 1, Produto = produto, Titulo = titulo, Inicio = inicio, Fim = fim, Token = Guid.NewGuid().ToString("N") };
                formularios.Add(f);
                return f.Token;
            }
        }

        static LocalResponse Envelope(int status, object dados, bool sucesso, params string[] mensagens) =>
            LocalResponse.Text(status, JsonConvert.SerializeObject(new { dados, sucesso, mensagens }));

        static string Data(DateTime d) => d.ToString("s", CultureInfo.InvariantCulture);

        protected override LocalResponse Handle(LocalRequest request)
        {
            var partes = request.Path.Trim('/').Split('/');
            if (partes.Length < 3 || partes[0] != "api" || partes[1] != "Formulario")
                return LocalResponse.Text(404, "");

            lock (formularios)
            {
                if (request.Method == "GET" && partes.Length == 5 && partes[2] == "disponiveis" && int.TryParse(partes[3], out int produto))
                {
                    var abertos = formularios
                        .Where(f => f.Produto == produto && f.Inicio <= DateTime.Now && DateTime.Now <= f.Fim)
                        .Select(f => new { formularioId = f.Id, tokenInicial = f.Token, titulo = f.Titulo, dataInicial = Data(f.Inicio), dataFinal = Data(f.Fim) })
                        .ToList();
                    return Envelope(200, abertos, true);
                }

                if (request.Method == "POST" && partes.Length == 3 && partes[2] == "urlformulario")
                {
                    var corpo = JObject.Parse(request.Body);
                    string email = (string)corpo["email"], token = (string)corpo["tokenInicial"];
                    var formulario = formularios.FirstOrDefault(f => f.Token == token);
                    if (formulario == null)
                        return Envelope(404, null, false, "Formulário não encontrado.");
                    if (string.IsNullOrWhiteSpace(email) || !email.Contains("@"))
                        return Envelope(400, null, false, "E-mail inválido.");
                    if (DateTime.Now > formulario.Fim)
                        return Envelope(200, null, false, "Formulário encerrado.");
                    return Envelope(200, BaseUrl + "responder/" + formulario.Id + "?email=" + Uri.EscapeDataString(email), true);
                }
            }
            return LocalResponse.Text(404, "");
        }
    }
}
