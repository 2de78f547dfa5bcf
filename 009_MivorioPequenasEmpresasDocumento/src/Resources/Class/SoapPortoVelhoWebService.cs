/*
 * Sets up the NfseWSService SOAP client: the constructor passes the certificate to the base class
 * and stores the client as WebServiceInstance, switching its address only for homologation.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.SemfazProducao;
using System.Security.Cryptography.X509Certificates;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class {
    public class SoapPortoVelhoWebService : BaseWebService {
        private readonly X509Certificate2 certificado;
        private readonly string wsdl;


        public SoapPortoVelhoWebService(Ambiente ambiente, X509Certificate2 certificado)
            : base(certificado) {
            WebServiceInstance = GetWebService(ambiente);
        }

        private object GetWebService(Ambiente ambiente) {
            // Timeout is in milliseconds, so each call may wait up to 30 seconds.
            var envioLoteRps = new NfseWSService {Timeout = 30000};
            // Any other environment keeps the client's built-in URL.
            if (ambiente == Ambiente.Homologacao)
                envioLoteRps.Url = "http://homologacao.semfazonline.com/nfse/NfseWSService?wsdl";
            return envioLoteRps;
        }
    }
}
