/*
 * Exposes to COM a factory that builds the TecnoSpeed request objects for certificates, companies,
 * invoices and takers, each bound to an environment and an API key. If the caller leaves out the
 * arguments, it gets Homologacao and the default key string.
 */
using IntegradorTerceiroDocFiscal.Enums;
using IntegradorTerceiroDocFiscal.Entidades.Interfaces;
using System.Runtime.InteropServices;

namespace IntegradorTerceiroDocFiscal.Interfaces
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface IIntegradorDocFiscal
    {
        /// <summary>
        /// C# callers fix these default values when they compile, so a change to them here reaches
        /// only callers that are recompiled.
        /// </summary>
        IMetodosCertificado CriarTecnoSpeedCertificadoRequisicao(AmbienteEnum ambiente = AmbienteEnum.Homologacao, string apiKey = "YOUR_API_KEY");
        IMetodosEmpresa CriarTecnoSpeedEmpresaRequisicao(AmbienteEnum ambiente = AmbienteEnum.Homologacao, string apiKey = "YOUR_API_KEY");
        IMetodosNfse CriarTecnoSpeedNfseRequisicoes(AmbienteEnum ambiente = AmbienteEnum.Homologacao, string apiKey = "YOUR_API_KEY");
        IMetodosTomador CriarTecnoSpeedTomadorRequisicoes(AmbienteEnum ambiente = AmbienteEnum.Homologacao, string apiKey = "YOUR_API_KEY");
    }
}
