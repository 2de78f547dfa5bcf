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
    }
}
