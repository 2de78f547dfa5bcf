/*
 * A WebClient whose HTTP requests all carry the given client certificate, so WSDL and schema
 * downloads can pass servers that require one.
 */
using System;
using System.Net;
using System.Security.Cryptography.X509Certificates;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class {
    public class SecureWebClient : WebClient {
        private readonly X509Certificate2 certificado;

        public SecureWebClient(X509Certificate2 certificado) {
            this.certificado = certificado;
        }

        protected override WebRequest GetWebRequest(Uri address) {
            // The cast assumes an HTTP or HTTPS address; for other schemes the base returns a
            // different request type and the cast throws.
            HttpWebRequest request = (HttpWebRequest) base.GetWebRequest(address);
            request.ClientCertificates.Add(certificado);
            return request;
        }
    }
}
