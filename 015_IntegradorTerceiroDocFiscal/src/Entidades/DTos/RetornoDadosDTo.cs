/*
 * Pairs a message with certificate data from the Certificado namespace.
 */
using IntegradorTerceiroDocFiscal.Entidades.DTos.Certificado;

namespace IntegradorTerceiroDocFiscal.Entidades.DTos
{
    public class RetornoDadosDTo
    {
        public string Message { get; set; }
        public DadosCertificadoDTo Data { get; set; }
    }
}
