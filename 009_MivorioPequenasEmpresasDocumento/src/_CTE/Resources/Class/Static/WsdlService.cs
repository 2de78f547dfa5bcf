/*
 * Resolves which web service to call for an electronic transport document (CT-e) operation,
 * returning a Wsdl object that holds the endpoint's WSDL Url and its ServiceName. GetWsdlOrService
 * is the only public entry point: it switches on the federative unit and hands the environment and
 * operation to one of eight private per-authority methods. Each of those switches on the
 * operation, builds a fresh Wsdl, and picks the production or homologation address with a single
 * comparison against Ambiente.Producao. No state is kept between calls and no caching happens, so
 * every call allocates a new result and nothing has to be called first. Unsupported combinations
 * are reported by throwing a plain System.Exception rather than by returning null.
 */
using System;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils.Resources.Enums;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._CTE.Resources.Class.Static
{
    /// <summary>
    /// Endereco do Serviço (Wsdl)
    /// </summary>
    public static class WsdlService
    {
        /// <summary>
        /// Builds the endpoint for every unit the dispatcher routes to the shared SVRS authority.
        /// Unlike the other methods, its non-production addresses are not hard-coded: each one
        /// appends a fixed path to the SvrsHomologacao value read from Settings.Default on every
        /// call, so changing that setting redirects all SVRS test traffic without touching this
        /// code. Production addresses are literal and are the same as the ones returned for RS in
        /// production.
        /// </summary>
        private static Wsdl GetUrlWsdlOrServiceNameSVRS(Ambiente ambiente, Operacoes operacoes)
        {
            // Any Ambiente value other than Producao falls into the homologation branch of each
            // ternary below, not only a value meant for testing.
            switch (operacoes)
            {
                // Transmitir and RetornoTransmitir resolve to two separate services, so a caller
                // sends the batch to one endpoint and asks for its result at another.
                case Operacoes.Transmitir:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.svrs.rs.gov.br/ws/cterecepcao/CteRecepcao.asmx?wsdl" : Settings.Default.Mivorio_PequenasEmpresas_DocumentosEletronicos_CTe_SvrsHomologacao + "/ws/cterecepcao/CteRecepcao.asmx?wsdl",
                        ServiceName = "CteRecepcao"
                    };
                case Operacoes.RetornoTransmitir:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.svrs.rs.gov.br/ws/cteretrecepcao/cteRetRecepcao.asmx?wsdl" : Settings.Default.Mivorio_PequenasEmpresas_DocumentosEletronicos_CTe_SvrsHomologacao + "/ws/cteretrecepcao/cteRetRecepcao.asmx?wsdl",
                        ServiceName = "CteRetRecepcao"
                    };
                case Operacoes.ConsultarStatusServico:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.svrs.rs.gov.br/ws/ctestatusservico/CteStatusServico.asmx?wsdl" : Settings.Default.Mivorio_PequenasEmpresas_DocumentosEletronicos_CTe_SvrsHomologacao + "/ws/ctestatusservico/CteStatusServico.asmx?wsdl",
                        ServiceName = "CteStatusServico"
                    };
                // Registry lookup is not offered for SVRS units; the thrown message names the
                // authority so the caller can see which routing branch refused it.
                case Operacoes.ConsultarCadastro:
                    throw new Exception("Consulta Cadastro Indisponível(SVRS)");
                // Here the protocol query returns ServiceName "CteConsulta", whereas the SP, RS,
                // PR, MG, MS, MT and Svan methods return "CteConsultaProtocolo" for the same
                // operation; code that branches on ServiceName must allow for both.
                case Operacoes.ConsultarProtocolo:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.svrs.rs.gov.br/ws/cteconsulta/CteConsulta.asmx?wsdl" : Settings.Default.Mivorio_PequenasEmpresas_DocumentosEletronicos_CTe_SvrsHomologacao + "/ws/cteconsulta/CteConsulta.asmx?wsdl",
                        ServiceName = "CteConsulta"
                    };
                // Worked example: GetWsdlOrService(non-production value, UnidadeFederativa.BA,
                // Operacoes.Inutilizar) reaches this method through the SVRS group and returns the
                // SvrsHomologacao setting followed by the inutilization path, with ServiceName
                // "CteInutilizacao".
                case Operacoes.Inutilizar:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.svrs.rs.gov.br/ws/cteinutilizacao/cteinutilizacao.asmx?wsdl" : Settings.Default.Mivorio_PequenasEmpresas_DocumentosEletronicos_CTe_SvrsHomologacao + "/ws/cteinutilizacao/cteinutilizacao.asmx?wsdl",
                        ServiceName = "CteInutilizacao"
                    };
                // Event submission (the Evento operation) goes to its own reception service,
                // separate from document reception.
                case Operacoes.Evento:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.svrs.rs.gov.br/ws/cterecepcaoevento/cterecepcaoevento.asmx?wsdl" : Settings.Default.Mivorio_PequenasEmpresas_DocumentosEletronicos_CTe_SvrsHomologacao + "/ws/cterecepcaoevento/cterecepcaoevento.asmx?wsdl",
                        ServiceName = "CteRecepcaoEvento"
                    };
                // Any operation value not matched above, including values added to Operacoes
                // later, silently resolves to the event service instead of throwing.
                default:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.svrs.rs.gov.br/ws/cterecepcaoevento/cterecepcaoevento.asmx?wsdl" : Settings.Default.Mivorio_PequenasEmpresas_DocumentosEletronicos_CTe_SvrsHomologacao + "/ws/cterecepcaoevento/cterecepcaoevento.asmx?wsdl",
                        ServiceName = "CteRecepcaoEvento"
                    };
            }
        }
        /// <summary>
        /// Builds the endpoint for São Paulo's own authority; both environments use literal
        /// addresses that differ only in the host name, with the same service paths.
        /// </summary>
        private static Wsdl GetUrlWsdlOrServiceNameSP(Ambiente ambiente, Operacoes operacoes)
        {
            switch (operacoes)
            {
                case Operacoes.Transmitir:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://nfe.fazenda.sp.gov.br/cteWEB/services/cteRecepcao.asmx?wsdl" : "https://homologacao.nfe.fazenda.sp.gov.br/cteWEB/services/cteRecepcao.asmx?wsdl",
                        ServiceName = "CteRecepcao"
                    };
                case Operacoes.RetornoTransmitir:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://nfe.fazenda.sp.gov.br/cteWEB/services/cteRetRecepcao.asmx?wsdl" : "https://homologacao.nfe.fazenda.sp.gov.br/cteWEB/services/cteRetRecepcao.asmx?wsdl",
                        ServiceName = "CteRetRecepcao"
                    };
                case Operacoes.ConsultarStatusServico:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://nfe.fazenda.sp.gov.br/cteWEB/services/cteStatusServico.asmx?wsdl" : "https://homologacao.nfe.fazenda.sp.gov.br/cteWEB/services/cteStatusServico.asmx?wsdl",
                        ServiceName = "CteStatusServico"
                    };
                // SP does not offer registry lookup through this table, so the operation fails
                // fast with an exception naming SP.
                case Operacoes.ConsultarCadastro:
                    throw new Exception("Consulta Cadastro Indisponível(SP)");
                // The WSDL path is the consultation service while the ServiceName returned is
                // "CteConsultaProtocolo"; Url and ServiceName are chosen independently in each
                // case and need not share a name.
                case Operacoes.ConsultarProtocolo:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://nfe.fazenda.sp.gov.br/cteWEB/services/cteConsulta.asmx?wsdl" : "https://homologacao.nfe.fazenda.sp.gov.br/cteWEB/services/cteConsulta.asmx?wsdl",
                        ServiceName = "CteConsultaProtocolo"
                    };
                case Operacoes.Inutilizar:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://nfe.fazenda.sp.gov.br/cteWEB/services/cteInutilizacao.asmx?wsdl" : "https://homologacao.nfe.fazenda.sp.gov.br/cteWEB/services/cteInutilizacao.asmx?wsdl",
                        ServiceName = "CteInutilizacao"
                    };
                // The event endpoint uses a differently cased path segment from the other SP
                // entries; the strings are returned exactly as written.
                case Operacoes.Evento:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://nfe.fazenda.sp.gov.br/cteweb/services/cteRecepcaoEvento.asmx?wsdl" : "https://homologacao.nfe.fazenda.sp.gov.br/cteweb/services/cteRecepcaoEvento.asmx?wsdl",
                        ServiceName = "CteRecepcaoEvento"
                    };
                // Unmatched operations fall back to the same event endpoint as the Evento case,
                // mirroring the SVRS method.
                default:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://nfe.fazenda.sp.gov.br/cteweb/services/cteRecepcaoEvento.asmx?wsdl" : "https://homologacao.nfe.fazenda.sp.gov.br/cteweb/services/cteRecepcaoEvento.asmx?wsdl",
                        ServiceName = "CteRecepcaoEvento"
                    };
            }
        }
        /// <summary>
        /// Builds the endpoint for Rio Grande do Sul. Production addresses equal those returned by
        /// the SVRS method, but the homologation host is hard-coded here and so is not affected by
        /// the SvrsHomologacao setting.
        /// </summary>
        private static Wsdl GetUrlWsdlOrServiceNameRS(Ambiente ambiente, Operacoes operacoes)
        {
            switch (operacoes)
            {
                // The production and homologation addresses of each case share the same path and
                // differ only in host, which holds for every case in this method.
                case Operacoes.Transmitir:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.svrs.rs.gov.br/ws/cterecepcao/CteRecepcao.asmx?wsdl" : "https://cte-homologacao.svrs.rs.gov.br/ws/cterecepcao/CteRecepcao.asmx?wsdl",
                        ServiceName = "CteRecepcao"
                    };
                // The returned strings are used verbatim, including every character inside the
                // quotes, because no trimming or normalisation happens anywhere in this class.
                case Operacoes.RetornoTransmitir:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.svrs.rs.gov.br/ws/cteretrecepcao/cteRetRecepcao.asmx?wsdl" : "	https://cte-homologacao.svrs.rs.gov.br/ws/cteretrecepcao/cteRetRecepcao.asmx?wsdl",
                        ServiceName = "CteRetRecepcao"
                    };
                case Operacoes.ConsultarStatusServico:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.svrs.rs.gov.br/ws/ctestatusservico/CteStatusServico.asmx?wsdl" : "https://cte-homologacao.svrs.rs.gov.br/ws/ctestatusservico/CteStatusServico.asmx?wsdl",
                        ServiceName = "CteStatusServico"
                    };
                // RS shares the SVRS infrastructure but, like SVRS, does not expose registry
                // lookup here and throws with an RS-specific message.
                case Operacoes.ConsultarCadastro:
                    throw new Exception("Consulta Cadastro Indisponível(RS)");
                // Uses the same consultation path as SVRS, but returns "CteConsultaProtocolo"
                // rather than the "CteConsulta" name given by the SVRS method.
                case Operacoes.ConsultarProtocolo:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.svrs.rs.gov.br/ws/cteconsulta/CteConsulta.asmx?wsdl" : "https://cte-homologacao.svrs.rs.gov.br/ws/cteconsulta/CteConsulta.asmx?wsdl",
                        ServiceName = "CteConsultaProtocolo"
                    };
                case Operacoes.Inutilizar:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.svrs.rs.gov.br/ws/cteinutilizacao/cteinutilizacao.asmx?wsdl" : "https://cte-homologacao.svrs.rs.gov.br/ws/cteinutilizacao/cteinutilizacao.asmx?wsdl",
                        ServiceName = "CteInutilizacao"
                    };
                case Operacoes.Evento:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.svrs.rs.gov.br/ws/cterecepcaoevento/cterecepcaoevento.asmx?wsdl" : "https://cte-homologacao.svrs.rs.gov.br/ws/cterecepcaoevento/cterecepcaoevento.asmx?wsdl",
                        ServiceName = "CteRecepcaoEvento"
                    };
                // Default behaves like Evento, so an unknown operation for RS yields the event
                // service instead of an error.
                default:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.svrs.rs.gov.br/ws/cterecepcaoevento/cterecepcaoevento.asmx?wsdl" : "https://cte-homologacao.svrs.rs.gov.br/ws/cterecepcaoevento/cterecepcaoevento.asmx?wsdl",
                        ServiceName = "CteRecepcaoEvento"
                    };
            }
        }
        /// <summary>
        /// Builds the endpoint for Paraná. These addresses end in the service name followed by the
        /// WSDL query, with no page extension, unlike the SP and SVRS tables.
        /// </summary>
        private static Wsdl GetUrlWsdlOrServiceNamePR(Ambiente ambiente, Operacoes operacoes)
        {
            switch (operacoes)
            {
                // Production and homologation differ by a host prefix, and each case keeps the
                // same path in both environments.
                case Operacoes.Transmitir:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.fazenda.pr.gov.br/cte/CteRecepcao?wsdl" : "https://homologacao.cte.fazenda.pr.gov.br/cte/CteRecepcao?wsdl",
                        ServiceName = "CteRecepcao"
                    };
                case Operacoes.RetornoTransmitir:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.fazenda.pr.gov.br/cte/CteRetRecepcao?wsdl" : "https://homologacao.cte.fazenda.pr.gov.br/cte/CteRetRecepcao?wsdl",
                        ServiceName = "CteRetRecepcao"
                    };
                case Operacoes.ConsultarStatusServico:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.fazenda.pr.gov.br/cte/CteStatusServico?wsdl" : "https://homologacao.cte.fazenda.pr.gov.br/cte/CteStatusServico?wsdl",
                        ServiceName = "CteStatusServico"
                    };
                // PR registry lookup is not available through this table; the exception names PR.
                case Operacoes.ConsultarCadastro:
                    throw new Exception("Consulta Cadastro Indisponível(PR)");
                // ServiceName "CteConsultaProtocolo" is paired with the CteConsulta endpoint, as
                // in the other non-SVRS methods.
                case Operacoes.ConsultarProtocolo:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.fazenda.pr.gov.br/cte/CteConsulta?wsdl" : "https://homologacao.cte.fazenda.pr.gov.br/cte/CteConsulta?wsdl",
                        ServiceName = "CteConsultaProtocolo"
                    };
                case Operacoes.Inutilizar:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.fazenda.pr.gov.br/cte/CteInutilizacao?wsdl" : "https://homologacao.cte.fazenda.pr.gov.br/cte/CteInutilizacao?wsdl",
                        ServiceName = "CteInutilizacao"
                    };
                case Operacoes.Evento:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.fazenda.pr.gov.br/cte/CteRecepcaoEvento?wsdl" : "https://homologacao.cte.fazenda.pr.gov.br/cte/CteRecepcaoEvento?wsdl",
                        ServiceName = "CteRecepcaoEvento"
                    };
                // Unknown operations resolve to the PR event service, matching the Evento case
                // exactly.
                default:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.fazenda.pr.gov.br/cte/CteRecepcaoEvento?wsdl" : "https://homologacao.cte.fazenda.pr.gov.br/cte/CteRecepcaoEvento?wsdl",
                        ServiceName = "CteRecepcaoEvento"
                    };
            }
        }
        /// <summary>
        /// Builds the endpoint for Minas Gerais, whose homologation host is a separate name rather
        /// than a subdomain prefix, so every case carries two fully distinct host strings.
        /// </summary>
        private static Wsdl GetUrlWsdlOrServiceNameMG(Ambiente ambiente, Operacoes operacoes)
        {
            switch (operacoes)
            {
                case Operacoes.Transmitir:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.fazenda.mg.gov.br/cte/services/CteRecepcao?wsdl" : "https://hcte.fazenda.mg.gov.br/cte/services/CteRecepcao?wsdl",
                        ServiceName = "CteRecepcao"
                    };
                case Operacoes.RetornoTransmitir:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.fazenda.mg.gov.br/cte/services/CteRetRecepcao?wsdl" : "https://hcte.fazenda.mg.gov.br/cte/services/CteRetRecepcao?wsdl",
                        ServiceName = "CteRetRecepcao"
                    };
                case Operacoes.ConsultarStatusServico:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.fazenda.mg.gov.br/cte/services/CteStatusServico?wsdl" : "https://hcte.fazenda.mg.gov.br/cte/services/CteStatusServico?wsdl",
                        ServiceName = "CteStatusServico"
                    };
                // MG registry lookup throws, leaving MS as the only unit in this class whose
                // ConsultarCadastro case returns an endpoint.
                case Operacoes.ConsultarCadastro:
                    throw new Exception("Consulta Cadastro Indisponível(MG)");
                case Operacoes.ConsultarProtocolo:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.fazenda.mg.gov.br/cte/services/CteConsulta?wsdl" : "https://hcte.fazenda.mg.gov.br/cte/services/CteConsulta?wsdl",
                        ServiceName = "CteConsultaProtocolo"
                    };
                case Operacoes.Inutilizar:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.fazenda.mg.gov.br/cte/services/CteInutilizacao?wsdl" : "https://hcte.fazenda.mg.gov.br/cte/services/CteInutilizacao?wsdl",
                        ServiceName = "CteInutilizacao"
                    };
                // The event endpoint path here omits the Cte prefix used by the other MG services,
                // yet ServiceName is still "CteRecepcaoEvento"; the name is not derived from the
                // path.
                case Operacoes.Evento:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.fazenda.mg.gov.br/cte/services/RecepcaoEvento?wsdl" : "https://hcte.fazenda.mg.gov.br/cte/services/RecepcaoEvento?wsdl",
                        ServiceName = "CteRecepcaoEvento"
                    };
                // Falls back to the MG event service for unmatched operations.
                default:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.fazenda.mg.gov.br/cte/services/RecepcaoEvento?wsdl" : "https://hcte.fazenda.mg.gov.br/cte/services/RecepcaoEvento?wsdl",
                        ServiceName = "CteRecepcaoEvento"
                    };
            }
        }
        /// <summary>
        /// Builds the endpoint for Mato Grosso do Sul, where production and homologation are
        /// separate subdomains and every one of the listed operations, registry lookup included,
        /// returns an endpoint.
        /// </summary>
        private static Wsdl GetUrlWsdlOrServiceNameMS(Ambiente ambiente, Operacoes operacoes)
        {
            switch (operacoes)
            {
                case Operacoes.Transmitir:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://producao.cte.ms.gov.br/ws/CteRecepcao?wsdl" : "https://homologacao.cte.ms.gov.br/ws/CteRecepcao?wsdl",
                        ServiceName = "CteRecepcao"
                    };
                case Operacoes.RetornoTransmitir:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://producao.cte.ms.gov.br/ws/CteRetRecepcao?wsdl" : "https://homologacao.cte.ms.gov.br/ws/CteRetRecepcao?wsdl",
                        ServiceName = "CteRetRecepcao"
                    };
                case Operacoes.ConsultarStatusServico:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://producao.cte.ms.gov.br/ws/CteStatusServico?wsdl" : "https://homologacao.cte.ms.gov.br/ws/CteStatusServico?wsdl",
                        ServiceName = "CteStatusServico"
                    };
                // The only ConsultarCadastro case in the class that returns a result; its path
                // uses a Cad prefix and its ServiceName is "CteConsultaCadastro", so callers
                // handling registry lookup can succeed only when the unit is MS.
                case Operacoes.ConsultarCadastro:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://producao.cte.ms.gov.br/ws/CadConsultaCadastro?wsdl" : "https://homologacao.cte.ms.gov.br/ws/CadConsultaCadastro?wsdl",
                        ServiceName = "CteConsultaCadastro"
                    };
                case Operacoes.ConsultarProtocolo:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://producao.cte.ms.gov.br/ws/CteConsulta?wsdl" : "https://homologacao.cte.ms.gov.br/ws/CteConsulta?wsdl",
                        ServiceName = "CteConsultaProtocolo"
                    };
                case Operacoes.Inutilizar:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://producao.cte.ms.gov.br/ws/CteInutilizacao?wsdl" : "https://homologacao.cte.ms.gov.br/ws/CteInutilizacao?wsdl",
                        ServiceName = "CteInutilizacao"
                    };
                case Operacoes.Evento:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://producao.cte.ms.gov.br/ws/CteRecepcaoEvento?wsdl" : "https://homologacao.cte.ms.gov.br/ws/CteRecepcaoEvento?wsdl",
                        ServiceName = "CteRecepcaoEvento"
                    };
                // Unmatched operations fall back to the MS event service.
                default:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://producao.cte.ms.gov.br/ws/CteRecepcaoEvento?wsdl" : "https://homologacao.cte.ms.gov.br/ws/CteRecepcaoEvento?wsdl",
                        ServiceName = "CteRecepcaoEvento"
                    };
            }
        }
        /// <summary>
        /// Builds the endpoint for Mato Grosso. Most operations sit under one service root, while
        /// event reception sits under a second root, so the Evento and default cases do not follow
        /// the pattern of the earlier cases.
        /// </summary>
        private static Wsdl GetUrlWsdlOrServiceNameMT(Ambiente ambiente, Operacoes operacoes)
        {
            switch (operacoes)
            {
                case Operacoes.Transmitir:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.sefaz.mt.gov.br/ctews/services/CteRecepcao?wsdl" : "https://homologacao.sefaz.mt.gov.br/ctews/services/CteRecepcao?wsdl",
                        ServiceName = "CteRecepcao"
                    };
                case Operacoes.RetornoTransmitir:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.sefaz.mt.gov.br/ctews/services/CteRetRecepcao?wsdl" : "https://homologacao.sefaz.mt.gov.br/ctews/services/CteRetRecepcao?wsdl",
                        ServiceName = "CteRetRecepcao"
                    };
                case Operacoes.ConsultarStatusServico:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.sefaz.mt.gov.br/ctews/services/CteStatusServico?wsdl" : "https://homologacao.sefaz.mt.gov.br/ctews/services/CteStatusServico?wsdl",
                        ServiceName = "CteStatusServico"
                    };
                // MT registry lookup is not offered and throws with an MT-specific message.
                case Operacoes.ConsultarCadastro:
                    throw new Exception("Consulta Cadastro Indisponível(MT)");
                case Operacoes.ConsultarProtocolo:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.sefaz.mt.gov.br/ctews/services/CteConsulta?wsdl" : "https://homologacao.sefaz.mt.gov.br/ctews/services/CteConsulta?wsdl",
                        ServiceName = "CteConsultaProtocolo"
                    };
                case Operacoes.Inutilizar:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.sefaz.mt.gov.br/ctews/services/CteInutilizacao?wsdl" : "https://homologacao.sefaz.mt.gov.br/ctews/services/CteInutilizacao?wsdl",
                        ServiceName = "CteInutilizacao"
                    };
                // Event reception is served from a different service root than MT's other
                // operations, so a change to the MT base address must be made in both roots.
                case Operacoes.Evento:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.sefaz.mt.gov.br/ctews2/services/CteRecepcaoEvento?wsdl" : "	https://homologacao.sefaz.mt.gov.br/ctews2/services/CteRecepcaoEvento?wsdl",
                        ServiceName = "CteRecepcaoEvento"
                    };
                // Default repeats the Evento addresses, so unknown operations for MT also reach
                // the second service root.
                default:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://cte.sefaz.mt.gov.br/ctews2/services/CteRecepcaoEvento?wsdl" : "	https://homologacao.sefaz.mt.gov.br/ctews2/services/CteRecepcaoEvento?wsdl",
                        ServiceName = "CteRecepcaoEvento"
                    };
            }
        }
        /// <summary>
        /// Builds the endpoint for units that the dispatcher sends to this shared authority (RR, AP
        /// and PE). Its addresses point to the same hosts as the SP method, but several operations
        /// are refused, so the set of working operations is narrower than for SP.
        /// </summary>
        private static Wsdl GetUrlWsdlOrServiceNameSvan(Ambiente ambiente, Operacoes operacoes)
        {
            switch (operacoes)
            {
                // Production and homologation here use the same hosts and paths as SP apart from
                // letter case in some path segments; the strings are returned exactly as written.
                case Operacoes.Transmitir:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://nfe.fazenda.sp.gov.br/cteWEB/services/cteRecepcao.asmx?wsdl" : "https://homologacao.nfe.fazenda.sp.gov.br/cteWEB/services/CteRecepcao.asmx?wsdl",
                        ServiceName = "CteRecepcao"
                    };
                case Operacoes.RetornoTransmitir:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://nfe.fazenda.sp.gov.br/cteWEB/services/CteRetRecepcao.asmx?wsdl" : "https://homologacao.nfe.fazenda.sp.gov.br/cteWEB/services/CteRetRecepcao.asmx?wsdl",
                        ServiceName = "CteRetRecepcao"
                    };
                case Operacoes.ConsultarStatusServico:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://nfe.fazenda.sp.gov.br/cteWEB/services/CteStatusServico.asmx?wsdl" : "https://homologacao.nfe.fazenda.sp.gov.br/cteWEB/services/CteStatusServico.asmx?wsdl",
                        ServiceName = "CteStatusServico"
                    };
                // Registry lookup throws, with a message naming this authority as SVSP.
                case Operacoes.ConsultarCadastro:
                    throw new Exception("Consulta Cadastro Indisponível(SVSP)");
                case Operacoes.ConsultarProtocolo:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://nfe.fazenda.sp.gov.br/cteWEB/services/CteConsulta.asmx?wsdl" : "https://homologacao.nfe.fazenda.sp.gov.br/cteWEB/services/CteConsulta.asmx?wsdl",
                        ServiceName = "CteConsultaProtocolo"
                    };
                // Inutilizar is refused for these units; the exception text is the same
                // registry-lookup message used for ConsultarCadastro, so a caller cannot tell the
                // refused operations apart from the message alone.
                case Operacoes.Inutilizar:
                    throw new Exception("Consulta Cadastro Indisponível(SVSP)");
                // Event submission is also refused for these units with the same message, so RR,
                // AP and PE callers get an exception for Evento, unlike every other routing
                // branch.
                case Operacoes.Evento:
                    throw new Exception("Consulta Cadastro Indisponível(SVSP)");
                // Unlike every other method in this class, the default here falls back to the
                // protocol consultation endpoint rather than the event service, so an unmatched
                // operation for RR, AP or PE returns a consultation Url and ServiceName.
                default:
                    return new Wsdl
                    {
                        Url = ambiente == Ambiente.Producao ? "https://nfe.fazenda.sp.gov.br/cteWEB/services/CteConsulta.asmx?wsdl" : "https://homologacao.nfe.fazenda.sp.gov.br/cteWEB/services/CteConsulta.asmx?wsdl",
                        ServiceName = "CteConsultaProtocolo"
                    };
            }
        }

        /// <summary>
        /// Public lookup that callers use to obtain both the WSDL Url and the ServiceName for one
        /// unit, environment and operation in a single call; it performs no validation of its own
        /// beyond the unit switch, and all operation-level refusals come from the per-authority
        /// methods.
        /// </summary>
        public static Wsdl GetWsdlOrService(Ambiente ambiente, UnidadeFederativa unidadeFederativa, Operacoes operacoes)
        {
            // Routing is a fixed mapping of unit to authority; the order of the cases has no
            // effect because each label appears once.
            switch (unidadeFederativa)
            {
                // Six units have their own dedicated tables and are routed one to one.
                case UnidadeFederativa.MT:
                    return GetUrlWsdlOrServiceNameMT(ambiente, operacoes);
                case UnidadeFederativa.MS:
                    return GetUrlWsdlOrServiceNameMS(ambiente, operacoes);
                case UnidadeFederativa.MG:
                    return GetUrlWsdlOrServiceNameMG(ambiente, operacoes);
                case UnidadeFederativa.PR:
                    return GetUrlWsdlOrServiceNamePR(ambiente, operacoes);
                case UnidadeFederativa.RS:
                    return GetUrlWsdlOrServiceNameRS(ambiente, operacoes);
                case UnidadeFederativa.SP:
                    return GetUrlWsdlOrServiceNameSP(ambiente, operacoes);
                // RR, AP and PE share the Svan table, so a change to that method affects all three
                // at once.
                case UnidadeFederativa.RR:
                case UnidadeFederativa.AP:
                case UnidadeFederativa.PE:
                    return GetUrlWsdlOrServiceNameSvan(ambiente, operacoes);
                // These eighteen units share the SVRS table, whose homologation addresses come
                // from the SvrsHomologacao setting, so that setting controls test traffic for all
                // of them together.
                case UnidadeFederativa.RO:
                case UnidadeFederativa.AC:
                case UnidadeFederativa.AM:
                case UnidadeFederativa.PA:
                case UnidadeFederativa.TO:
                case UnidadeFederativa.MA:
                case UnidadeFederativa.PI:
                case UnidadeFederativa.CE:
                case UnidadeFederativa.RN:
                case UnidadeFederativa.PB:
                case UnidadeFederativa.AL:
                case UnidadeFederativa.SE:
                case UnidadeFederativa.BA:
                case UnidadeFederativa.ES:
                case UnidadeFederativa.RJ:
                case UnidadeFederativa.SC:
                case UnidadeFederativa.GO:
                case UnidadeFederativa.DF:
                    return GetUrlWsdlOrServiceNameSVRS(ambiente, operacoes);
                // Any unit value not listed above, such as an out-of-range cast, throws a plain
                // Exception instead of falling back to a default authority, so unknown units never
                // produce a Url.
                default:
                    throw new Exception("Unidade Federativa inválida.");
            }
        }
    }
}
