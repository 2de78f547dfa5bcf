/*
 * Picks the web service endpoint and service name for an electronic invoice request from three
 * inputs: the environment, the federative unit and the operation. GetWsdlAndWebservice is the only
 * public entry point. It switches on the unit and passes the environment and operation to one of
 * thirteen private table methods: eleven serve a single unit each, and two are shared by groups of
 * units. Each table method builds a Wsdl whose ServiceName is the operation enum's name, then
 * picks its Url with a switch on the operation and a production-or-not test on the environment.
 * The class keeps no state between calls, so calls can come in any order and repeat freely.
 */
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Class;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Enums;
using Mivorio.PequenasEmpresas.Utils.Resources.Enums;
using Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFE.Resources.Class.Static
{
    /// <summary>
    /// The class has no fields, only lookup methods. Adding a unit takes a new table method plus a
    /// case in GetWsdlAndWebservice. Adding an operation takes a new case in every table method
    /// whose unit should answer it; if a table is skipped, that unit silently returns a Wsdl
    /// without a Url for the new operation.
    /// </summary>
    public static class WsdlService
    {
        /// <summary>
        /// Lookup table for SP. It answers seven operations: RecepcaoEvento, NfeConsultaCadastro,
        /// NfeInutilizacao, NfeConsultaProtocolo, NfeStatusServico, NFeAutorizacao and
        /// NFeRetAutorizacao. NfeRecepcao, NfeRetRecepcao, NfeDownloadNF and NfeConsultaDest have
        /// no case here. For those, the returned Wsdl carries a ServiceName but this method assigns
        /// it no Url.
        /// </summary>
        private static Wsdl GetUrlWsdlAndServiceNameSP(Ambiente ambiente, TipoOperacao tipoOperacao)
        {
            // ServiceName comes from the enum member's name, not from the endpoint path.
            // TipoOperacao.NFeAutorizacao gives "NFeAutorizacao" here and in every other table,
            // whatever the environment, even where the path spells the service differently.
            // Renaming an enum member therefore changes this value for every unit at once.
            var retorno = new Wsdl {ServiceName = tipoOperacao.ToString()};
            // The switch has no default, so an operation without a case falls through to the
            // return with Url never assigned by this method. Callers cannot tell "unsupported
            // here" from the return value being null; they must check Url.
            switch (tipoOperacao)
            {
                // The order of cases has no effect on the result: C# matches a switch on value,
                // and every case ends in break, so no case falls into the next. Reordering cases
                // is safe.
                case TipoOperacao.RecepcaoEvento:
                    // Only Ambiente.Producao selects the first literal; any other Ambiente value
                    // selects the second. For example, Ambiente.Producao with
                    // TipoOperacao.RecepcaoEvento gets the first string, and every non-production
                    // value gets the second. There is no third outcome, even if the Ambiente enum
                    // gains members.
                    retorno.Url = ambiente == Ambiente.Producao 
                        ? "https://nfe.fazenda.sp.gov.br/ws/recepcaoevento.asmx?wsdl" 
                        : "https://homologacao.nfe.fazenda.sp.gov.br/ws/recepcaoevento.asmx?wsdl" ;
                    break;
                case TipoOperacao.NfeConsultaCadastro:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.sp.gov.br/ws/cadconsultacadastro2.asmx"
                        : "https://homologacao.nfe.fazenda.sp.gov.br/ws/cadconsultacadastro2.asmx?wsdl";
                    break;
                case TipoOperacao.NfeInutilizacao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.sp.gov.br/ws/nfeinutilizacao2.asmx?wsdl"
                        : "https://homologacao.nfe.fazenda.sp.gov.br/ws/nfeinutilizacao2.asmx?wsdl";
                    break;
                case TipoOperacao.NfeConsultaProtocolo:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.sp.gov.br/ws/nfeconsulta2.asmx?wsdl"
                        : "https://homologacao.nfe.fazenda.sp.gov.br/ws/nfeconsulta2.asmx?wsdl";
                    break;
                // Status-service lookups follow the same two-way pattern. A caller checking
                // availability before sending must do a separate lookup for the operation it
                // actually sends, since each operation has its own endpoint.
                case TipoOperacao.NfeStatusServico:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.sp.gov.br/ws/nfestatusservico2.asmx?wsdl"
                        : "https://homologacao.nfe.fazenda.sp.gov.br/ws/nfestatusservico2.asmx?wsdl";
                    break;
                // Authorization and its return query are separate cases with separate endpoints.
                // Resolving one gives nothing about the other, so a caller that needs both makes
                // two lookups: one with NFeAutorizacao and one with NFeRetAutorizacao.
                case TipoOperacao.NFeAutorizacao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.sp.gov.br/ws/nfeautorizacao.asmx?wsdl"
                        : "https://homologacao.nfe.fazenda.sp.gov.br/ws/nfeautorizacao.asmx?wsdl";
                    break;
                 case TipoOperacao.NFeRetAutorizacao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.sp.gov.br/ws/nferetautorizacao.asmx?wsdl"
                        : "https://homologacao.nfe.fazenda.sp.gov.br/ws/nferetautorizacao.asmx?wsdl";
                    break;
            }
            // The object is returned whether or not a case matched. This method never returns
            // null, because retorno is created before the switch.
            return retorno;
        }

        /// <summary>
        /// Lookup table for RS. It answers nine operations: RecepcaoEvento, NfeDownloadNF,
        /// NfeConsultaDest, NfeConsultaCadastro, NfeInutilizacao, NfeConsultaProtocolo,
        /// NfeStatusServico, NFeAutorizacao and NFeRetAutorizacao. It is the only table with a
        /// NfeConsultaDest case. It is one of three, with CE and the Svan table, that map
        /// NfeDownloadNF. NfeRecepcao and NfeRetRecepcao are absent.
        /// </summary>
        private static Wsdl GetUrlWsdlAndServiceNameRS(Ambiente ambiente, TipoOperacao tipoOperacao)
        {
            var retorno = new Wsdl {ServiceName = tipoOperacao.ToString()};
            switch (tipoOperacao)
            {
                case TipoOperacao.RecepcaoEvento:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefazrs.rs.gov.br/ws/recepcaoevento/recepcaoevento.asmx?wsdl"
                        : "https://nfe-homologacao.sefazrs.rs.gov.br/ws/recepcaoevento/recepcaoevento.asmx?wsdl";
                    break;
                // NfeDownloadNF exists in just three tables: this one, CE's and the Svan table.
                // For any other unit, the same request comes back with no Url assigned.
                case TipoOperacao.NfeDownloadNF:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefazrs.rs.gov.br/ws/nfeDownloadNF/nfeDownloadNF.asmx?wsdl"
                        : "https://nfe-homologacao.sefazrs.rs.gov.br/ws/nfeDownloadNF/nfeDownloadNF.asmx?wsdl";
                    break;
                // NfeConsultaDest is mapped nowhere else in the class. For any unit other than RS,
                // a NfeConsultaDest lookup yields a Wsdl whose only assigned member is
                // ServiceName.
                case TipoOperacao.NfeConsultaDest:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefazrs.rs.gov.br/ws/nfeConsultaDest/nfeConsultaDest.asmx?wsdl"
                        : "https://nfe-homologacao.sefazrs.rs.gov.br/ws/nfeConsultaDest/nfeConsultaDest.asmx?wsdl";
                    break;
                case TipoOperacao.NfeConsultaCadastro:
                    // Both branches of this conditional hold the same string, so for RS the
                    // cadastro lookup gives one result whatever the environment. Changing one
                    // branch alone would make the two environments differ for the first time.
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://cad.sefazrs.rs.gov.br/ws/cadconsultacadastro/cadconsultacadastro2.asmx?wsdl"
                        : "https://cad.sefazrs.rs.gov.br/ws/cadconsultacadastro/cadconsultacadastro2.asmx?wsdl";
                    break;
                case TipoOperacao.NfeInutilizacao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefazrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao2.asmx?wsdl"
                        : "https://nfe-homologacao.sefazrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao2.asmx?wsdl";
                    break;
                // The paths in this table mix letter case across entries, and each entry is a
                // separate literal. A change to one entry does not carry to the others; edit each
                // literal on its own.
                case TipoOperacao.NfeConsultaProtocolo:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefazrs.rs.gov.br/ws/NfeConsulta/NfeConsulta2.asmx?wsdl"
                        : "https://nfe-homologacao.sefazrs.rs.gov.br/ws/NfeConsulta/NfeConsulta2.asmx?wsdl";
                    break;
                case TipoOperacao.NfeStatusServico:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefazrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico2.asmx?wsdl"
                        : "https://nfe-homologacao.sefazrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico2.asmx?wsdl";
                    break;
                case TipoOperacao.NFeAutorizacao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefazrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao.asmx?wsdl"
                        : "https://nfe-homologacao.sefazrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao.asmx?wsdl";
                    break;
                case TipoOperacao.NFeRetAutorizacao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefazrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao.asmx?wsdl"
                        : "https://nfe-homologacao.sefazrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao.asmx?wsdl";
                    break;
                }
            return retorno;
        }

        /// <summary>
        /// Lookup table for PR. It answers nine operations: NfeRecepcao, NfeRetRecepcao,
        /// NfeInutilizacao, NfeConsultaProtocolo, NfeStatusServico, NfeConsultaCadastro,
        /// RecepcaoEvento, NFeAutorizacao and NFeRetAutorizacao. NfeDownloadNF and NfeConsultaDest
        /// are absent. The same nine-operation set appears in the MT, MS, MG, GO, BA and AM tables.
        /// </summary>
        private static Wsdl GetUrlWsdlAndServiceNamePR(Ambiente ambiente, TipoOperacao tipoOperacao)
        {
            var retorno = new Wsdl { ServiceName = tipoOperacao.ToString() };
            switch (tipoOperacao)
            {
                // The NfeRecepcao and NfeRetRecepcao entries differ in host and in the trailing
                // version number of the path from the remaining PR entries. A change to the PR
                // base address has to be made separately in both groups.
                case TipoOperacao.NfeRecepcao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe2.fazenda.pr.gov.br/nfe/NFeRecepcao2?wsdl"
                        : "https://homologacao.nfe2.fazenda.pr.gov.br/nfe/NFeRecepcao2?wsdl";
                    break;
                case TipoOperacao.NfeRetRecepcao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe2.fazenda.pr.gov.br/nfe/NFeRetRecepcao2?wsdl"
                        : "https://homologacao.nfe2.fazenda.pr.gov.br/nfe/NFeRetRecepcao2?wsdl";
                    break;
                // From here to the end of this switch, the PR entries share one host and one
                // version number in the path. They still differ in the final path segment, so each
                // literal is independent.
                case TipoOperacao.NfeInutilizacao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.pr.gov.br/nfe/NFeInutilizacao3?wsdl"
                        : "https://homologacao.nfe.fazenda.pr.gov.br/nfe/NFeInutilizacao3?wsdl";
                    break;
                case TipoOperacao.NfeConsultaProtocolo:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.pr.gov.br/nfe/NFeConsulta3?wsdl"
                        : "https://homologacao.nfe.fazenda.pr.gov.br/nfe/NFeConsulta3?wsdl";
                    break;
                case TipoOperacao.NfeStatusServico:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.pr.gov.br/nfe/NFeStatusServico3?wsdl"
                        : "https://homologacao.nfe.fazenda.pr.gov.br/nfe/NFeStatusServico3?wsdl";
                    break;
                // In this table the cadastro entry has distinct production and non-production
                // strings, unlike the cadastro entries for RS, PE and the Svrs table, where both
                // branches are equal.
                case TipoOperacao.NfeConsultaCadastro:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.pr.gov.br/nfe/CadConsultaCadastro2?wsdl"
                        : "https://homologacao.nfe.fazenda.pr.gov.br/nfe/CadConsultaCadastro2?wsdl";
                    break;
                case TipoOperacao.RecepcaoEvento:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.pr.gov.br/nfe/NFeRecepcaoEvento?wsdl"
                        : "https://homologacao.nfe.fazenda.pr.gov.br/nfe/NFeRecepcaoEvento?wsdl";
                    break;
                case TipoOperacao.NFeAutorizacao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.pr.gov.br/nfe/NFeAutorizacao3?wsdl"
                        : "https://homologacao.nfe.fazenda.pr.gov.br/nfe/NFeAutorizacao3?wsdl";
                    break;
                case TipoOperacao.NFeRetAutorizacao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.pr.gov.br/nfe/NFeRetAutorizacao3?wsdl"
                        : "https://homologacao.nfe.fazenda.pr.gov.br/nfe/NFeRetAutorizacao3?wsdl";
                    break;
                
            }
            return retorno;
        }

        /// <summary>
        /// Lookup table for PE. It answers eight operations: RecepcaoEvento, NFeAutorizacao,
        /// NFeRetAutorizacao, NfeConsultaProtocolo, NfeStatusServico, NfeConsultaCadastro,
        /// NfeRecepcao and NfeInutilizacao. The PR, MT, MS, MG, GO, CE, BA and AM tables pair
        /// NfeRecepcao with NfeRetRecepcao; this one maps NfeRecepcao without it. A PE lookup for
        /// NfeRetRecepcao therefore returns a Wsdl with no Url assigned here, as do NfeDownloadNF
        /// and NfeConsultaDest.
        /// </summary>
        private static Wsdl GetUrlWsdlAndServiceNamePE(Ambiente ambiente, TipoOperacao tipoOperacao)
        {
            var retorno = new Wsdl { ServiceName = tipoOperacao.ToString() };
            switch (tipoOperacao)
            {
                case TipoOperacao.RecepcaoEvento:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.pe.gov.br/nfe-service/services/RecepcaoEvento?wsdl"
                        : "https://nfehomolog.sefaz.pe.gov.br/nfe-service/services/RecepcaoEvento?wsdl" ;
                    break;
                case TipoOperacao.NFeAutorizacao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.pe.gov.br/nfe-service/services/NfeAutorizacao?wsdl"
                        : "https://nfehomolog.sefaz.pe.gov.br/nfe-service/services/NfeAutorizacao?wsdl";
                    break;
                case TipoOperacao.NFeRetAutorizacao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.pe.gov.br/nfe-service/services/NfeRetAutorizacao?wsdl"
                        : "https://nfehomolog.sefaz.pe.gov.br/nfe-service/services/NfeRetAutorizacao?wsdl";
                    break;
                case TipoOperacao.NfeConsultaProtocolo:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.pe.gov.br/nfe-service/services/NfeConsulta2?wsdl"
                        : "https://nfehomolog.sefaz.pe.gov.br/nfe-service/services/NfeConsulta2?wsdl";
                    break;
                case TipoOperacao.NfeStatusServico:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.pe.gov.br/nfe-service/services/NfeStatusServico2?wsdl"
                        : "https://nfehomolog.sefaz.pe.gov.br/nfe-service/services/NfeStatusServico2?wsdl";
                    break;
                case TipoOperacao.NfeConsultaCadastro:
                    // Both branches hold the same string, so the PE cadastro lookup ignores the
                    // environment. Every other PE case picks between two different strings.
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.pe.gov.br/nfe-service/services/CadConsultaCadastro2?wsdl"
                        : "https://nfe.sefaz.pe.gov.br/nfe-service/services/CadConsultaCadastro2?wsdl";
                    break;
                // NfeRecepcao appears after the authorization cases in this table. This has no
                // effect on matching, since cases are selected by value.
                case TipoOperacao.NfeRecepcao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.pe.gov.br/nfe-service/services/NfeRecepcao2?wsdl"
                        : "https://nfehomolog.sefaz.pe.gov.br/nfe-service/services/NfeRecepcao2?wsdl";
                    break;
                case TipoOperacao.NfeInutilizacao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.pe.gov.br/nfe-service/services/NfeInutilizacao2?wsdl"
                        : "https://nfehomolog.sefaz.pe.gov.br/nfe-service/services/NfeInutilizacao2?wsdl";
                    break;
            }
            return retorno;
        }

        /// <summary>
        /// Lookup table for MT. It covers the same nine operations as the PR table. All nine
        /// entries share one path prefix per environment and differ only in the final segment, so
        /// the production and non-production hosts can each be changed by editing nine literals in
        /// the same way.
        /// </summary>
        private static Wsdl GetUrlWsdlAndServiceNameMT(Ambiente ambiente, TipoOperacao tipoOperacao)
        {
            var retorno = new Wsdl { ServiceName = tipoOperacao.ToString() };
            switch (tipoOperacao)
            {
                // NfeRecepcao and NfeRetRecepcao are kept here next to NFeAutorizacao and
                // NFeRetAutorizacao. A caller choosing between the two submission styles gets a
                // Url for either one from this table.
                case TipoOperacao.NfeRecepcao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.mt.gov.br/nfews/v2/services/NfeRecepcao2?wsdl"
                        : "https://homologacao.sefaz.mt.gov.br/nfews/v2/services/NfeRecepcao2?wsdl";
                    break;
                case TipoOperacao.NfeRetRecepcao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.mt.gov.br/nfews/v2/services/NfeRetRecepcao2?wsdl"
                        : "https://homologacao.sefaz.mt.gov.br/nfews/v2/services/NfeRetRecepcao2?wsdl";
                    break;
                case TipoOperacao.NfeInutilizacao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.mt.gov.br/nfews/v2/services/NfeInutilizacao2?wsdl"
                        : "https://homologacao.sefaz.mt.gov.br/nfews/v2/services/NfeInutilizacao2?wsdl";
                    break;
                case TipoOperacao.NfeConsultaProtocolo:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.mt.gov.br/nfews/v2/services/NfeConsulta2?wsdl"
                        : "https://homologacao.sefaz.mt.gov.br/nfews/v2/services/NfeConsulta2?wsdl";
                    break;
                case TipoOperacao.NfeStatusServico:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.mt.gov.br/nfews/v2/services/NfeStatusServico2?wsdl"
                        : "https://homologacao.sefaz.mt.gov.br/nfews/v2/services/NfeStatusServico2?wsdl";
                    break;
                case TipoOperacao.NfeConsultaCadastro:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.mt.gov.br/nfews/v2/services/CadConsultaCadastro2?wsdl"
                        : "https://homologacao.sefaz.mt.gov.br/nfews/v2/services/CadConsultaCadastro2?wsdl";
                    break;
                // Event reception shares the same prefix as the other MT entries. Its ServiceName
                // is "RecepcaoEvento" with no NFe prefix, because it comes from the enum member
                // name.
                case TipoOperacao.RecepcaoEvento:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.mt.gov.br/nfews/v2/services/RecepcaoEvento?wsdl"
                        : "https://homologacao.sefaz.mt.gov.br/nfews/v2/services/RecepcaoEvento?wsdl";
                    break;
                case TipoOperacao.NFeAutorizacao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.mt.gov.br/nfews/v2/services/NfeAutorizacao?wsdl"
                        : "https://homologacao.sefaz.mt.gov.br/nfews/v2/services/NfeAutorizacao?wsdl";
                    break;
                 case TipoOperacao.NFeRetAutorizacao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.mt.gov.br/nfews/v2/services/NfeRetAutorizacao?wsdl"
                        : "https://homologacao.sefaz.mt.gov.br/nfews/v2/services/NfeRetAutorizacao?wsdl";
                    break;
                
            }
            return retorno;
        }

        /// <summary>
        /// Lookup table for MS. It covers the nine operations of the PR and MT tables. The
        /// production and non-production strings differ in more than the host: the environment name
        /// is also part of the path. Switching an entry between environments means changing both
        /// the host part and the path part, not just one.
        /// </summary>
        private static Wsdl GetUrlWsdlAndServiceNameMS(Ambiente ambiente, TipoOperacao tipoOperacao)
        {
            var retorno = new Wsdl { ServiceName = tipoOperacao.ToString() };
            switch (tipoOperacao)
            {
                // RecepcaoEvento is listed first here and later in other tables. The listing order
                // carries no meaning.
                case TipoOperacao.RecepcaoEvento:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.ms.gov.br/producao/services2/RecepcaoEvento?wsdl"
                        : "https://homologacao.nfe.ms.gov.br/homologacao/services2/RecepcaoEvento?wsdl";
                    break;
                case TipoOperacao.NfeRecepcao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.ms.gov.br/producao/services2/NfeRecepcao2?wsdl"
                        : "https://homologacao.nfe.ms.gov.br/homologacao/services2/NfeRecepcao2?wsdl";
                    break;
                case TipoOperacao.NfeRetRecepcao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.ms.gov.br/producao/services2/NfeRetRecepcao2?wsdl"
                        : "https://homologacao.nfe.ms.gov.br/homologacao/services2/NfeRetRecepcao2?wsdl";
                    break;
                case TipoOperacao.NfeConsultaCadastro:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.ms.gov.br/producao/services2/CadConsultaCadastro2?wsdl"
                        : "https://homologacao.nfe.ms.gov.br/homologacao/services2/CadConsultaCadastro2?wsdl";
                    break;
                case TipoOperacao.NfeInutilizacao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.ms.gov.br/producao/services2/NfeInutilizacao2?wsdl"
                        : "https://homologacao.nfe.ms.gov.br/homologacao/services2/NfeInutilizacao2?wsdl";
                    break;
                case TipoOperacao.NfeConsultaProtocolo:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.ms.gov.br/producao/services2/NfeConsulta2?wsdl"
                        : "https://homologacao.nfe.ms.gov.br/homologacao/services2/NfeConsulta2?wsdl";
                    break;
                case TipoOperacao.NfeStatusServico:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.ms.gov.br/producao/services2/NfeStatusServico2?wsdl"
                        : "https://homologacao.nfe.ms.gov.br/homologacao/services2/NfeStatusServico2?wsdl";
                    break;
                case TipoOperacao.NFeAutorizacao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.ms.gov.br/producao/services2/NfeAutorizacao?wsdl"
                        : "https://homologacao.nfe.ms.gov.br/homologacao/services2/NfeAutorizacao?wsdl";
                    break;
                case TipoOperacao.NFeRetAutorizacao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.ms.gov.br/producao/services2/NfeRetAutorizacao?wsdl"
                        : "https://homologacao.nfe.ms.gov.br/homologacao/services2/NfeRetAutorizacao?wsdl";
                    break;

            }
            return retorno;
        }

        /// <summary>
        /// Lookup table for MG. It covers the same nine operations as PR, MT and MS. The production
        /// and non-production strings mostly share a path and differ in host. Each pair is still an
        /// independent literal, so they can drift apart; compare both sides when editing.
        /// </summary>
        private static Wsdl GetUrlWsdlAndServiceNameMG(Ambiente ambiente, TipoOperacao tipoOperacao)
        {
            var retorno = new Wsdl { ServiceName = tipoOperacao.ToString() };
            switch (tipoOperacao)
            {
                case TipoOperacao.RecepcaoEvento:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.mg.gov.br/nfe2/services/RecepcaoEvento?wsdl"
                        : "https://hnfe.fazenda.mg.gov.br/nfe2/services/RecepcaoEvento?wsdl";
                    break;
                // The cadastro segment is written in lower case here, while the other MG segments
                // use mixed case. The literal is used exactly as written, with no case normalising
                // in this method.
                case TipoOperacao.NfeConsultaCadastro:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.mg.gov.br/nfe2/services/cadconsultacadastro2?wsdl"
                        : "https://hnfe.fazenda.mg.gov.br/nfe2/services/cadconsultacadastro2?wsdl";
                    break;
                case TipoOperacao.NfeRecepcao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.mg.gov.br/nfe2/services/NfeRecepcao2?wsdl"
                        : "https://hnfe.fazenda.mg.gov.br/nfe2/services/NfeRecepcao2?wsdl";
                    break;
                case TipoOperacao.NfeRetRecepcao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.mg.gov.br/nfe2/services/NfeRetRecepcao2?wsdl"
                        : "https://hnfe.fazenda.mg.gov.br/nfe2/services/NfeRetRecepcao2?wsdl";
                    break;
                case TipoOperacao.NfeInutilizacao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.mg.gov.br/nfe2/services/NfeInutilizacao2?wsdl"
                        : "https://hnfe.fazenda.mg.gov.br/nfe2/services/NfeInutilizacao2?wsdl";
                    break;
                case TipoOperacao.NfeConsultaProtocolo:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.mg.gov.br/nfe2/services/NfeConsulta2?wsdl"
                        : "https://hnfe.fazenda.mg.gov.br/nfe2/services/NfeConsulta2?wsdl";
                    break;
                case TipoOperacao.NfeStatusServico:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.mg.gov.br/nfe2/services/NfeStatus2?wsdl"
                        : "https://hnfe.fazenda.mg.gov.br/nfe2/services/NfeStatusServico2?wsdl";
                    break;
                case TipoOperacao.NFeAutorizacao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.mg.gov.br/nfe2/services/NfeAutorizacao?wsdl"
                        : "https://hnfe.fazenda.mg.gov.br/nfe2/services/NfeAutorizacao?wsdl";
                    break;
                case TipoOperacao.NFeRetAutorizacao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.fazenda.mg.gov.br/nfe2/services/NfeRetAutorizacao?wsdl"
                        : "https://hnfe.fazenda.mg.gov.br/nfe2/services/NfeRetAutorizacao?wsdl";
                    break;
            }
            return retorno;
        }

        /// <summary>
        /// Lookup table for GO. It has the same nine-operation set as PR, MT, MS and MG. Every GO
        /// entry sits under one versioned path per environment, so a change to that path segment
        /// must be repeated in all nine cases and both branches of each.
        /// </summary>
        private static Wsdl GetUrlWsdlAndServiceNameGO(Ambiente ambiente, TipoOperacao tipoOperacao)
        {
            var retorno = new Wsdl { ServiceName = tipoOperacao.ToString() };
            switch (tipoOperacao)
            {
                case TipoOperacao.RecepcaoEvento:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.go.gov.br/nfe/services/v2/RecepcaoEvento?wsdl"
                        : "https://homolog.sefaz.go.gov.br/nfe/services/v2/RecepcaoEvento?wsdl";
                    break;
                // The older reception pair and the newer authorization pair both resolve for GO.
                // The choice between them rests entirely with the caller's TipoOperacao.
                case TipoOperacao.NfeRecepcao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.go.gov.br/nfe/services/v2/NfeRecepcao2?wsdl"
                        : "https://homolog.sefaz.go.gov.br/nfe/services/v2/NfeRecepcao2?wsdl";
                    break;
                case TipoOperacao.NfeRetRecepcao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.go.gov.br/nfe/services/v2/NfeRetRecepcao2?wsdl"
                        : "https://homolog.sefaz.go.gov.br/nfe/services/v2/NfeRetRecepcao2?wsdl";
                    break;
                case TipoOperacao.NfeInutilizacao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.go.gov.br/nfe/services/v2/NfeInutilizacao2?wsdl"
                        : "https://homolog.sefaz.go.gov.br/nfe/services/v2/NfeInutilizacao2?wsdl";
                    break;
                case TipoOperacao.NfeConsultaProtocolo:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.go.gov.br/nfe/services/v2/NfeConsulta2?wsdl"
                        : "https://homolog.sefaz.go.gov.br/nfe/services/v2/NfeConsulta2?wsdl";
                    break;
                case TipoOperacao.NfeStatusServico:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.go.gov.br/nfe/services/v2/NfeStatusServico2?wsdl"
                        : "https://homolog.sefaz.go.gov.br/nfe/services/v2/NfeStatusServico2?wsdl";
                    break;
                case TipoOperacao.NfeConsultaCadastro:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.go.gov.br/nfe/services/v2/CadConsultaCadastro2?wsdl"
                        : "https://homolog.sefaz.go.gov.br/nfe/services/v2/CadConsultaCadastro2?wsdl";
                    break;
                case TipoOperacao.NFeAutorizacao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.go.gov.br/nfe/services/v2/NfeAutorizacao?wsdl"
                        : "https://homolog.sefaz.go.gov.br/nfe/services/v2/NfeAutorizacao?wsdl";
                    break;
                case TipoOperacao.NFeRetAutorizacao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.go.gov.br/nfe/services/v2/NfeRetAutorizacao?wsdl"
                        : "https://homolog.sefaz.go.gov.br/nfe/services/v2/NfeRetAutorizacao?wsdl";
                    break;
            }
            return retorno;
        }

        /// <summary>
        /// Lookup table for CE. With ten operations it is the largest table: the nine of PR, MT,
        /// MS, MG and GO plus NfeDownloadNF. It is the only table that maps both NfeDownloadNF and
        /// the NfeRecepcao/NfeRetRecepcao pair. NfeConsultaDest is absent.
        /// </summary>
        private static Wsdl GetUrlWsdlAndServiceNameCE(Ambiente ambiente, TipoOperacao tipoOperacao)
        {
            var retorno = new Wsdl { ServiceName = tipoOperacao.ToString() };
            switch (tipoOperacao)
            {
                // CE entries share one path prefix per environment. Environments differ in host
                // only, so each pair differs by that host part.
                case TipoOperacao.RecepcaoEvento:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.ce.gov.br/nfe2/services/RecepcaoEvento?wsdl"
                        : "https://nfeh.sefaz.ce.gov.br/nfe2/services/RecepcaoEvento?wsdl";
                    break;
                case TipoOperacao.NfeRecepcao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.ce.gov.br/nfe2/services/NfeRecepcao2?wsdl"
                        : "https://nfeh.sefaz.ce.gov.br/nfe2/services/NfeRecepcao2?wsdl";
                    break;
                case TipoOperacao.NfeRetRecepcao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.ce.gov.br/nfe2/services/NfeRetRecepcao2?wsdl"
                        : "https://nfeh.sefaz.ce.gov.br/nfe2/services/NfeRetRecepcao2?wsdl";
                    break;
                case TipoOperacao.NfeInutilizacao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.ce.gov.br/nfe2/services/NfeInutilizacao2?wsdl"
                        : "https://nfeh.sefaz.ce.gov.br/nfe2/services/NfeInutilizacao2?wsdl";
                    break;
                case TipoOperacao.NfeConsultaProtocolo:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.ce.gov.br/nfe2/services/NfeConsulta2?wsdl"
                        : "https://nfeh.sefaz.ce.gov.br/nfe2/services/NfeConsulta2?wsdl";
                    break;
                case TipoOperacao.NfeStatusServico:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.ce.gov.br/nfe2/services/NfeStatusServico2?wsdl"
                        : "https://nfeh.sefaz.ce.gov.br/nfe2/services/NfeStatusServico2?wsdl";
                    break;
                case TipoOperacao.NfeConsultaCadastro:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.ce.gov.br/nfe2/services/CadConsultaCadastro2?wsdl"
                        : "https://nfeh.sefaz.ce.gov.br/nfe2/services/CadConsultaCadastro2?wsdl";
                    break;
                // Download lookups for CE resolve here. RS and the Svan table are the only other
                // places NfeDownloadNF is mapped.
                case TipoOperacao.NfeDownloadNF:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.ce.gov.br/nfe2/services/NfeDownloadNF?wsdl"
                        : "https://nfeh.sefaz.ce.gov.br/nfe2/services/NfeDownloadNF?wsdl";
                    break;
                case TipoOperacao.NFeAutorizacao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.ce.gov.br/nfe2/services/NfeAutorizacao?wsdl"
                        : "https://nfeh.sefaz.ce.gov.br/nfe2/services/NfeAutorizacao?wsdl";
                    break;
                case TipoOperacao.NFeRetAutorizacao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.ce.gov.br/nfe2/services/NfeRetAutorizacao?wsdl"
                        : "https://nfeh.sefaz.ce.gov.br/nfe2/services/NfeRetAutorizacao?wsdl";
                    break;
            }
            return retorno;
        }

        /// <summary>
        /// Lookup table for BA. It covers the same nine operations as PR, MT, MS, MG, GO and AM.
        /// Its entries spread over several path groups: one shared by the reception pair and
        /// cadastro, one for events, and one per remaining service. No single base path covers all
        /// of BA, so edits must be made per entry.
        /// </summary>
        private static Wsdl GetUrlWsdlAndServiceNameBA(Ambiente ambiente, TipoOperacao tipoOperacao)
        {
            var retorno = new Wsdl { ServiceName = tipoOperacao.ToString() };
            switch (tipoOperacao)
            {
                // The reception pair and cadastro share a path group, and that group differs from
                // the one used by NfeInutilizacao, NfeConsultaProtocolo and NfeStatusServico
                // below.
                case TipoOperacao.NfeRecepcao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.ba.gov.br/webservices/nfenw/NfeRecepcao2.asmx?wsdl"
                        : "https://hnfe.sefaz.ba.gov.br/webservices/nfenw/NfeRecepcao2.asmx?wsdl";
                    break;
                case TipoOperacao.NfeRetRecepcao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.ba.gov.br/webservices/nfenw/NfeRetRecepcao2.asmx?wsdl"
                        : "https://hnfe.sefaz.ba.gov.br/webservices/nfenw/NfeRetRecepcao2.asmx?wsdl";
                    break;
                case TipoOperacao.NfeConsultaCadastro:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.ba.gov.br/webservices/nfenw/CadConsultaCadastro2.asmx?wsdl"
                        : "https://hnfe.sefaz.ba.gov.br/webservices/nfenw/CadConsultaCadastro2.asmx?wsdl";
                    break;
                // Event reception for BA lives in its own path group, separate from both the
                // reception group above and the per-service groups below.
                case TipoOperacao.RecepcaoEvento:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.ba.gov.br/webservices/sre/recepcaoevento.asmx?wsdl"
                        : "https://hnfe.sefaz.ba.gov.br/webservices/sre/recepcaoevento.asmx?wsdl";
                    break;
                case TipoOperacao.NfeInutilizacao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.ba.gov.br/webservices/NfeInutilizacao/NfeInutilizacao.asmx?wsdl"
                        : "https://hnfe.sefaz.ba.gov.br/webservices/NfeInutilizacao/NfeInutilizacao.asmx?wsdl";
                    break;
                case TipoOperacao.NfeConsultaProtocolo:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.ba.gov.br/webservices/NfeConsulta/NfeConsulta.asmx?wsdl"
                        : "https://hnfe.sefaz.ba.gov.br/webservices/NfeConsulta/NfeConsulta.asmx?wsdl";
                    break;
                case TipoOperacao.NfeStatusServico:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.ba.gov.br/webservices/NfeStatusServico/NfeStatusServico.asmx?wsdl"
                        : "https://hnfe.sefaz.ba.gov.br/webservices/NfeStatusServico/NfeStatusServico.asmx?wsdl";
                    break;
                case TipoOperacao.NFeAutorizacao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.ba.gov.br/webservices/NfeAutorizacao/NfeAutorizacao.asmx?wsdl"
                        : "https://hnfe.sefaz.ba.gov.br/webservices/NfeAutorizacao/NfeAutorizacao.asmx?wsdl";
                    break;
                case TipoOperacao.NFeRetAutorizacao:
                    retorno.Url = ambiente == Ambiente.Producao
                        ? "https://nfe.sefaz.ba.gov.br/webservices/NfeRetAutorizacao/NfeRetAutorizacao.asmx?wsdl"
                        : "https://hnfe.sefaz.ba.gov.br/webservices/NfeRetAutorizacao/NfeRetAutorizacao.asmx?wsdl";
                    break;
            }
            return retorno;
        }

        /// <summary>
        /// Lookup table for AM. It covers the same nine operations as PR, MT, MS, MG, GO and BA.
        /// Every entry shares one path prefix per environment, and the environments differ only in
        /// host.
        /// </summary>
        private static Wsdl GetUrlWsdlAndServiceNameAM(Ambiente ambiente, TipoOperacao tipoOperacao)
        {
            var retorno = new Wsdl { ServiceName = tipoOperacao.ToString() };
                switch (tipoOperacao)
                {
                    case TipoOperacao.RecepcaoEvento:
                        retorno.Url = ambiente == Ambiente.Producao
                            ? "https://nfe.sefaz.am.gov.br/services2/services/RecepcaoEvento?wsdl"
                            : "https://homnfe.sefaz.am.gov.br/services2/services/RecepcaoEvento?wsdl";
                        break;
                    case TipoOperacao.NfeRecepcao:
                        retorno.Url = ambiente == Ambiente.Producao
                            ? "https://nfe.sefaz.am.gov.br/services2/services/NfeRecepcao2?wsdl"
                            : "https://homnfe.sefaz.am.gov.br/services2/services/NfeRecepcao2?wsdl";
                        break;
                    case TipoOperacao.NfeRetRecepcao:
                        retorno.Url = ambiente == Ambiente.Producao
                            ? "https://nfe.sefaz.am.gov.br/services2/services/NfeRetRecepcao2?wsdl"
                            : "https://homnfe.sefaz.am.gov.br/services2/services/NfeRetRecepcao2?wsdl";
                        break;
                    case TipoOperacao.NfeInutilizacao:
                        retorno.Url = ambiente == Ambiente.Producao
                            ? "https://nfe.sefaz.am.gov.br/services2/services/NfeInutilizacao2?wsdl"
                            : "https://homnfe.sefaz.am.gov.br/services2/services/NfeInutilizacao2?wsdl";
                        break;
                    case TipoOperacao.NfeConsultaProtocolo:
                        retorno.Url = ambiente == Ambiente.Producao
                            ? "https://nfe.sefaz.am.gov.br/services2/services/NfeConsulta2?wsdl"
                            : "https://homnfe.sefaz.am.gov.br/services2/services/NfeConsulta2?wsdl";
                        break;
                    case TipoOperacao.NfeStatusServico:
                        retorno.Url = ambiente == Ambiente.Producao
                            ? "https://nfe.sefaz.am.gov.br/services2/services/NfeStatusServico2?wsdl"
                            : "https://homnfe.sefaz.am.gov.br/services2/services/NfeStatusServico2?wsdl";
                        break;
                    // The cadastro segment is lower case here, as in MG. The string is passed on
                    // exactly as written.
                    case TipoOperacao.NfeConsultaCadastro:
                        retorno.Url = ambiente == Ambiente.Producao
                            ? "https://nfe.sefaz.am.gov.br/services2/services/cadconsultacadastro2?wsdl"
                            : "https://homnfe.sefaz.am.gov.br/services2/services/cadconsultacadastro2?wsdl";
                        break;
                    case TipoOperacao.NFeAutorizacao:
                        retorno.Url = ambiente == Ambiente.Producao
                            ? "https://nfe.sefaz.am.gov.br/services2/services/NfeAutorizacao?wsdl"
                            : "https://homnfe.sefaz.am.gov.br/services2/services/NfeAutorizacao?wsdl";
                        break;
                    case TipoOperacao.NFeRetAutorizacao:
                        retorno.Url = ambiente == Ambiente.Producao
                            ? "https://nfe.sefaz.am.gov.br/services2/services/NfeRetAutorizacao?wsdl"
                            : "https://homnfe.sefaz.am.gov.br/services2/services/NfeRetAutorizacao?wsdl";
                    // This less-indented break still closes the NFeRetAutorizacao case directly
                    // above. Removing it would fail to compile, because C# forbids falling out of
                    // the last switch section.
                    break;
            }
            return retorno;
        }

        /// <summary>
        /// Shared table for AC, AL, AP, DF, PB, RJ, RN, RO, RR, SC, SE and TO, as routed in
        /// GetWsdlAndWebservice. It answers seven operations: NfeConsultaCadastro, RecepcaoEvento,
        /// NfeInutilizacao, NfeConsultaProtocolo, NfeStatusServico, NFeAutorizacao and
        /// NFeRetAutorizacao. It has no NfeRecepcao, NfeRetRecepcao, NfeDownloadNF or
        /// NfeConsultaDest case, so those lookups return a Wsdl with only ServiceName set, for all
        /// twelve units.
        /// </summary>
        private static Wsdl GetUrlWsdlAndServiceNameSvrs(Ambiente ambiente, TipoOperacao tipoOperacao)
        {
            var retorno = new Wsdl { ServiceName = tipoOperacao.ToString() };
                switch (tipoOperacao)
                {
                    case TipoOperacao.NfeConsultaCadastro:
                        // Both branches are the same string, so the cadastro lookup for all twelve
                        // units routed here ignores the environment.
                        retorno.Url = ambiente == Ambiente.Producao
                            ? "https://cad.svrs.rs.gov.br/ws/cadconsultacadastro/cadconsultacadastro2.asmx?wsdl"
                            : "https://cad.svrs.rs.gov.br/ws/cadconsultacadastro/cadconsultacadastro2.asmx?wsdl";
                        break;
                    case TipoOperacao.RecepcaoEvento:
                        retorno.Url = ambiente == Ambiente.Producao
                            ? "https://nfe.svrs.rs.gov.br/ws/recepcaoevento/recepcaoevento.asmx?wsdl"
                            : "https://nfe-homologacao.svrs.rs.gov.br/ws/recepcaoevento/recepcaoevento.asmx?wsdl";
                        break;
                    case TipoOperacao.NfeInutilizacao:
                        retorno.Url = ambiente == Ambiente.Producao
                            ? "https://nfe.svrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao2.asmx?wsdl"
                            : "https://nfe-homologacao.svrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao2.asmx?wsdl";
                        break;
                    case TipoOperacao.NfeConsultaProtocolo:
                        retorno.Url = ambiente == Ambiente.Producao
                            ? "https://nfe.svrs.rs.gov.br/ws/NfeConsulta/NfeConsulta2.asmx?wsdl"
                            : "https://nfe-homologacao.svrs.rs.gov.br/ws/NfeConsulta/NfeConsulta2.asmx?wsdl";
                        break;
                    case TipoOperacao.NfeStatusServico:
                        retorno.Url = ambiente == Ambiente.Producao
                            ? "https://nfe.svrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico2.asmx?wsdl"
                            : "https://nfe-homologacao.svrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico2.asmx?wsdl";
                        break;
                    // This case differs from all others in the class. Its non-production address
                    // is built at run time: the application setting read through Settings.Default,
                    // with a fixed path appended by plain string concatenation. The setting should
                    // therefore hold scheme and host without a trailing slash, or the result will
                    // contain a doubled slash. Only this one lookup follows the setting;
                    // production and the NFeRetAutorizacao return query stay fixed literals, so
                    // changing the setting can point authorization and its return query at
                    // different hosts.
                    case TipoOperacao.NFeAutorizacao:
                        retorno.Url = ambiente == Ambiente.Producao
                            ? "https://nfe.svrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao.asmx?wsdl"
                            : Settings.Default.Mivorio_PequenasEmpresas_DocumentosEletronicos_NFe_SvrsHomologacao + "/ws/NfeAutorizacao/NFeAutorizacao.asmx?wsdl";
                        break;
                    case TipoOperacao.NFeRetAutorizacao:
                        retorno.Url = ambiente == Ambiente.Producao
                            ? "https://nfe.svrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao.asmx?wsdl"
                            : "https://nfe-homologacao.svrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao.asmx?wsdl";
                    break;
                }
            return retorno;
        }

        /// <summary>
        /// Shared table for MA, PA and PI. It answers seven operations: RecepcaoEvento,
        /// NfeInutilizacao, NfeConsultaProtocolo, NfeStatusServico, NfeDownloadNF, NFeAutorizacao
        /// and NFeRetAutorizacao. It is the only table with no NfeConsultaCadastro case. A cadastro
        /// lookup for MA, PA or PI therefore returns a Wsdl with ServiceName "NfeConsultaCadastro"
        /// and no Url assigned here.
        /// </summary>
        private static Wsdl GetUrlWsdlAndServiceNameSvan(Ambiente ambiente, TipoOperacao tipoOperacao)
        {
            var retorno = new Wsdl { ServiceName = tipoOperacao.ToString() };
                switch (tipoOperacao)
                {
                    case TipoOperacao.RecepcaoEvento:
                        retorno.Url = ambiente == Ambiente.Producao
                            ? "https://www.sefazvirtual.fazenda.gov.br/RecepcaoEvento/RecepcaoEvento.asmx?wsdl"
                            : "https://hom.sefazvirtual.fazenda.gov.br/RecepcaoEvento/RecepcaoEvento.asmx?wsdl";
                        break;
                    case TipoOperacao.NfeInutilizacao:
                        retorno.Url = ambiente == Ambiente.Producao
                            ? "https://www.sefazvirtual.fazenda.gov.br/NfeInutilizacao2/NfeInutilizacao2.asmx?wsdl"
                            : "https://hom.sefazvirtual.fazenda.gov.br/NfeInutilizacao2/NfeInutilizacao2.asmx?wsdl";
                        break;
                    case TipoOperacao.NfeConsultaProtocolo:
                        retorno.Url = ambiente == Ambiente.Producao
                            ? "https://www.sefazvirtual.fazenda.gov.br/NfeConsulta2/NfeConsulta2.asmx?wsdl"
                            : "https://hom.sefazvirtual.fazenda.gov.br/NfeConsulta2/NfeConsulta2.asmx?wsdl";
                        break;
                    case TipoOperacao.NfeStatusServico:
                        retorno.Url = ambiente == Ambiente.Producao
                            ? "https://www.sefazvirtual.fazenda.gov.br/NfeStatusServico2/NfeStatusServico2.asmx?wsdl"
                            : "https://hom.sefazvirtual.fazenda.gov.br/NfeStatusServico2/NfeStatusServico2.asmx?wsdl";
                        break;
                    // NfeDownloadNF is served here for the three units routed to this table. The
                    // Svrs table, used by twelve other units, has no such case.
                    case TipoOperacao.NfeDownloadNF:
                        retorno.Url = ambiente == Ambiente.Producao
                            ? "https://www.sefazvirtual.fazenda.gov.br/NfeDownloadNF/NfeDownloadNF.asmx?wsdl"
                            : "https://hom.sefazvirtual.fazenda.gov.br/NfeDownloadNF/NfeDownloadNF.asmx?wsdl";
                        break;
                    case TipoOperacao.NFeAutorizacao:
                        retorno.Url = ambiente == Ambiente.Producao
                            ? "https://www.sefazvirtual.fazenda.gov.br/NfeAutorizacao/NfeAutorizacao.asmx?wsdl"
                            : "https://hom.sefazvirtual.fazenda.gov.br/NfeAutorizacao/NfeAutorizacao.asmx?wsdl";
                        break;
                    case TipoOperacao.NFeRetAutorizacao:
                        retorno.Url = ambiente == Ambiente.Producao
                            ? "https://www.sefazvirtual.fazenda.gov.br/NfeRetAutorizacao/NfeRetAutorizacao.asmx?wsdl"
                            : "https://hom.sefazvirtual.fazenda.gov.br/NfeRetAutorizacao/NfeRetAutorizacao.asmx?wsdl";
                    break;
                }
            return retorno;
        }

        /// <summary>
        /// Entry point. It routes by unit, then returns whatever the chosen table builds. There are
        /// two distinct empty outcomes. A unit with no case gives null. A known unit with an
        /// operation its table lacks gives a non-null Wsdl whose Url this class never assigned. For
        /// example, SC with NfeStatusServico goes to the Svrs table and gets ServiceName
        /// "NfeStatusServico" plus the matching Svrs string for the environment. MA with
        /// NfeConsultaCadastro goes to the Svan table and gets the name but no Url.
        /// </summary>
        public static Wsdl GetWsdlAndWebservice(Ambiente ambiente, UnidadeFederativa unidadeFederativa, TipoOperacao tipoOperacao)
        {
            // Stacked case labels share one return, so every unit in a group resolves through the
            // same table. A unit moved between groups changes every operation's endpoint for it at
            // once.
            switch (unidadeFederativa)
            {
                // MA, PA and PI resolve through the Svan table, so they inherit both its
                // NfeDownloadNF case and its missing cadastro case.
                case UnidadeFederativa.MA:
                case UnidadeFederativa.PA:
                case UnidadeFederativa.PI:
                    return GetUrlWsdlAndServiceNameSvan(ambiente, tipoOperacao);
                // These twelve units share the Svrs table, including its settings-driven
                // authorization address outside production. Adding a unit to this list gives it
                // exactly the seven Svrs operations.
                case UnidadeFederativa.AC:
                case UnidadeFederativa.AL:
                case UnidadeFederativa.AP:
                case UnidadeFederativa.DF:
                case UnidadeFederativa.PB:
                case UnidadeFederativa.RJ:
                case UnidadeFederativa.RN:
                case UnidadeFederativa.RO:
                case UnidadeFederativa.RR:
                case UnidadeFederativa.SC:
                case UnidadeFederativa.SE:
                case UnidadeFederativa.TO:
                    return GetUrlWsdlAndServiceNameSvrs(ambiente, tipoOperacao);
                // Each of these eleven units has its own table. The environment and operation are
                // passed through unchanged, and nothing is added or checked here.
                case UnidadeFederativa.AM:
                    return GetUrlWsdlAndServiceNameAM(ambiente, tipoOperacao);
                case UnidadeFederativa.BA:
                    return GetUrlWsdlAndServiceNameBA(ambiente, tipoOperacao);
                case UnidadeFederativa.CE:
                    return GetUrlWsdlAndServiceNameCE(ambiente, tipoOperacao);
                case UnidadeFederativa.GO:
                    return GetUrlWsdlAndServiceNameGO(ambiente, tipoOperacao);
                case UnidadeFederativa.MG:
                    return GetUrlWsdlAndServiceNameMG(ambiente, tipoOperacao);
                case UnidadeFederativa.MS:
                    return GetUrlWsdlAndServiceNameMS(ambiente, tipoOperacao);
                case UnidadeFederativa.MT:
                    return GetUrlWsdlAndServiceNameMT(ambiente, tipoOperacao);
                case UnidadeFederativa.PE:
                    return GetUrlWsdlAndServiceNamePE(ambiente, tipoOperacao);
                case UnidadeFederativa.PR:
                    return GetUrlWsdlAndServiceNamePR(ambiente, tipoOperacao);
                case UnidadeFederativa.RS:
                    return GetUrlWsdlAndServiceNameRS(ambiente, tipoOperacao);
                case UnidadeFederativa.SP:
                    return GetUrlWsdlAndServiceNameSP(ambiente, tipoOperacao);
            }
            // Reached only by a UnidadeFederativa value with no case above. Unlike the table
            // methods, this path returns null, so callers must null-check before reading
            // ServiceName or Url.
            return null;
        }  
    }
}
