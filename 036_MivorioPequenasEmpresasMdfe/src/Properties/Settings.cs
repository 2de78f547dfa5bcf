/*
 * Supplies the QR code query address and the production and homologation addresses of four MDF-e
 * web services as application-scoped settings. Each property reads its value through the base
 * indexer, using the property's own name as the key. It gets the DefaultSettingValue unless the
 * host's app.config overrides it. The web service clients copy one of these values into Url in
 * their constructors, so a client keeps whatever address it read when it was created.
 */
using System.Configuration;

namespace Mivorio.PequenasEmpresas.Mdfe.Properties
{
    /// <summary>
    /// Configurações da biblioteca: o endereço da consulta pelo QR code e os endereços dos web services
    /// do MDF-e (SVRS), de produção e de homologação. Podem ser trocados no app.config
    /// (applicationSettings) de quem usa a biblioteca.
    /// </summary>
    internal sealed class Settings : ApplicationSettingsBase
    {
        /// <summary>
        /// Synchronized wraps the one instance so it can be shared between threads; every caller
        /// reads through this wrapper.
        /// </summary>
        public static Settings Default { get; } = (Settings)Synchronized(new Settings());

        /// <summary>
        /// Application-scoped settings are read-only at run time. nameof makes the config key equal
        /// to the property name, so renaming a property also changes the key an app.config has to
        /// use.
        /// </summary>
        [ApplicationScopedSetting]
        [DefaultSettingValue("https://dfe-portal.svrs.rs.gov.br/mdfe/qrCode")]
        public string Mivorio_PequenasEmpresas_Mdfe_QrCode => (string)this[nameof(Mivorio_PequenasEmpresas_Mdfe_QrCode)];

        /// <summary>
        /// Each Pro/Hom pair differs only in the host. The Pro setting feeds the client in the
        /// ...Pro namespace and the Hom setting the client in the ...Hom namespace.
        /// </summary>
        [ApplicationScopedSetting]
        [DefaultSettingValue("https://mdfe.svrs.rs.gov.br/ws/MDFeStatusServico/MDFeStatusServico.asmx")]
        public string Mivorio_PequenasEmpresas_Mdfe_MDFeStatusServicoPro_MDFeStatusServico => (string)this[nameof(Mivorio_PequenasEmpresas_Mdfe_MDFeStatusServicoPro_MDFeStatusServico)];

        [ApplicationScopedSetting]
        [DefaultSettingValue("https://mdfe-homologacao.svrs.rs.gov.br/ws/MDFeStatusServico/MDFeStatusServico.asmx")]
        public string Mivorio_PequenasEmpresas_Mdfe_MDFeStatusServicoHom_MDFeStatusServico => (string)this[nameof(Mivorio_PequenasEmpresas_Mdfe_MDFeStatusServicoHom_MDFeStatusServico)];

        [ApplicationScopedSetting]
        [DefaultSettingValue("https://mdfe.svrs.rs.gov.br/ws/MDFeRecepcaoSinc/MDFeRecepcaoSinc.asmx")]
        public string Mivorio_PequenasEmpresas_Mdfe_MDFeRecepcaoPro_MDFeRecepcaoSinc => (string)this[nameof(Mivorio_PequenasEmpresas_Mdfe_MDFeRecepcaoPro_MDFeRecepcaoSinc)];

        [ApplicationScopedSetting]
        [DefaultSettingValue("https://mdfe-homologacao.svrs.rs.gov.br/ws/MDFeRecepcaoSinc/MDFeRecepcaoSinc.asmx")]
        public string Mivorio_PequenasEmpresas_Mdfe_MDFeRecepcaoHom_MDFeRecepcaoSinc => (string)this[nameof(Mivorio_PequenasEmpresas_Mdfe_MDFeRecepcaoHom_MDFeRecepcaoSinc)];

        [ApplicationScopedSetting]
        [DefaultSettingValue("https://mdfe.svrs.rs.gov.br/ws/MDFeRecepcaoEvento/MDFeRecepcaoEvento.asmx")]
        public string Mivorio_PequenasEmpresas_Mdfe_MDFeRecepcaoEventoPro_MDFeRecepcaoEvento => (string)this[nameof(Mivorio_PequenasEmpresas_Mdfe_MDFeRecepcaoEventoPro_MDFeRecepcaoEvento)];

        [ApplicationScopedSetting]
        [DefaultSettingValue("https://mdfe-homologacao.svrs.rs.gov.br/ws/MDFeRecepcaoEvento/MDFeRecepcaoEvento.asmx")]
        public string Mivorio_PequenasEmpresas_Mdfe_MDFeRecepcaoEventoHom_MDFeRecepcaoEvento => (string)this[nameof(Mivorio_PequenasEmpresas_Mdfe_MDFeRecepcaoEventoHom_MDFeRecepcaoEvento)];

        [ApplicationScopedSetting]
        [DefaultSettingValue("https://mdfe.svrs.rs.gov.br/ws/MDFeConsulta/MDFeConsulta.asmx")]
        public string Mivorio_PequenasEmpresas_Mdfe_MDFeConsultaPro_MDFeConsulta => (string)this[nameof(Mivorio_PequenasEmpresas_Mdfe_MDFeConsultaPro_MDFeConsulta)];

        [ApplicationScopedSetting]
        [DefaultSettingValue("https://mdfe-homologacao.svrs.rs.gov.br/ws/MDFeConsulta/MDFeConsulta.asmx")]
        public string Mivorio_PequenasEmpresas_Mdfe_MDFeConsultaHom_MDFeConsulta => (string)this[nameof(Mivorio_PequenasEmpresas_Mdfe_MDFeConsultaHom_MDFeConsulta)];
    }
}
