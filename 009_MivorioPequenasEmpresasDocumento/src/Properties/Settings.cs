using System.Configuration;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos.Properties
{
    /// <summary>
    /// Configurações da biblioteca. O endereço do serviço de homologação Pronin pode ser trocado no
    /// app.config (applicationSettings) de quem usa a biblioteca.
    /// </summary>
    internal sealed class Settings : ApplicationSettingsBase
    {
        public static Settings Default { get; } = (Settings)Synchronized(new Settings());

        [ApplicationScopedSetting]
        [DefaultSettingValue("http://nfse2.patobranco.pr.gov.br/nfse.portal.integracao.teste/services.svc")]
        public string Mivorio_PequenasEmpresas_DocumentosEletronicos_WsProninHomologacao_NFSEServices
            => (string)this[nameof(Mivorio_PequenasEmpresas_DocumentosEletronicos_WsProninHomologacao_NFSEServices)];

        /// <summary>Endereço (esquema e servidor) dos serviços de homologação do CT-e da SVRS.</summary>
        [ApplicationScopedSetting]
        [DefaultSettingValue("https://cte-homologacao.svrs.rs.gov.br")]
        public string Mivorio_PequenasEmpresas_DocumentosEletronicos_CTe_SvrsHomologacao
            => (string)this[nameof(Mivorio_PequenasEmpresas_DocumentosEletronicos_CTe_SvrsHomologacao)];

        /// <summary>Endereço (esquema e servidor) dos serviços de homologação do MDF-e da SVRS.</summary>
        [ApplicationScopedSetting]
        [DefaultSettingValue("https://mdfe-homologacao.svrs.rs.gov.br")]
        public string Mivorio_PequenasEmpresas_DocumentosEletronicos_MDFe_SvrsHomologacao
            => (string)this[nameof(Mivorio_PequenasEmpresas_DocumentosEletronicos_MDFe_SvrsHomologacao)];

        /// <summary>Endereço (esquema e servidor) do serviço de autorização de homologação da NF-e da SVRS.</summary>
        [ApplicationScopedSetting]
        [DefaultSettingValue("https://nfe-homologacao.svrs.rs.gov.br")]
        public string Mivorio_PequenasEmpresas_DocumentosEletronicos_NFe_SvrsHomologacao
            => (string)this[nameof(Mivorio_PequenasEmpresas_DocumentosEletronicos_NFe_SvrsHomologacao)];
    }
}
