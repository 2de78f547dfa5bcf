/*
 * One note in a period listing. It has no JSON attributes, so keys map by property name.
 */
using Newtonsoft.Json;
using System;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class NotaPeriodo
    {
        public string Id { get; set; }
        /// <summary>
        /// IdIntegracao is a long here, while ResumoNotaDTo and DocumentoNfseDTo keep it as a
        /// string.
        /// </summary>
        public long IdIntegracao { get; set; }
        public string Emissao { get; set; }
        public string TipoAutorizacao { get; set; }
        public string Situacao { get; set; }
        public string Prestador { get; set; }
        public string Tomador { get; set; }
        /// <summary>
        /// ValorServico is a double here, while ResumoNotaDTo holds it as a long.
        /// </summary>
        public double ValorServico { get; set; }
        public long NumeroNfse { get; set; }
        public long Serie { get; set; }
        public long Lote { get; set; }
        public string CodigoVerificacao { get; set; }
        public string Autorizacao { get; set; }
        public string Mensagem { get; set; }
        public Uri Pdf { get; set; }
        public Uri Xml { get; set; }
        public string Cancelamento { get; set; }
        public long Numero { get; set; }
    }
}
