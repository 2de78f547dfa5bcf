/*
 * Numeric codes for service operations (issue, query, cancel) and for the two document systems.
 */
using Mivorio.Empresarial.TalsaRo.Properties;

namespace Mivorio.Empresarial.TalsaRo.Api.Enums
{
    public enum ServicoEnum
    {
        Emitir = 1,
        Consultar = 2,
        Cancelar = 3
    }

    public enum SistemaEnum
    {
        Nfse = 1,
        Nfe = 2
    }
}
