/*
 * IBGE municipality codes for Joinville and Florianópolis, with Description names for display.
 */
using System.ComponentModel;

namespace Mivorio.Empresarial.TalsaRo.Entidades.Enums
{
    public enum EIbgeMunicipio
    {
        [Description("Joinville")]
        Joinville = 4209102,

        [Description("Florianopolis")]
        Florianopolis = 4205407,
    }
}
