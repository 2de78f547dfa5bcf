/*
 * Result of a correction query, with the correction text, its sequence number, the status, the
 * authority's reply, and links to the PDF and XML.
 */
using System;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class DadosRetornoConsultaCorrecaoNotaDTo
    {
        public DateTime Date { get; set; }
        public string Correcao { get; set; }
        public long NumeroSequencia { get; set; }
        public string Status { get; set; }
        public string RespostaSefaz { get; set; }
        public Uri Pdf { get; set; }
        public Uri Xml { get; set; }
    }
}
