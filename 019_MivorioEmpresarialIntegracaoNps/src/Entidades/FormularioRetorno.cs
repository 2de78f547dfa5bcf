/*
 * Form summary returned by the available-forms endpoint, with its identifier, initial token, title
 * and validity dates.
 */
using Newtonsoft.Json;
using System;

namespace Mivorio.Empresarial.IntegracaoNps.Entidades
{
    public class FormularioRetorno
    {
        private DateTime _dataInicial;
        private DateTime _dataFinal;

        [JsonProperty("formularioId")]
        public int Codigo { get; set; }

        [JsonProperty("tokenInicial")]
        public string TokenInicial { get; set; }

        [JsonProperty("titulo")]
        public string Titulo { get; set; }

        /// <summary>
        /// The date is stored as a DateTime and exposed as text.
        /// </summary>
        [JsonProperty("dataInicial")]
        public string DataInicial
        {
            get { return _dataInicial.ToString(); }
            // DateTime.Parse uses the current culture and throws on null or unparsable text, so a
            // bad date fails deserialization. The getter formats the date back in the current
            // culture, so it may not match the received JSON text.
            set { _dataInicial = DateTime.Parse(value); }
        }

        [JsonProperty("dataFinal")]
        public string DataFinal
        {
            get { return _dataFinal.ToString(); }
            set { _dataFinal = DateTime.Parse(value); }
        }
    }
}
