/*
 * Company webhook target: a Uri, an HTTP method as text, a query string and headers.
 */
using System;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos.Empresa
{
    public class WebhookEmpresa
    {
        public Uri Url { get; set; }

        public string Method { get; set; }

        public TextoConsulta queryString { get; set; }

        public Headers Headers { get; set; }
    }
}
