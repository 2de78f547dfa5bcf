/*
 * Maps an environment and a TipoOperacaoMDFe to the web service endpoint to call. The public
 * GetWsdlAndWebservice forwards to a private builder, which names the service after the enum
 * member and picks a per-operation URL. Each URL is a fixed production address or the configured
 * test host, followed in both cases by the same path.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._MDFE.Resources.Class.Static
{
    public static class WsdlService
    {
        /// <summary>
        /// The switch covers six operations; for any other TipoOperacaoMDFe value no case matches,
        /// and the returned Wsdl carries a ServiceName but no assigned Url.
        /// </summary>
        private static Wsdl GetUrlWsdlAndServiceName(Ambiente ambiente, TipoOperacaoMDFe tipoOperacao)
        {
            // ServiceName is the enum member's name; for example, TipoOperacaoMDFe.MDFeConsulta
            // gives "MDFeConsulta", the same name as the .asmx file in that operation's path.
            var wsdl = new Wsdl() { ServiceName = tipoOperacao.ToString() };

            switch (tipoOperacao)
            {
                // In every case any environment other than Producao selects the test host, whose
                // scheme and server come from the MDFe_SvrsHomologacao setting.
                case TipoOperacaoMDFe.MDFeRecepcao:
                    // The path is appended directly after the setting value, as in setting +
                    // "/ws/MDFerecepcao/MDFeRecepcao.asmx?wsdl". A setting that ends in a slash
                    // would therefore produce a double slash.
                    wsdl.Url = ambiente == Ambiente.Producao ? "https://mdfe.svrs.rs.gov.br/ws/MDFerecepcao/MDFeRecepcao.asmx?wsdl" : Settings.Default.Mivorio_PequenasEmpresas_DocumentosEletronicos_MDFe_SvrsHomologacao + "/ws/MDFerecepcao/MDFeRecepcao.asmx?wsdl";
                    break;
                case TipoOperacaoMDFe.MDFeRetRecepcao:
                    wsdl.Url = ambiente == Ambiente.Producao ? "https://mdfe.svrs.rs.gov.br/ws/MDFeRetRecepcao/MDFeRetRecepcao.asmx?wsdl" : Settings.Default.Mivorio_PequenasEmpresas_DocumentosEletronicos_MDFe_SvrsHomologacao + "/ws/MDFeRetRecepcao/MDFeRetRecepcao.asmx?wsdl";
                    break;
                case TipoOperacaoMDFe.MDFeRecepcaoEvento:
                    wsdl.Url = ambiente == Ambiente.Producao ? "https://mdfe.svrs.rs.gov.br/ws/MDFeRecepcaoEvento/MDFeRecepcaoEvento.asmx?wsdl" : Settings.Default.Mivorio_PequenasEmpresas_DocumentosEletronicos_MDFe_SvrsHomologacao + "/ws/MDFeRecepcaoEvento/MDFeRecepcaoEvento.asmx?wsdl";
                    break;
                case TipoOperacaoMDFe.MDFeConsulta:
                    wsdl.Url = ambiente == Ambiente.Producao ? "https://mdfe.svrs.rs.gov.br/ws/MDFeConsulta/MDFeConsulta.asmx?wsdl" : Settings.Default.Mivorio_PequenasEmpresas_DocumentosEletronicos_MDFe_SvrsHomologacao + "/ws/MDFeConsulta/MDFeConsulta.asmx?wsdl";
                    break;
                case TipoOperacaoMDFe.MDFeStatusServico:
                    wsdl.Url = ambiente == Ambiente.Producao ? "https://mdfe.svrs.rs.gov.br/ws/MDFeStatusServico/MDFeStatusServico.asmx?wsdl" : Settings.Default.Mivorio_PequenasEmpresas_DocumentosEletronicos_MDFe_SvrsHomologacao + "/ws/MDFeStatusServico/MDFeStatusServico.asmx?wsdl";
                    break;
                case TipoOperacaoMDFe.MDFeConsNaoEnc:
                    wsdl.Url = ambiente == Ambiente.Producao ? "https://mdfe.svrs.rs.gov.br/ws/MDFeConsNaoEnc/MDFeConsNaoEnc.asmx?wsdl" : Settings.Default.Mivorio_PequenasEmpresas_DocumentosEletronicos_MDFe_SvrsHomologacao + "/ws/MDFeConsNaoEnc/MDFeConsNaoEnc.asmx?wsdl";
                    break;
            }

            return wsdl;
        }

        /// <summary>
        /// Adds nothing to the private builder, so callers get the same Wsdl, including the
        /// unassigned Url for unmatched operations.
        /// </summary>
        public static Wsdl GetWsdlAndWebservice(Ambiente ambiente, TipoOperacaoMDFe tipoOperacao)
            => GetUrlWsdlAndServiceName(ambiente, tipoOperacao);
    }
}
