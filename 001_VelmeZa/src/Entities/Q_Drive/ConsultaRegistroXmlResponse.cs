/*
 * Maps the paged invoice-record query answer: an optional success flag, messages, and page
 * counters with the list of records on that page. Each record holds issuer, recipient and company
 * data, key, series, number, dates, amount and the XML text.
 */
using Newtonsoft.Json;
using System;
using System.Collections.Generic;

namespace VelmeZa.Entities.Q_Drive
{
    ///<summary>Classe responsável por mapear o retorno da API de consulta de nota fiscal.</summary>
    public sealed class ConsultaRegistroXmlResponse
    {
        /// <summary>
        /// Nullable, so a missing "sucesso" is distinguishable from an explicit false.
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
        /// <summary>
        /// PaginaAtual, TotalDePaginas and the other counters are plain ints and read 0 when
        /// absent.
        /// </summary>
        [JsonProperty("paginaAtual")]
        public int PaginaAtual { get; set; }

        [JsonProperty("totalDePaginas")]
        public int TotalDePaginas { get; set; }

        [JsonProperty("registrosPorPagina")]
        public int RegistrosPorPagina { get; set; }

        [JsonProperty("totalDeRegistros")]
        public int TotalDeRegistros { get; set; }

        [JsonProperty("primeiroRegistro")]
        public int PrimeiroRegistro { get; set; }

        [JsonProperty("ultimoRegistro")]
        public int UltimoRegistro { get; set; }

        /// <summary>
        /// Has no setter, so Json.NET adds into the list created here; a missing "registros" leaves
        /// it empty rather than null.
        /// </summary>
        [JsonProperty("registros")]
        public List<Registro> Registros { get; } = new List<Registro>();
    }

    public sealed class Registro
    {
        [JsonProperty("movimento")]
        public string Movimento { get; set; }

        /// <summary>
        /// Situacao, TipoNf and Manifestacao are nullable ints; absent values stay null.
        /// </summary>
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
        /// Typed object, as are IndicadorOperacao and OperacaoFiscal, so whatever JSON shape
        /// arrives is kept as Json.NET produces it, with no conversion to a fixed type.
        /// </summary>
        [JsonProperty("dataEntrada")]
        public object DataEntrada { get; set; }

        [JsonProperty("manifestacao")]
        public int? Manifestacao { get; set; }

        [JsonProperty("naturezaOperacao")]
        public string NaturezaOperacao { get; set; }

        /// <summary>
        /// The property name matches the JSON key spelling "finalideNf" exactly.
        /// </summary>
        [JsonProperty("finalideNf")]
        public string FinalideNf { get; set; }

        [JsonProperty("indicadorOperacao")]
        public object IndicadorOperacao { get; set; }

        [JsonProperty("informacoesComplementares")]
        public string InformacoesComplementares { get; set; }

        [JsonProperty("operacaoFiscal")]
        public object OperacaoFiscal { get; set; }

        [JsonProperty("tipoXML")]
        public string TipoXML { get; set; }

        /// <summary>
        /// The XML is carried as one string inside the JSON.
        /// </summary>
        [JsonProperty("xml")]
        public string Xml { get; set; }

        [JsonProperty("id")]
        public int? Id { get; set; }

        [JsonProperty("inscricaoFederalEmpresa")]
        public string InscricaoFederalEmpresa { get; set; }

        [JsonProperty("nomeEmpresa")]
        public string NomeEmpresa { get; set; }

        /// <summary>
        /// Chave and Serie stay strings, keeping leading zeros.
        /// </summary>
        [JsonProperty("chave")]
        public string Chave { get; set; }

        [JsonProperty("serie")]
        public string Serie { get; set; }

        [JsonProperty("numero")]
        public int? Numero { get; set; }

        /// <summary>
        /// Null when the JSON has no issue date.
        /// </summary>
        [JsonProperty("dataEmissao")]
        public DateTime? DataEmissao { get; set; }

        /// <summary>
        /// Amount as a nullable double; null if absent.
        /// </summary>
        [JsonProperty("valor")]
        public double? Valor { get; set; }
    }
}
