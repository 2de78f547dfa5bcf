/*
 * Chooses which generated SOAP proxy BaseWebService will call through reflection, based on the
 * environment and the operation.
 */
using System.Security.Cryptography.X509Certificates;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.WsPronimHomologacao;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.WsPronimProducao;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class {
    public class ProninWebService : BaseWebService {
        /// <summary>
        /// The certificate is passed to the base class, which attaches it to the chosen proxy's
        /// ClientCertificates before each method call.
        /// </summary>
        public ProninWebService(Operation operation, Ambiente ambiente, X509Certificate2 certificado) : base(certificado) {
            WebServiceInstance = GetWebService(operation, ambiente);
        }


        /// <summary>
        /// Transmitir and Cancelar both map to the generation binding; every other operation,
        /// including Consultar, falls through to the query binding. Any environment other than
        /// Homologacao selects the production namespace.
        /// </summary>
        private object GetWebService(Operation operation, Ambiente ambiente) {
            if (ambiente == Ambiente.Homologacao) {
                if (operation == Operation.Transmitir || operation == Operation.Cancelar) return new Mivorio.PequenasEmpresas.DocumentosEletronicos.WsPronimHomologacao.BasicHttpBinding_INFSEGeracao();
                else return new Mivorio.PequenasEmpresas.DocumentosEletronicos.WsPronimHomologacao.BasicHttpBinding_INFSEConsultas();
            }
            else {
                if (operation == Operation.Transmitir || operation == Operation.Cancelar) return new Mivorio.PequenasEmpresas.DocumentosEletronicos.WsPronimProducao.BasicHttpBinding_INFSEGeracao();
                else return new Mivorio.PequenasEmpresas.DocumentosEletronicos.WsPronimProducao.BasicHttpBinding_INFSEConsultas();
            }
        }
    }
}
