/*
 * Summary of one note. It is close to NotaPeriodo but uses different types and has no Cancelamento
 * field.
 */
using System;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Nfse
{
    public class ResumoNotaDTo
    {
        public string Id { get; set; }
        /// <summary>
        /// IdIntegracao and NumeroNfse are strings here, while NotaPeriodo holds them as long.
        /// </summary>
        public string IdIntegracao { get; set; }
        public string Emissao { get; set; }
        public string TipoAutorizacao { get; set; }
        public string Situacao { get; set; }
        public string Prestador { get; set; }
        public string Tomador { get; set; }
        /// <summary>
        /// ValorServico is a long, so it can hold whole numbers only.
        /// </summary>
        public long ValorServico { get; set; }
        public string NumeroNfse { get; set; }
        public long Serie { get; set; }
        public long Lote { get; set; }
        public long Numero { get; set; }
        public string CodigoVerificacao { get; set; }
        public string Autorizacao { get; set; }
        public string Mensagem { get; set; }
        public Uri Pdf { get; set; }
        public Uri Xml { get; set; }
    }
}
