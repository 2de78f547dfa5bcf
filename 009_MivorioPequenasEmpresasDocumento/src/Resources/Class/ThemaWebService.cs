/*
 * Builds the generated SOAP proxy for the requested operation and environment and points its Url
 * at the configured base address plus an operation-specific service path. The proxy is then handed
 * to BaseWebService, which attaches the certificate and invokes its methods by reflection. A
 * missing address throws before any proxy is created.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using System;
using System.Security.Cryptography.X509Certificates;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class;
using AmbienteNFSE = Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums.Ambiente;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class {
    public class ThemaWebService : BaseWebService {
        public ThemaWebService(Operation operation, AmbienteNFSE ambiente, X509Certificate2 certificado, NFSEConfiguracao ConfiguracaoNFSe)
            : base(certificado) {
            WebServiceInstance = GetWebService(operation, ambiente, ConfiguracaoNFSe);
        }

        private object GetWebService(Operation operation, AmbienteNFSE ambiente, NFSEConfiguracao ConfiguracaoNFSe) {
            // A null configuration and an empty address both collapse to an empty string, which
            // the next check turns into an exception.
            string Url = string.IsNullOrEmpty(ConfiguracaoNFSe?.EnderecoWsdl) ? "" : ConfiguracaoNFSe.EnderecoWsdl;
            if (Url == "") {
                throw new Exception("Sem nenhuma url configurada na nfse, por favor contacte o suporte.");
            }

            // The suffix is appended directly, so EnderecoWsdl must end with a slash. For example,
            // a base ending in "/" plus the Transmitir suffix yields
            // ".../services/NFSEremessa?wsdl". Any other operation leaves Url unchanged.
            if (operation == Operation.Transmitir) Url += "services/NFSEremessa?wsdl";
            else if (operation == Operation.Consultar) Url += "services/NFSEconsulta?wsdl";
            else if (operation == Operation.Cancelar) Url += "services/NFSEcancelamento?wsdl";

            // Homologacao uses the homologation proxy types and every other environment uses the
            // production types; both branches override the proxy's default Url with the configured
            // one.
            if (ambiente == AmbienteNFSE.Homologacao) {
                if (operation == Operation.Transmitir) {
                    var envioLoteRps = new WsNotaThemaHomologacaoRemessa.NFSEremessa();
                    envioLoteRps.Url = Url;
                    return envioLoteRps;
                }
                else if (operation == Operation.Consultar) {
                    var envioLoteRps = new WsNotaThemaHomologacaoConsulta.NFSEconsulta();
                    envioLoteRps.Url = Url;
                    return envioLoteRps;
                }
                else if (operation == Operation.Cancelar) {
                    var cancelarNfse = new WsNotaThemaHomologacaoCancelamento.NFSEcancelamento();
                    cancelarNfse.Url = Url;
                    return cancelarNfse;
                }
                // An operation other than these three returns null, which leaves
                // WebServiceInstance null, so ExecuteMethod later throws NullReferenceException.
                return null;
            } 

            if (operation == Operation.Transmitir) {
                var envioLoteRps = new WsNotaThemaProducaoRemessa.NFSEremessa();
                envioLoteRps.Url = Url;
                return envioLoteRps;

            }
            if (operation == Operation.Consultar) {
                var envioLoteRps = new WsNotaThemaProducaoConsulta.NFSEconsulta();
                envioLoteRps.Url = Url;

                return envioLoteRps;
            }
            if (operation == Operation.Cancelar) {
                var envioLoteRps = new WsNotaThemaProducaoCancelamento.NFSEcancelamento();
                envioLoteRps.Url = Url;

                return envioLoteRps;

            }
            // Same null outcome for the production branch when the operation is not Transmitir,
            // Consultar or Cancelar.
            return null;
        }
    }
}
