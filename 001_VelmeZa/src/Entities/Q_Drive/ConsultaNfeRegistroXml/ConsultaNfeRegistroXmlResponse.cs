/*
 * Holds the shape of a paged JSON reply to the NF-e record and XML query. The outer response wraps
 * a Dados page descriptor, and each page carries a list of Registro items with document, party and
 * XML fields. Nullable numbers let a missing or null JSON value stay null rather than become zero.
 * The service reads PaginaAtual and TotalDePaginas to decide whether to fetch another page, and
 * collects Registros from every page.
 */
using VelmeZa.Entities.Access;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;

namespace VelmeZa.Entities.Q_Drive.ConsultaNfeRegistroXml
{
    public sealed class ConsultaNfeRegistroXmlResponse
    {
        /// <summary>
        /// Nullable, so a reply without sucesso is told apart from an explicit false.
        /// </summary>
        [JsonProperty("sucesso")]
        public bool? Sucesso { get; set; }

        [JsonProperty("mensagens")]
        public string Mensagens { get; set; }

        [JsonProperty("dados")]
        public Dados Dados { get; set; }
    }

    public sealed class Dados
    {
        [JsonProperty("paginaAtual")]
        public int? PaginaAtual { get; set; }

        /// <summary>
        /// The paging service treats a value of 0 as a single page.
        /// </summary>
        [JsonProperty("totalDePaginas")]
        public int? TotalDePaginas { get; set; }

        [JsonProperty("registrosPorPagina")]
        public int? RegistrosPorPagina { get; set; }

        [JsonProperty("totalDeRegistros")]
        public int? TotalDeRegistros { get; set; }

        [JsonProperty("primeiroRegistro")]
        public int? PrimeiroRegistro { get; set; }

        [JsonProperty("ultimoRegistro")]
        public int? UltimoRegistro { get; set; }

        /// <summary>
        /// There is no setter, so Json.NET fills this pre-created list in place; it is never null,
        /// and it stays empty when the reply has no registros key.
        /// </summary>
        [JsonProperty("registros")]
        public List<Registro> Registros { get; } = new List<Registro>();
    }

    public sealed class Registro
    {
        [JsonProperty("movimento")]
        public string Movimento { get; set; }

        [JsonProperty("situacao")]
        public int? Situacao { get; set; }

        [JsonProperty("tipoNf")]
        public int? TipoNf { get; set; }

        [JsonProperty("inscFederalEmitente")]
        public string InscFederalEmitente { get; set; }

        [JsonProperty("nomeEmitente")]
        public string NomeEmitente { get; set; }

        [JsonProperty("inscFederalDestinatario")]
        public string InscFederalDestinatario { get; set; }

        [JsonProperty("nomeDestinatario")]
        public string NomeDestinatario { get; set; }

        /// <summary>
        /// Typed as object, so it keeps whatever JSON value arrives, and readers must check its
        /// runtime type before use.
        /// </summary>
        [JsonProperty("dataEntrada")]
        public object DataEntrada { get; set; }

        [JsonProperty("manifestacao")]
        public int? Manifestacao { get; set; }

        [JsonProperty("naturezaOperacao")]
        public string NaturezaOperacao { get; set; }

        /// <summary>
        /// The property name and its JSON key are spelled the same way, so both must change
        /// together for binding to keep working.
        /// </summary>
        [JsonProperty("finalideNf")]
        public string FinalideNf { get; set; }

        [JsonProperty("indicadorOperacao")]
        public object IndicadorOperacao { get; set; }

        [JsonProperty("informacoesComplementares")]
        public string InformacoesComplementares { get; set; }

        [JsonProperty("operacaoFiscal")]
        public object OperacaoFiscal { get; set; }

        /// <summary>
        /// Kept separate from Xml, which carries the document content as a string.
        /// </summary>
        [JsonProperty("tipoXML")]
        public string TipoXML { get; set; }

        [JsonProperty("xml")]
        public string Xml { get; set; }

        [JsonProperty("id")]
        public int? Id { get; set; }

        [JsonProperty("inscricaoFederalEmpresa")]
        public string InscricaoFederalEmpresa { get; set; }

        [JsonProperty("nomeEmpresa")]
        public string NomeEmpresa { get; set; }

        [JsonProperty("chave")]
        public string Chave { get; set; }

        [JsonProperty("serie")]
        public string Serie { get; set; }

        [JsonProperty("numero")]
        public int? Numero { get; set; }

        /// <summary>
        /// Json.NET parses the date text into a DateTime; a null or absent value leaves it null.
        /// </summary>
        [JsonProperty("dataEmissao")]
        public DateTime? DataEmissao { get; set; }

        [JsonProperty("valor")]
        public double? Valor { get; set; }
    }
}
