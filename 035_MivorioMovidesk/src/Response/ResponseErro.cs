/*
 * Turns a helpdesk error body into one readable message. The format is chosen by a substring test:
 * a body containing a quoted message key is read as one object, one containing propertyName is
 * read as an array of property errors, and anything else gets a fixed text.
 */
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Mivorio.Movidesk.Response
{
    internal class ResponseMessageErro : IResponseErro
    {
        public ResponseMessageErro(string mensagem)
        {
            Mensagem = mensagem;
        }

        [JsonProperty("message")]
        public string Mensagem { get; set; }
    }

    internal class ResponsePropertyErro : IResponseErro
    {
        [JsonProperty("errorMessage")]
        public string Mensagem { get; set; }

        [JsonProperty("propertyName")]
        public string PropertyName { get; set; }
    }

    internal class ResponsePessoaCadastrada
    {
        [JsonProperty("id")]
        public string Id { get; set; }
    }

    public class ResponseErro
    {
        private readonly string _jsonErro;

        /// <summary>
        /// Parsing happens in the constructor, so Mensagem is ready at once; a null body makes
        /// Contains throw NullReferenceException here.
        /// </summary>
        public ResponseErro(string jsonErro)
        {
            _jsonErro = jsonErro;
            TratarResponse();
        }

        private void TratarResponse()
        {
            if (_jsonErro.Contains(@"""message"""))
                Mensagem = JsonConvert.DeserializeObject<ResponseMessageErro>(_jsonErro).Mensagem;
            else if (_jsonErro.Contains(@"""propertyName"""))
                Mensagem = string.Join("", JsonConvert.DeserializeObject<List<ResponsePropertyErro>>(_jsonErro).Select(x => $"{x.PropertyName}: {x.Mensagem}{Environment.NewLine}"));
            else
                Mensagem = "Falha ao cadastrar email.";
        }

        public string Mensagem { get; private set; }
    }
}
