using System.Configuration;

namespace Mivorio.Empresarial.TalsaRo.Properties
{
    /// <summary>
    /// Application settings of the tax-document service client (applicationSettings section
    /// "Mivorio.Empresarial.TalsaRo.Properties.Settings" of the host's .config). The service's
    /// address is a placeholder and its key is empty: the host's .config supplies both.
    /// </summary>
    internal sealed class Settings : ApplicationSettingsBase
    {
        public static Settings Default { get; } = (Settings)Synchronized(new Settings());

        [ApplicationScopedSetting]
        [DefaultSettingValue("https://docfiscais.example/api")]
        public string ApiUrlProducao => (string)this[nameof(ApiUrlProducao)];

        [ApplicationScopedSetting]
        [DefaultSettingValue("")]
        public string ApiKey => (string)this[nameof(ApiKey)];

        [ApplicationScopedSetting]
        [DefaultSettingValue("x-api-key")]
        public string LabelApiKeyHeader => (string)this[nameof(LabelApiKeyHeader)];

        [ApplicationScopedSetting]
        [DefaultSettingValue("Authorization")]
        public string AuthorizationHeader => (string)this[nameof(AuthorizationHeader)];

        [ApplicationScopedSetting]
        [DefaultSettingValue("application/json")]
        public string ContentTypeJson => (string)this[nameof(ContentTypeJson)];

        [ApplicationScopedSetting]
        [DefaultSettingValue("Content-Type")]
        public string LabelContentTypeHeader => (string)this[nameof(LabelContentTypeHeader)];

        [ApplicationScopedSetting]
        [DefaultSettingValue("https://nfps-e.pmf.sc.gov.br/api/v1")]
        public string UrlNfseFlorianopolisProducao => (string)this[nameof(UrlNfseFlorianopolisProducao)];

        [ApplicationScopedSetting]
        [DefaultSettingValue("https://nfps-e-hml.pmf.sc.gov.br/api/v1")]
        public string UrlNfseFlorianopolisHomologacao => (string)this[nameof(UrlNfseFlorianopolisHomologacao)];
    }
}
